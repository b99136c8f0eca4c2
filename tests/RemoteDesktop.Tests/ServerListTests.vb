Imports System.IO
Imports RemoteDesktop

Public Class ServerListTests
    ''' <summary>
    ''' Three rows in two categories, two under web and one under db, each with its own address.
    ''' </summary>
    Private Const ThreeRows As String = "web,,alpha,10.0.0.1,admin,pw,,|web,,beta,10.0.0.2,admin,pw,,|db,,gamma,10.0.0.3,root,pw,,|"

    ' Fills the editor like a user and saves it.
    Private Shared Sub FillEditor(ByVal f As Form, ByVal values() As String)
        ' Dialogs other than the editor are just answered OK.
        Dim editor As Form2 = TryCast(f, Form2)
        If editor Is Nothing Then
            f.DialogResult = DialogResult.OK
            Return
        End If
        Dim fields() As Control = {editor.ComboBox1, editor.TextBox1, editor.TextBox2, editor.TextBox3, editor.TextBox4, editor.TextBox5, editor.TextBox6}
        For i As Integer = 0 To values.Length - 1
            ' Nothing leaves a field as the editor filled it, so an edit can change a single
            ' field.
            If values(i) IsNot Nothing Then fields(i).Text = values(i)
        Next
        editor.Button1.PerformClick()
        ' When the save is refused, the editor is still visible and is cancelled so that
        ' ShowDialog returns.
        If editor.Visible Then editor.DialogResult = DialogResult.Cancel
    End Sub

    <Fact>
    Public Sub AddAndEditThroughTheEditorSaveTheList()
        Run(Sub()
                Dim form = Start()
                OnDialog = Sub(f) FillEditor(f, {"web", "", "alpha", "10.0.0.1", "admin", "pw", ""})
                ' Each click opens the editor for a new server and adds one row.
                form.Button7.PerformClick()
                OnDialog = Sub(f) FillEditor(f, {"db", "", "gamma", "10.0.0.3", "root", "pw", ""})
                form.Button7.PerformClick()
                Assert.Equal(2, form.DataGridView1.Rows.Count)
                Dim seen As String = Nothing
                OnDialog = Sub(f)
                               If TypeOf f Is Form2 Then seen = CType(f, Form2).TextBox3.Text
                               FillEditor(f, {Nothing, Nothing, "alpha2"})
                           End Sub
                ' Clicking column 1 of row 0 opens the editor filled from that row: seen shows the
                ' address was preset, and the unchanged count of 2 shows it was an edit, not an
                ' addition.
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(1, 0))
                Assert.Equal("10.0.0.1", seen)
                Assert.Equal(2, form.DataGridView1.Rows.Count)
                Assert.Equal("alpha2", Cell(form, 0, 4))
                ' After the restart the rows come from the saved files, and Label1 lists both
                ' categories.
                form = Start(keepFolder:=True)
                Assert.Equal({"alpha2", "gamma"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)))
                Assert.Contains("web", form.Label1.Text)
                Assert.Contains("db", form.Label1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AServerWithoutAddressIsNotSaved()
        Run(Sub()
                Dim form = Start()
                OnDialog = Sub(f) FillEditor(f, {"web", "", "alpha", "", "admin", "pw", ""})
                form.Button7.PerformClick()
                Assert.Equal(0, form.DataGridView1.Rows.Count)
                Assert.Equal(1, MessageBoxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyTheTickedRowsAndTheirKeys()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                ' Clicking the name cell ticks rows alpha and gamma, and the delete then leaves
                ' beta.
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(4, 0))
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(4, 2))
                OnDialog = Sub(f) f.DialogResult = DialogResult.Yes
                form.btdel.PerformClick()
                Assert.Equal(1, form.DataGridView1.Rows.Count)
                Assert.Equal("beta", Cell(form, 0, 4))
                ' Re-adding gives 1 + 2 = 3 rows, so the deleted servers no longer count as known
                ' while beta is not duplicated.
                form.AddLine(ThreeRows)
                Assert.Equal(3, form.DataGridView1.Rows.Count)
                ' The restart shows one row, so the delete was saved.
                Assert.Equal(1, Start(keepFolder:=True).DataGridView1.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAnsweredNoKeepsTheRows()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                form.TickAllOrInvert()
                OnDialog = Sub(f) f.DialogResult = DialogResult.No
                form.btdel.PerformClick()
                Assert.Equal(3, form.DataGridView1.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllThenInvertActsOnVisibleRows()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
                Assert.Equal(CObj(True), form.DataGridView1.Rows(0).Cells(0).FormattedValue)
                form.ComboBox1.Text = "web"
                ' The filter web hides gamma only.
                form.Button2.PerformClick()
                Assert.Equal({True, True, False}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible))
                ' Across the two presses the visible ticks go from T,F to F,T to T,T, while hidden
                ' gamma stays unticked.
                form.Button8.PerformClick()
                Assert.Equal({False, True, False}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells(0).Value)))
                form.Button8.PerformClick()
                Assert.Equal({True, True, False}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells(0).Value)))
                form.ComboBox1.Text = ""
                form.Button2.PerformClick()
                Assert.True(form.DataGridView1.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Visible))
            End Sub)
    End Sub

    <Fact>
    Public Sub CopyTicksOrTheRowUnderTheMouse()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                ' Nothing is ticked, so the copy gives a message box instead of text.
                form.CopyLineToolStripMenuItem.PerformClick()
                Assert.Equal(1, MessageBoxes)
                ' Empty (Nothing) category cells keep their fields: the copies line up, the list saves.
                form.DataGridView1.Rows(1).Cells(2).Value = Nothing
                form.DataGridView1.Rows(2).Cells(2).Value = Nothing
                ' Ticking beta's name cell and copying puts its eight fields first, with the empty
                ' category kept as an empty field.
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(4, 1))
                form.CopyLineToolStripMenuItem.PerformClick()
                Dim text As String = Clipboard.GetText()
                Assert.StartsWith(String.Join("00000928", {"", "", "beta", "10.0.0.2", "admin", "pw", "", ""}) & "00000934", text)
                Assert.DoesNotContain("alpha", text)
                Dim rect As Rectangle = form.DataGridView1.GetCellDisplayRectangle(4, 2, False)
                ' A right press 2 px inside gamma's name cell picks that row for the context menu
                ' item; its copy carries one more leading "00000928" than the ticked copy.
                Raise(form.DataGridView1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, rect.X + 2, rect.Y + 2, 0))
                form.复制此行ToolStripMenuItem.PerformClick()
                Assert.StartsWith("00000928" & String.Join("00000928", {"", "", "gamma", "10.0.0.3", "root", "pw", "", ""}) & "00000934", Clipboard.GetText())
                form.saveData()
                ' Three message boxes have been shown by the end of the save.
                Assert.Equal(3, MessageBoxes)
                Assert.Contains("行业苦力00012464200012450", form.Label1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub PastExpiryIsRedAndStaysRedWithThePlaceholderFormat()
        Run(Sub()
                Dim form = Start()
                form.AddLine("web,,alpha,10.0.0.1,admin,pw,,2001-01-31|web,,beta,10.0.0.2,admin,pw,,2999-01-31|")
                Assert.Equal(Color.Red, form.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
                Assert.NotEqual(Color.Red, form.DataGridView1.Rows(1).DefaultCellStyle.BackColor)
                ' Clicking the expiry cell of a past date must neither change it nor clear the
                ' red.
                Raise(form.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(9, 0))
                Assert.Equal("2001-01-31", Cell(form, 0, 9))
                Assert.Equal(Color.Red, form.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnExpiryEditSavesAndReloadBringsTheFileBack()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                ' Saving first lets Button5 reload a known list: the expiry edit is saved on end
                ' of edit and survives, while the name change is undone by the reload.
                form.saveData()
                form.DataGridView1.Rows(0).Cells(9).Value = "2030-01-01"
                Raise(form.DataGridView1, "OnCellEndEdit", New DataGridViewCellEventArgs(9, 0))
                form.DataGridView1.Rows(1).Cells(4).Value = "changed"
                Raise(form.DataGridView1, "OnCellEndEdit", New DataGridViewCellEventArgs(4, 1))
                form.Button5.PerformClick()
                Assert.Equal(3, form.DataGridView1.Rows.Count)
                Assert.Equal("2030-01-01", Cell(form, 0, 9))
                Assert.Equal("beta", Cell(form, 1, 4))
                ' A list that cannot be written is said, not dropped.
                File.Delete("00001314")
                ' A directory in place of the file 00001314 makes the next save fail, which must
                ' show exactly one message box.
                Directory.CreateDirectory("00001314")
                Raise(form.DataGridView1, "OnCellEndEdit", New DataGridViewCellEventArgs(9, 0))
                Assert.Equal(1, MessageBoxes)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddLineSkipsKnownServersAndShortRows()
        Run(Sub()
                Dim form = Start()
                form.AddLine(ThreeRows)
                ' "again" repeats alpha's address and user, so it is skipped; "other" has the same
                ' address with another user, so it is added; the three-field row is too short;
                ' this gives 3 + 1 = 4 rows.
                form.AddLine("x,,again,10.0.0.1,admin,pw,,|x,,other,10.0.0.1,guest,pw,,|too,few,fields|")
                Assert.Equal(4, form.DataGridView1.Rows.Count)
                Assert.Equal("other", Cell(form, 3, 4))
                ' Column 1 holds "00003666", the same string Form2 uses for its save button's
                ' text.
                Assert.Equal("00003666", Cell(form, 3, 1))
            End Sub)
    End Sub
End Class
