Imports System.IO
Imports System.Text
Imports RemoteDesktop

Public Class ImportExportTests
    ' Imports one file through the import dialog, with the ANSI choice or not.
    Private Shared Sub ImportThroughDialog(ByVal file As String, Optional ByVal ansi As Boolean = False)
        ' This is the application's default Form3 instance, which ShowDialog does not dispose, so
        ' it is reused on each call.
        Dim dialog As Form3 = RemoteDesktop.My.MyProject.Forms.Form3
        dialog.FilePath = file
        ' Both radio buttons are set explicitly because the reused instance keeps the last choice;
        ' clicking the button imports and closes the dialog, which lets ShowDialog return.
        OnDialog = Sub(f)
                       If ansi Then dialog.RadioButton1.Checked = True Else dialog.RadioButton2.Checked = True
                       dialog.Button1.PerformClick()
                   End Sub
        dialog.ShowDialog()
    End Sub

    Private Shared Function Names(ByVal form As Form1) As String()
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)).ToArray()
    End Function

    <Fact>
    Public Sub ImportATextFileTwiceAddsItsRowsOnce()
        Run(Sub()
                Dim form = Start()
                Dim file As String = Path.Combine(Folder, "servers.txt")
                ' The file is written as UTF-8 without a BOM, with a non-ASCII name; importing it
                ' twice must still give two rows, and the restart shows both were saved.
                IO.File.WriteAllText(file, "web,,服务器,10.0.0.1,admin,pw,,|" & vbNewLine & "db,,beta,10.0.0.2,root,pw,,|" & vbNewLine, New UTF8Encoding(False))
                ImportThroughDialog(file)
                ImportThroughDialog(file)
                Assert.Equal({"服务器", "beta"}, Names(form))
                Assert.Equal(2, Start(keepFolder:=True).DataGridView1.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnAnsiFileIsReadWithTheSystemEncodingOnce()
        Run(Sub()
                Dim form = Start()
                Dim file As String = Path.Combine(Folder, "ansi.txt")
                ' The file is written and read with the same system encoding, so "café" survives;
                ' ImportEncoding must be "" afterwards so the next import is not ANSI too.
                IO.File.WriteAllText(file, "web,,café,10.0.0.1,admin,pw,,|", Encoding.Default)
                ImportThroughDialog(file, ansi:=True)
                Assert.Equal({"café"}, Names(form))
                Assert.Equal("", form.ImportEncoding)
            End Sub)
    End Sub

    <Theory>
    <InlineData("servers.xlsx")>
    <InlineData("servers.xls")>
    Public Sub ExportedExcelImportsBack(ByVal name As String)
        Run(Sub()
                Dim form = Start()
                form.AddLine("web,,alpha,10.0.0.1,admin,pw,,2030-01-01|web,,beta,10.0.0.2,admin,pw,,|db,,gamma,10.0.0.3,root,pw,,|")
                ' The expiry comes back through Excel but the status "connected" does not, as the
                ' last two asserts show.
                form.DataGridView1.Rows(0).Cells(8).Value = "connected"
                Dim file As String = Path.Combine(Folder, name)
                form.ExportData(file)
                form.TickAllOrInvert()
                ' Yes answers the delete confirmation, and the grid must then be empty before the
                ' import.
                OnDialog = Sub(f) f.DialogResult = DialogResult.Yes
                form.delData()
                Assert.Equal(0, form.DataGridView1.Rows.Count)
                ImportThroughDialog(file)
                Assert.Equal({"alpha", "beta", "gamma"}, Names(form))
                Assert.Equal("2030-01-01", Cell(form, 0, 9))
                Assert.Equal("", Cell(form, 0, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFilesAreImported()
        Run(Sub()
                Dim form = Start()
                Dim first As String = Path.Combine(Folder, "a.txt"), second As String = Path.Combine(Folder, "b.txt")
                IO.File.WriteAllText(first, "web,,alpha,10.0.0.1,admin,pw,,")
                IO.File.WriteAllText(second, "db,,gamma,10.0.0.3,root,pw,,")
                Dim data As New DataObject(DataFormats.FileDrop, New String() {first, second})
                Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                ' Entering with the effect None must leave Move; the drop then imports both files
                ' in order.
                Raise(form, "OnDragEnter", enter)
                Assert.Equal(DragDropEffects.Move, enter.Effect)
                Raise(form, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.Move))
                Assert.Equal({"alpha", "gamma"}, Names(form))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyOrMissingFileChangesNothing()
        Run(Sub()
                Dim form = Start()
                form.AddLine("web,,alpha,10.0.0.1,admin,pw,,|")
                Dim empty As String = Path.Combine(Folder, "empty.txt")
                IO.File.WriteAllText(empty, "")
                ' Neither the empty file nor the missing one may throw or change the grid.
                form.ReadFileAllText(empty)
                form.ReadFileAllText(Path.Combine(Folder, "missing.txt"))
                Assert.Equal({"alpha"}, Names(form))
            End Sub)
    End Sub
End Class
