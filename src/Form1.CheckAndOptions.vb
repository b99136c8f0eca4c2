' Handles the main form's events: double-clicking a grid row or clicking the check button opens
' remote desktop sessions, the tray icon restores the window, a combo box sets a global hotkey,
' and a text box plus timer run the check on a schedule. The interval typed into tbnum is stored
' in _checkIntervalMinutes and only reaches the TCheck timer when CheckButton is clicked. Both the
' button and each timer tick lead to CheckRemoteDesktop, which picks the connection routine from
' the mstsc major version. Several handlers clear AppOptions.IsHidden before opening anything, and
' grid edits save data through a gate on _processedCount.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "按钮操作-打开远程桌面"

    Private Sub OpenRemoteDesktopOnCellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Try
            AppContext.AppOptions.IsHidden = False
            If e.RowIndex > -1 Then
                Dim isTickColumn As Boolean = False
                ' A click in the tick column only toggles that cell and opens nothing.
                If e.ColumnIndex > -1 AndAlso RemoteDataGrid.Columns(e.ColumnIndex).HeaderText = LookupString(3642) Then
                    isTickColumn = True
                End If
                If Not isTickColumn Then
                    ' Clients with an mstsc major version below 6 go through the separate xp
                    ' routine; both calls here pass False.
                    If GetMstscMajorVersion() < 6 Then
                        OpenRemoteDesktopxp(RemoteDataGrid.Rows(e.RowIndex), False)
                    Else
                        OpenRemoteDesktop(RemoteDataGrid.Rows(e.RowIndex), False)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub OnTrayDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' Show alone would leave the window behind other windows; Activate also gives it focus.
        Me.Show()
        Me.Activate()
    End Sub

    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing is undone at once, so the form returns to Normal instead of staying
        ' minimized.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
            Me.BringToFront()
        End If
        ' In every view mode except 6, the splitter is pushed to the form's height, with panel 1
        ' kept at least 63 pixels tall.
        If AppContext.AppOptions.ViewMode <> 6 Then
            SplitContainer1.Panel1MinSize = 63
            SplitContainer1.SplitterDistance = Me.Height
        End If
    End Sub

    Private Sub OnStartupCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        AppContext.AppOptions.RunAtStartup = CheckBox1.Checked
    End Sub

    Private Sub OnHelpClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.Click
        Process.Start(Globals.GlobalState.HelpUrl)
    End Sub

    Private Sub ApplyHotKey(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbKeys.SelectionChangeCommitted
        Dim key As Integer
        Dim boolRes As Boolean
        Dim varr As String = CType(cbKeys.SelectedValue, String)
        key = 0
        If Not String.IsNullOrEmpty(varr) Then
            ' Only the first character's code is used, and only codes 65 to 90 (A to Z) register a
            ' hotkey; for example "F" gives 70.
            key = Asc(varr)
            If key > 64 AndAlso key < 91 Then
                ' The old registration under id 888 is removed first, so the new key replaces it
                ' under the same id.
                UnregisterHotKey(Me.Handle, 888)
                Me.Text = LookupString(12692) & AppContext.AppOptions.Version
                boolRes = RegisterHotKey(Me.Handle, 888, 1UI, CType(key, Keys))
                If boolRes Then
                    Me.Text = String.Format(LookupString(12692) & AppContext.AppOptions.Version & LookupString(12746), varr)
                    ' The chosen key is written to the ini file only after registration succeeds.
                    WriteIniValue(LookupString(3496), LookupString(3502), varr)
                Else
                    MsgBox("请选择组合键的主键", MsgBoxStyle.OkOnly, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub ParseIntervalInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbnum.TextChanged
        Dim tempint As Integer = 0
        If String.IsNullOrEmpty(tbnum.Text) Then
            _checkIntervalMinutes = 0
        ElseIf Not Integer.TryParse(tbnum.Text, tempint) Then
            MsgBox("请输入合法的大于0的数字", MsgBoxStyle.OkOnly, Nothing)
            tbnum.Text = ""
        Else
            _checkIntervalMinutes = tempint
        End If
    End Sub

    Private Sub UpdateTimerInterval(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButton.Click
        ' The cap keeps the milliseconds inside Int32: 35791 × 60000 = 2,147,460,000, while 35792
        ' × 60000 = 2,147,520,000 would overflow.
        If _checkIntervalMinutes > 35791 Then
            _checkIntervalMinutes = 35791
        End If
        MessageBox.Show(LookupString(12816))
        ' A value of zero, from an empty box or a typed "0", stops scheduled checks.
        If _checkIntervalMinutes > 0 Then
            Me.TCheck.Interval = _checkIntervalMinutes * 60000
            TCheck.Enabled = True
        Else
            TCheck.Enabled = False
        End If
    End Sub

#Region "远程桌面"
    Private Sub OnOpenSelectData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        AppContext.AppOptions.IsHidden = False
        OpenSelectData(True)
    End Sub

    Private Sub OnCheckRemoteDesktopClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click, TCheck.Tick
        AppContext.AppOptions.IsHidden = False
        CheckRemoteDesktop()
    End Sub

    Public Sub CheckRemoteDesktop()
        Dim anyTicked As Boolean = False
        ' The first pass opens only rows whose tick column is set; the second pass opens every row
        ' when none are ticked.
        For Each row As DataGridViewRow In Me.RemoteDataGrid.Rows
            If CBool(row.Cells.Item(LookupString(3642)).Value) = True Then
                anyTicked = True
                If GetMstscMajorVersion() < 6 Then
                    OpenRemoteDesktopxp(row, False)
                Else
                    ' Scheduled and button-driven checks pass True here, while a double-click
                    ' passes False.
                    OpenRemoteDesktop(row, True)
                End If
            End If
        Next
        If Not anyTicked Then
            For Each row As DataGridViewRow In Me.RemoteDataGrid.Rows
                If GetMstscMajorVersion() < 6 Then
                    OpenRemoteDesktopxp(row, False)
                Else
                    OpenRemoteDesktop(row, True)
                End If
            Next
        End If
    End Sub
#End Region

    Private Sub OnPanelPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub OnDocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
    End Sub

    Private Sub OnCellEndEditSaveData(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Try
            ' Data is saved only for columns past index 8, and only while _processedCount is zero.
            If _processedCount = 0 AndAlso e.ColumnIndex > 8 Then
                saveData()
            End If
            ' The counter is reset after every edit, so a nonzero count holds back exactly one
            ' save.
            _processedCount = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub
End Class
