Imports System.IO
Imports System.Text
Imports NPOI.SS.UserModel

''' <summary>
''' The import dialog for one chosen file (FilePath): the encoding of a text file, ANSI or UTF-8; an
''' Excel file's first sheet is read with NPOI, one server a row.
''' </summary>
Public Class Form3
    Inherits Form

    ''' <summary>
    ''' FilePath must be set before the dialog is shown, because both the visibility handler and
    ''' Import read it.
    ''' </summary>
    Public FilePath As String
    Friend RadioButton1 As New RadioButton With {.Text = "ANSI", .Location = New Point(12, 40), .AutoSize = True}
    Friend RadioButton2 As New RadioButton With {.Text = "UTF-8", .Location = New Point(110, 40), .AutoSize = True, .Checked = True}
    Friend WithEvents Button1 As New Button With {.Text = LookupString(13698), .Location = New Point(200, 70)}
    Private ReadOnly FileLabel As New Label With {.Location = New Point(12, 12), .Size = New Size(270, 20)}

    Public Sub New()
        Controls.AddRange(New Control() {FileLabel, RadioButton1, RadioButton2, Button1})
        ClientSize = New Size(290, 105)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub Form3_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        FileLabel.Text = Path.GetFileName(FilePath)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Import()
        Close()
    End Sub

    Public Sub Import()
        ' ToLower makes the test case-insensitive, so "A.XLSX" goes the Excel way; any other
        ' extension, or none, is read as text.
        Dim extension As String = Path.GetExtension(FilePath).ToLower()
        If extension <> ".xls" AndAlso extension <> ".xlsx" Then
            ' Only the ANSI choice sets ImportEncoding, and UTF-8 leaves it unchanged; the ANSI
            ' test expects it back to "" after the read.
            If RadioButton1.Checked Then My.Forms.Form1.ImportEncoding = "ANSI"
            My.Forms.Form1.ReadFileAllText(FilePath)
            Return
        End If
        Dim text As New StringBuilder
        Using stream As FileStream = File.OpenRead(FilePath)
            ' WorkbookFactory tells .xls from .xlsx by the stream's content, and only the first
            ' sheet is read.
            Dim sheet As ISheet = WorkbookFactory.Create(stream).GetSheetAt(0)
            For Each row As IRow In sheet
                ' Each row always gives eight comma-joined fields from cells 0-7, with a missing
                ' cell giving ""; cells A and C alone give "A,,C,,,,,", and cells past the eighth
                ' are ignored.
                Dim fields(7) As String
                For i As Integer = 0 To 7
                    fields(i) = If(row.GetCell(i) Is Nothing, "", row.GetCell(i).ToString())
                Next
                text.Append(String.Join(",", fields)).Append(vbNewLine)
            Next
        End Using
        My.Forms.Form1.ReadFileAllText(FilePath, text.ToString())
    End Sub
End Class
