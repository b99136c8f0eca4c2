' Stand-in for the author's helper library jdcs, with only the members RemoteDesktop calls: the
' settings INI file in the program folder, an error log file, a message box, starting a command.
Imports System.IO
Imports System.Windows.Forms

Namespace jdcs

    Public Class IniFile
        Public Shared FileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RemoteDesktop.ini")

        Public Shared Function ReadValue(ByVal section As String, ByVal key As String) As String
            Dim inSection As Boolean = False
            If Not File.Exists(FileName) Then Return ""
            For Each line As String In File.ReadAllLines(FileName)
                If line.StartsWith("[") Then
                    inSection = line = "[" & section & "]"
                ElseIf inSection AndAlso line.StartsWith(key & "=") Then
                    Return line.Substring(key.Length + 1)
                End If
            Next
            Return ""
        End Function

        Public Shared Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim lines As New List(Of String)
            If File.Exists(FileName) Then lines.AddRange(File.ReadAllLines(FileName))
            Dim at As Integer = lines.IndexOf("[" & section & "]")
            If at < 0 Then
                lines.Add("[" & section & "]")
                at = lines.Count - 1
            End If
            Dim i As Integer = at + 1
            While i < lines.Count AndAlso Not lines(i).StartsWith("[") AndAlso Not lines(i).StartsWith(key & "=")
                i += 1
            End While
            If i < lines.Count AndAlso lines(i).StartsWith(key & "=") Then
                lines(i) = key & "=" & value
            Else
                lines.Insert(i, key & "=" & value)
            End If
            File.WriteAllLines(FileName, lines)
        End Sub
    End Class

    Public Module JDIO
        Public Sub WriteIniValue(ByVal section As String, ByVal key As String, ByVal value As String)
            IniFile.WriteValue(section, key, value)
        End Sub

        Public Sub logError(ByVal ex As Exception)
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "error.log"), Now.ToString("s") & " " & ex.ToString() & Environment.NewLine)
        End Sub
    End Module

    Public Module JDBox
        Public Sub errMsg(ByVal text As String)
            MessageBox.Show(text, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Module

    Public Module JD
        ' The first word is the program, the rest its arguments.
        Public Sub myExplorerOpen(ByVal command As String)
            Dim parts() As String = command.Split(New Char() {" "c}, 2)
            Process.Start(parts(0), If(parts.Length > 1, parts(1), ""))
        End Sub
    End Module

End Namespace
