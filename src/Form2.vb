Imports System.IO
Imports System.Text

''' <summary>
''' The server editor: EditRowIndex is the grid row edited, -1 for a new one. ComboBox1 and
''' TextBox1..6 follow the grid's columns 2-9 without the status column 8.
''' </summary>
Public Class Form2
    Inherits Form

    Public EditRowIndex As Integer = -1
    Friend WithEvents ComboBox1 As New ComboBox
    Friend TextBox1 As New TextBox, TextBox2 As New TextBox, TextBox3 As New TextBox
    Friend TextBox4 As New TextBox, TextBox5 As New TextBox, TextBox6 As New TextBox
    Friend WithEvents Button1 As New Button

    Public Sub New()
        ' The two arrays pair up by index, with fields(i) labelled by the string for columns(i),
        ' so both must keep the same length and order; the tests fill these controls in this same
        ' order.
        Dim fields() As Control = {ComboBox1, TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
        Dim columns() As Integer = {3674, 3682, 3692, 3706, 3726, 3740, 3762}
        For i As Integer = 0 To fields.Length - 1
            Controls.Add(New Label With {.Text = LookupString(columns(i)), .Location = New Point(12, 15 + i * 30), .AutoSize = True})
            ' Each row is 30 px below the last and its label sits 3 px lower than its field, so
            ' for i = 6 the field spans y 192 to 215, just above the button at 225.
            fields(i).SetBounds(110, 12 + i * 30, 220, 23)
            Controls.Add(fields(i))
        Next
        Button1.SetBounds(255, 225, 75, 28)
        Button1.Text = LookupString(3666)
        Controls.Add(Button1)
        ClientSize = New Size(345, 265)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ' The category choices come from the category file saveData writes.
    Private Sub Form2_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        Dim categories As String = String.Format(LookupString(3336), AppContext.AppOptions.AppPath)
        ' Hiding the form also fires this event and returns here, so the list reloads only when
        ' shown; a missing file leaves the previous items.
        If Not Visible OrElse Not File.Exists(categories) Then Return
        ' Saving and restoring the text keeps a preset or typed category across the reload, even
        ' one that is not in the file.
        Dim text As String = ComboBox1.Text
        ComboBox1.Items.Clear()
        ' Every piece split on '|' becomes an item, so a trailing '|' adds an empty choice.
        ComboBox1.Items.AddRange(File.ReadAllText(categories, Encoding.Default).Split("|"c))
        ComboBox1.Text = text
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Only the address is required, and spaces alone count as empty; nothing is handed over
        ' and the dialog stays open, which the test for a server without an address counts on.
        If TextBox3.Text.Trim() = "" Then
            MsgBox("服务器地址不能为空！", MsgBoxStyle.OkOnly)
            Return
        End If
        ' PopulateRows takes no arguments, so the seven values and EditIndex must be in AppOptions
        ' before it runs, and the list is saved only after it.
        AppContext.AppOptions.EntryValue1 = ComboBox1.Text
        AppContext.AppOptions.EntryValue2 = TextBox1.Text
        AppContext.AppOptions.EntryValue3 = TextBox2.Text
        AppContext.AppOptions.EntryValue4 = TextBox3.Text
        AppContext.AppOptions.EntryValue5 = TextBox4.Text
        AppContext.AppOptions.EntryValue6 = TextBox5.Text
        AppContext.AppOptions.EntryValue7 = TextBox6.Text
        AppContext.AppOptions.EditIndex = EditRowIndex
        My.Forms.Form1.PopulateRows()
        My.Forms.Form1.saveData()
        Close()
    End Sub
End Class
