''' <summary>
''' Checks that rows written by saveData, the totals in Label1 and the group list in ComboBox1 all
''' return when the main window restarts on the same folder.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub SavedListComesBackAfterRestart()
        Run(Sub()
                Dim form = Start()
                Assert.Equal(10, form.DataGridView1.Columns.Count)
                ' Rows are split at "|", fields at commas; the third field lands in column 4 and
                ' the fourth in column 5. The three rows hold two groups, so ComboBox1 should list
                ' "web" then "db", each once.
                form.AddLine("web,,alpha,10.0.0.1,admin,pw,,|web,,beta,10.0.0.2,admin,pw,,|db,,gamma,10.0.0.3,root,pw,,|")
                form.saveData()
                Dim totals As String = form.Label1.Text
                form = Start(keepFolder:=True)
                Assert.Equal(3, form.DataGridView1.Rows.Count)
                Assert.Equal("beta", Cell(form, 1, 4))
                Assert.Equal("10.0.0.3", Cell(form, 2, 5))
                Assert.Equal(totals, form.Label1.Text)
                Assert.Contains("web", form.Label1.Text)
                Assert.Equal({"web", "db"}, form.ComboBox1.Items.Cast(Of String)())
            End Sub)
    End Sub
End Class
