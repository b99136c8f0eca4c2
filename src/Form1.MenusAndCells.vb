' Connects this form's menu items and buttons to its show, close, import, export, delete and open
' actions, switches the check marks of visible grid rows, and handles clicks on grid cells. A cell
' click is routed by its column. One column opens Form2 filled from that row for editing. Another
' moves a past date on a red row forward by one month. Any other click flips the row's first cell.
' The handlers share _tickAllNext, AppContext.AppOptions.OpenAllFlag and the fields of the default
' Form2 instance.
Imports System.Security.Cryptography
Imports System.Web
Imports Microsoft.Win32
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Globalization
Imports NPOI
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visible rows only. When _tickAllNext is True, every visible row is checked; otherwise each
    ''' visible row's check is inverted. The flag flips after each call, so calls alternate between
    ''' the two modes.
    ''' </summary>
    Public Sub TickAllOrInvert() Handles Button8.Click
        If _tickAllNext Then
            For Each r As DataGridViewRow In RemoteDataGrid.Rows
                If r.Visible Then
                    r.Cells(LookupString(3642)).Value = True
                End If
            Next
        Else
            For Each r As DataGridViewRow In RemoteDataGrid.Rows
                If r.Visible Then
                    r.Cells(LookupString(3642)).Value = Not r.Cells(LookupString(3642)).Value
                End If
            Next
        End If
        _tickAllNext = Not _tickAllNext
    End Sub

    Private Sub HandleShowClick(sender As Object, e As EventArgs) Handles 显示ToolStripMenuItem.Click
        ' Show brings back a hidden form, and Activate then gives it focus so it comes to the
        ' front.
        Show()
        Activate()
    End Sub

    Private Sub HandleExitClick(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click, Button1.Click
        Close()
    End Sub

    Private Sub HandleImportClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ImportData()
    End Sub

    Private Sub HandleExportClick2(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ExportData()
    End Sub

    Private Sub HandleDeleteClick2(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        delData()
    End Sub

    Private Sub HandleOpenSelectClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click, openAll.Click, 打开ToolStripMenuItem.Click
        ' Every entry point resets the flag to False before the call, so OpenSelectData always
        ' starts with the same flag value whichever menu or button was used.
        AppContext.AppOptions.OpenAllFlag = False
        OpenSelectData()
    End Sub

    Private Sub HandleCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' A header click gives RowIndex -1, and the row lookup in the Else branch then throws,
            ' so the outer Catch ends the handler with nothing changed. Clicks in column 0 go to
            ' that branch and flip its value.
            If e.RowIndex > -1 AndAlso e.ColumnIndex > 0 Then
                If RemoteDataGrid.Columns(e.ColumnIndex).Name.Equals(LookupString(3658)) Then
                    Try
                        ' Each group of assignments has its own Try, so a failure in one group
                        ' does not skip the later groups. A Nothing cell value makes ToString
                        ' throw, which skips the rest of that group only.
                        Form2.EditRowIndex = e.RowIndex
                    Catch ex As Exception
                    End Try
                    Try
                        Form2.ComboBox1.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3674)).Value.ToString()
                        Form2.TextBox1.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3682)).Value.ToString()
                        Form2.TextBox2.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3692)).Value.ToString()
                        Form2.TextBox3.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3706)).Value.ToString()
                        Form2.TextBox4.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3726)).Value.ToString()
                        Form2.TextBox5.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3740)).Value.ToString()
                    Catch ex As Exception
                    End Try
                    Try
                        ' TextBox6 is only written when the cell has text, so an empty cell leaves
                        ' the box's earlier text in place.
                        If RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3762)).Value.ToString() <> "" Then
                            Form2.TextBox6.Text = RemoteDataGrid.Rows(e.RowIndex).Cells(LookupString(3762)).Value.ToString()
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        Form2.Text = LookupString(3658)
                        Form2.Button1.Text = LookupString(3666)
                    Catch ex As Exception
                    End Try
                    ' The call is modal, so this handler waits until Form2 is closed.
                    Form2.ShowDialog()
                Else
                    If RemoteDataGrid.Columns(e.ColumnIndex).Name.Equals(LookupString(3762)) Then
                        ' Only rows already colored red are eligible, and the row color acts as
                        ' the overdue mark.
                        If RemoteDataGrid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Red Then
                            Dim dateTime As Date = Now
                            Dim value As String = CStr(RemoteDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                            If Not String.IsNullOrEmpty(value) AndAlso Date.TryParse(value, dateTime) Then
                                ' The date is compared against today's date with no time part, so
                                ' a date of today is not moved.
                                If dateTime < Now.Date Then
                                    ' The text is normalized before it goes to ParseExact with a
                                    ' fixed format and the invariant culture, whereas TryParse
                                    ' above used the current culture.
                                    value = Replace(value, LookupString(12662), LookupString(1406))
                                    Try
                                        Dim parsed As Date = Date.ParseExact(value, LookupString(12668), CultureInfo.InvariantCulture)
                                        ' AddMonths keeps the day but clamps it to the end of the
                                        ' month, so 31 January becomes 28 or 29 February.
                                        RemoteDataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = parsed.AddMonths(1).ToString(LookupString(12668))
                                        ' Clearing the color removes the mark, so a second click
                                        ' on the same cell does not move the date again.
                                        RemoteDataGrid.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Empty
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    Else
                        RemoteDataGrid.Rows(e.RowIndex).Cells(0).Value = Not RemoteDataGrid.Rows(e.RowIndex).Cells(0).Value
                    End If
                End If
            Else
                RemoteDataGrid.Rows(e.RowIndex).Cells(0).Value = Not RemoteDataGrid.Rows(e.RowIndex).Cells(0).Value
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
