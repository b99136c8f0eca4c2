' Stand-in for the maker's licensing helper: it computes this machine's code for real but holds no
' key, so no serial decrypts, the registration dialog refuses every serial and the edition stays
' free.
Imports System.Security.Cryptography
Imports System.Text

Namespace SystemHelpers

    Public Class SystemHelper
        Public Shared Property ExitRequested As Boolean

        ' No key is held, so nothing decrypts: the result is always empty.
        Public Shared Function DecryptRsaText(ByVal text As String) As String
            Return ""
        End Function

        ' The machine code: a hash of the machine's name, user, processor count and system.
        Public Shared Function GetStartupValueName() As String
            Dim id As String = String.Join("|", Environment.MachineName, Environment.UserName, Environment.ProcessorCount, Environment.OSVersion)
            Using md5 As MD5 = MD5.Create()
                Return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(id))).Replace("-", "")
            End Using
        End Function

        ' No token is held.
        Public Shared Function GetExpectedToken() As String
            Return Nothing
        End Function

        Public Shared Function GetLastRunTime() As DateTime
            Return Now
        End Function
    End Class

End Namespace
