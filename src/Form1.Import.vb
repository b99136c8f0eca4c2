Imports System.Security.Cryptography
Imports System.IO
Imports jdcs
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from myExplorerOpen is swallowed, so a failed click shows no error.
    ''' </summary>
    Private Sub HandleLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Call myExplorerOpen("powershell.exe get-timezone")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleFileDrop(ByVal sender As Object, _
 ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' A file drop delivers a string array of full paths, and the array overload of
        ' ReadFileAllText imports them one by one.
        Dim myfilenames As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Call ReadFileAllText(myfilenames)
    End Sub

    Private Sub HandleFileDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only drags that carry files get the Move effect, so HandleFileDrop never receives data
        ' without a FileDrop entry.
        Dim myCanRead As Boolean = e.Data.GetDataPresent(DataFormats.FileDrop)
        If Not myCanRead Then
            e.Effect = DragDropEffects.None : Return
        End If

        e.Effect = DragDropEffects.Move
    End Sub
    Public Sub ImportData()
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Filter = ""
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fileNames() As String = OpenFileDialog1.FileNames

            ' Form3 receives each path through FilePath before it opens modally, so the next path
            ' waits until that dialog closes.
            For i = 0 To fileNames.Length - 1
                Dim pathName As String = fileNames(i)
                My.Forms.Form3.FilePath = pathName

                My.Forms.Form3.ShowDialog()
            Next
        End If

    End Sub

    Public Sub ReadFileAllText()
        Call ReadFileAllText(String.Format(LookupString(1314), AppContext.AppOptions.AppPath))
    End Sub

    ''' <summary>
    ''' Reverses AppOptions.EncryptString by decoding Base64, then reading through a DES decrypting
    ''' CryptoStream with the UTF-8 bytes of myKey and myIV. DES takes an 8-byte key and IV, so
    ''' other lengths throw when Key or IV is set, and input that is not Base64 throws
    ''' FormatException.
    ''' </summary>
    Public Function DecryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Dim DecrypteData() As Byte
        Dim NewDecrypter As MemoryStream
        Dim NewDecryStream As CryptoStream
        Dim NewStream As StreamReader
        Dim DESProvide As New DESCryptoServiceProvider
        DecrypteData = Convert.FromBase64String(SourceStr)
        NewDecrypter = New MemoryStream(DecrypteData)
        DESProvide.Key = System.Text.Encoding.UTF8.GetBytes(myKey)
        DESProvide.IV = System.Text.Encoding.UTF8.GetBytes(myIV)
        NewDecryStream = New CryptoStream(NewDecrypter, DESProvide.CreateDecryptor, CryptoStreamMode.Read)
        NewStream = New StreamReader(NewDecryStream)
        Return NewStream.ReadToEnd()
    End Function

    Public Sub ReadFileAllText(ByVal filename As String)

        Call ReadFileAllText(filename, "")
    End Sub

    ''' <summary>
    ''' The file must exist even when nr is given, because nr only replaces the file's lines. An
    ''' ANSI setting is used for one read and then cleared, so later reads use ReadAllLines' default
    ''' UTF-8 handling.
    ''' </summary>
    Public Sub ReadFileAllText(ByVal filename As String, ByVal nr As String)
        Dim line As Integer = 0
        Dim overLimit As Integer = 0
        Try
            Dim s() As Object
            If File.Exists(filename) Then
                If nr = "" Then
                    If ImportEncoding = "ANSI" Then
                        s = File.ReadAllLines(filename, System.Text.Encoding.Default)
                        ImportEncoding = ""
                    Else
                        s = File.ReadAllLines(filename)
                    End If
                Else
                    s = Split(nr, vbNewLine)
                End If

                ' The first line is tried as DES text. On success, the decrypted text split on
                ' carriage returns replaces every line read. On failure, the exception is
                ' swallowed and the lines are used as read.
                Try
                    Dim decname As String = DecryptDes(s(0), LookupString(11982), LookupString(12002))
                    s = decname.Split(ControlChars.Cr)
                Catch ex As Exception
                End Try

                ' service.ini is copied at most once a day, to backup\service_ plus the day as
                ' yyyyMMdd. CreateDirectory does nothing when the folder already exists.
                If Not File.Exists(String.Format("{0}\backup\service_{1}.ini", AppContext.AppOptions.AppPath, Now.ToString("yyyyMMdd"))) And File.Exists(String.Format("{0}\service.ini", AppContext.AppOptions.AppPath)) Then
                    Dim bakdir As String = String.Format("{0}\backup", AppContext.AppOptions.AppPath)
                    Directory.CreateDirectory(bakdir)
                    File.Copy(String.Format("{0}\service.ini", AppContext.AppOptions.AppPath), String.Format("{0}\backup\service_{1}.ini", AppContext.AppOptions.AppPath, Now.ToString("yyyyMMdd")))
                End If

                AppContext.AppOptions.LineCount = s.Length

                For i = 0 To s.Length - 1
                    Dim t As String = s(i)
                    line += 1

                    ' line is 1-based, so at level 0 the sixth line is the first to set overLimit,
                    ' and at level 100 the ninth line is. Once set, the flag stays 1.
                    If AppContext.AppOptions.UserLevel = 0 Then
                        If line > 5 Then
                            If overLimit = 0 Then
                                overLimit = 1
                            End If
                        End If
                    End If

                    If AppContext.AppOptions.UserLevel = 100 Then
                        If line > 8 Then
                            If overLimit = 0 Then
                                overLimit = 1
                            End If
                        End If
                    End If

                    ' Blank lines are skipped. An exception in AddLine drops only that line, and
                    ' the loop goes on.
                    Try
                        If t <> "" Then
                            AddLine(t)
                        End If
                    Catch ex As Exception
                    End Try

                Next
            End If
        Catch ex As Exception
            ' Any failure in reading, backing up or looping is logged here instead of reaching the
            ' caller.
            logError(ex)
        End Try

        If _maxRetries = 1 Then
            _maxRetries = 0
        End If
        ' saveData runs even when the file is missing or reading failed.
        Call saveData()
    End Sub

    Function ReadTextFile(ByVal FileName As String)
        Dim st As Object
        Dim sr As StreamReader
        ' The system ANSI code page is used. Without an As clause, the function returns Object.
        sr = New StreamReader(FileName, System.Text.Encoding.Default)
        st = sr.ReadToEnd
        sr.Close()
        ReadTextFile = st
    End Function

    ''' <summary>
    ''' Each path goes through the single-path overload, so every file gets its own backup check and
    ''' saveData call.
    ''' </summary>
    Public Sub ReadFileAllText(ByVal filenames() As String)
        Dim myfilenames As String() = filenames
        For i = 0 To myfilenames.Length - 1
            Dim filename As String = myfilenames(i)
            Call ReadFileAllText(filename)
        Next
    End Sub
End Class
