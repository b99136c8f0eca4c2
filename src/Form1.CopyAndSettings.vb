' Partial form code that exports grid rows as delimited text to the clipboard, fills the size text
' boxes from the screen's working area, and keeps option controls, shared options and the INI file
' in step. The two copy methods build each line the same way: they skip the first two columns, put
' a separator after each middle field, append the last cell with no separator after it, and end
' the line with a terminator. The single-row copy depends on OnGridMouseDown having stored the row
' under the pointer in MouseRowIndex first.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every row whose check cell is true. With six cells (0 to 5), cells 2, 3 and 4 each
    ''' give a value and a separator, then cell 5 and the line terminator follow; cells 0 and 1 are
    ''' never exported.
    ''' </summary>
    Private Sub CopyGridToClipboard(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyLineToolStripMenuItem.Click
        Dim sb As New System.Text.StringBuilder

        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim isChecked As Boolean = CBool(row.Cells(LookupString(3642)).Value)

            If isChecked Then
                For columnIndex As Integer = 2 To row.Cells.Count - 2
                    ' A column whose header matches this looked-up text gives only a separator, so
                    ' the field positions still line up.
                    Dim isSeparatorColumn As Boolean = DataGridView1.Columns(columnIndex).HeaderText.Equals(LookupString(3754))

                    If isSeparatorColumn Then
                        sb.Append(LookupString(928))
                    Else
                        ' An empty cell (Nothing) gives an empty field with its separator, so
                        ' later fields keep their places.
                        Try
                            ' Each occurrence of the looked-up text is removed from the value, so
                            ' it cannot appear inside a field.
                            sb.Append(Replace(Convert.ToString(row.Cells(columnIndex).Value), LookupString(3466), ""))
                            sb.Append(LookupString(928))
                        Catch ex As Exception
                        End Try
                    End If
                Next

                Try
                    ' The last cell is appended with no separator after it. An error here is
                    ' caught, and the line still gets its terminator.
                    sb.Append(row.Cells(row.Cells.Count - 1).Value)
                Catch ex As Exception
                End Try

                sb.Append(LookupString(934))
            End If
        Next

        ' The builder is empty only when no row was checked, so the user sees a message and the
        ' clipboard is left as it is.
        If sb.ToString() = "" Then
            MsgBox(LookupString(13182), MsgBoxStyle.OkOnly, Nothing)
        Else
            My.Computer.Clipboard.SetText(sb.ToString() & LookupString(13198))

            MsgBox(LookupString(13292), MsgBoxStyle.OkOnly, Nothing)
        End If
    End Sub

    Private Sub RefreshResolutionText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' When RadioButton1 is not selected, this only switches to RadioButton2 and leaves the
        ' text boxes unchanged.
        If Not RadioButton1.Checked Then
            RadioButton2.Checked = True
        Else
            ' WorkingArea is the primary screen minus the taskbar. The integers are converted to
            ' text implicitly.
            TextBox1.Text = System.Windows.Forms.SystemInformation.WorkingArea.Width
            TextBox2.Text = System.Windows.Forms.SystemInformation.WorkingArea.Height
        End If
    End Sub

    Private Sub SetHalfWidthHeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        ' The halves are truncated, so a working area of 1920×1040 gives 960 and 520.
        TextBox1.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Width / 2)
        TextBox2.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Height / 2)
    End Sub

    Private Sub SetThirdWidthHalfHeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        ' With a width of 1920 and a height of 1040, this gives 640 and 520.
        TextBox1.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Width / 3)
        TextBox2.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Height / 2)
    End Sub

    Private Sub SetThirdWidthHeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        ' The height third is truncated: 1040 / 3 = 346.67 becomes 346.
        TextBox1.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Width / 3)
        TextBox2.Text = System.Math.Truncate(System.Windows.Forms.SystemInformation.WorkingArea.Height / 3)
    End Sub

    Private Sub OnLoadPlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnPanelPaint2(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnEmptyClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SaveSettingsToIni(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        ' The file is written on every text change, so each keystroke saves the current text.
        IniFile.WriteValue(LookupString(12862), LookupString(13304), TextBox3.Text)
    End Sub

    Private Sub OnGridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Pressing the mouse anywhere in the grid updates MouseRowIndex. A point that is not on a data
    ''' row, such as a header or empty space, gives -1, and CopyRowToClipboard then does nothing.
    ''' </summary>
    Private Sub OnGridMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try
            Dim hts As DataGridView.HitTestInfo = Me.DataGridView1.HitTest(e.X, e.Y)
            MouseRowIndex = hts.RowIndex
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopyRowToClipboard(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制此行ToolStripMenuItem.Click
        Try
            ' The row used is the one from the most recent mouse-down, not the selected row, and
            ' its check cell is ignored.
            If CDbl(MouseRowIndex) > -1 Then
                Dim sb As New System.Text.StringBuilder

                Dim row As DataGridViewRow = DataGridView1.Rows(CInt(MouseRowIndex))

                ' Unlike the checked-rows export, this line begins with a separator, so its first
                ' field is empty.
                sb.Append(LookupString(928))

                For exportColumnCount As Integer = 2 To row.Cells.Count - 2
                    If DataGridView1.Columns(exportColumnCount).HeaderText.Equals(LookupString(3754)) Then
                        sb.Append(LookupString(928))
                    Else
                        Try
                            sb.Append(Replace(Convert.ToString(row.Cells(exportColumnCount).Value), LookupString(3466), ""))
                            sb.Append(LookupString(928))
                        Catch ex As Exception
                        End Try
                    End If
                Next

                Try
                    sb.Append(row.Cells(row.Cells.Count - 1).Value)
                Catch ex As Exception
                End Try

                sb.Append(LookupString(934))

                ' Any exception in this method, such as a stale index, is caught, and nothing is
                ' copied.
                My.Computer.Clipboard.SetText(sb.ToString() & LookupString(13198))

                MsgBox(LookupString(13292), MsgBoxStyle.OkOnly, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' This handler and SaveConnectOption both handle the same CheckedChanged event, so each toggle
    ''' updates the shared option and the INI entry.
    ''' </summary>
    Private Sub ApplyConnectOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        AppContext.AppOptions.ConnectChecked = CheckBox2.Checked
    End Sub

    Private Sub SaveConnectOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' The Boolean is stored as its string form, "True" or "False".
        IniFile.WriteValue(LookupString(3496), LookupString(13318), CheckBox2.Checked.ToString)
    End Sub

    Private Sub ApplyImageOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionCheckBox.CheckedChanged
        AppContext.AppOptions.ImageOptionChecked = OptionCheckBox.Checked
    End Sub

    Private Sub SaveImageOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionCheckBox.CheckedChanged
        IniFile.WriteValue(LookupString(3496), LookupString(13330), OptionCheckBox.Checked.ToString)
    End Sub

    Private Sub OnPreviewPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnDisplayPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub OnSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SaveComboSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' The INI entry and the shared option both receive the same ComboBox2 text.
        IniFile.WriteValue(LookupString(3496), LookupString(13342), ComboBox2.Text)
        AppContext.AppOptions.ComboText = ComboBox2.Text
    End Sub

    Private Sub OnTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The looked-up text is passed to CheckLatestVersion, and any exception from it is caught
    ''' here.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Call CheckLatestVersion(LookupString(13352))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckForUpdateSecondUrl(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            ' This is the same check as CheckForUpdate, but it passes a different looked-up
            ' argument.
            Call CheckLatestVersion(LookupString(13464))
        Catch ex As Exception
        End Try
    End Sub

End Class
