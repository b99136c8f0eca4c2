Imports System.Management
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub OpenRemoteDesktopxp(ByVal row As DataGridViewRow, ByVal IsCheck As Boolean)
        Try
            If row Is Nothing Then
                Exit Sub
            End If
            ' The limit is checked against the row's position in the grid, not the number of open
            ' sessions. Level 0 allows rows 0–4 (5 servers) and level 100 allows rows 0–7 (8
            ' servers). LimitWarned makes the message appear only once.
            If AppContext.AppOptions.LicenseLevel = 0 Then
                If row.Index > 4 Then
                    If Not AppContext.AppOptions.LimitWarned Then
                        AppContext.AppOptions.LimitWarned = True
                        MsgBox("当前版本最多只能打开5台服务器！", MsgBoxStyle.OkOnly)
                    End If
                    Exit Sub
                End If
            End If
            If AppContext.AppOptions.LicenseLevel = 100 Then
                If row.Index > 7 Then
                    If Not AppContext.AppOptions.LimitWarned Then
                        AppContext.AppOptions.LimitWarned = True
                        MsgBox("当前版本最多只能打开8台服务器！", MsgBoxStyle.OkOnly)
                    End If
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            Dim serverip As String() = row.Cells(LookupString(3706)).Value.ToString.Split(":"c)
            Dim port As Integer = 3389
            If serverip.Length = 2 Then 'IP上面有端口
                If Not Integer.TryParse(serverip(1), port) Then
                    port = 3389
                End If
            End If
            If AppContext.AppOptions.OpenInTabs Then
                ' The key includes the account, so the same host and port under a different
                ' account counts as a separate session.
                Dim key As String = String.Format("{0}:{1}:{2}", serverip(0), port, row.Cells(LookupString(3726)).Value)
                If Not AppContext.AppOptions.OpenSessions.ContainsKey(key) Then
                    Dim tabkey As String = ""
                    ' This tab name must match the name rebuilt in the Else branch below, or the
                    ' existing tab is never found.
                    If row.Cells(LookupString(3692)).Value <> "" Then
                        tabkey = row.Cells(LookupString(3692)).Value + "." + serverip(0)
                    Else
                        tabkey = serverip(0) & ":" & port.ToString
                    End If
                    Dim newdMainTabPage As New TabPage()
                    newdMainTabPage.Name = tabkey
                    newdMainTabPage.Text = tabkey & " "
                    Dim ocrdp As New rdpaxp
                    newdMainTabPage.Controls.Add(ocrdp.rdp)
                    labelrdp.TabControl1.Controls.Add(newdMainTabPage)
                    labelrdp.TabControl1.SelectedTab = newdMainTabPage  '视图自动跳到新标签
                    ' The control is 30 px narrower and 90 px shorter than the window size set
                    ' below. Non-numeric text throws here, and the outer Catch says why.
                    ocrdp.rdp.Width = Me.TextBox1.Text - 30
                    ocrdp.rdp.Height = Me.TextBox2.Text - 90
                    ocrdp.TabPage = newdMainTabPage
                    ' Reading Handle forces the tab's window handle to be created before it is
                    ' used as the key.
                    If Not AppContext.AppOptions.XpCollection.ContainsKey(newdMainTabPage.Handle) Then
                        AppContext.AppOptions.XpCollection.Add(newdMainTabPage.Handle, ocrdp.rdp)
                    End If
                    ocrdp.IsCheck = IsCheck
                    ocrdp.Connect(serverip(0), CStr(port), CStr(row.Cells(LookupString(3726)).Value), CStr(row.Cells(LookupString(3740)).Value), row)
                    labelrdp.DesiredTop = 0
                    labelrdp.DesiredLeft = 0
                    labelrdp.DesiredWidth = Integer.Parse(TextBox1.Text)
                    labelrdp.DesiredHeight = CInt(TextBox2.Text)
                    labelrdp._keepAlive = True
                    labelrdp.Show()
                    labelrdp.Text = tabkey & " - 远程桌面"
                Else
                    '遍历所有已经打开的tab
                    For Each Found As TabPage In labelrdp.TabControl1.TabPages
                        Dim ocrdptab As String = ""
                        If row.Cells(LookupString(3692)).Value <> "" Then
                            ocrdptab = row.Cells(LookupString(3692)).Value + "." + serverip(0)
                        Else
                            ocrdptab = serverip(0) & ":" & port.ToString
                        End If
                        If Found.Name = ocrdptab Then
                            labelrdp.TabControl1.SelectedTab = Found
                        End If
                    Next
                    labelrdp.WindowState = FormWindowState.Normal
                End If
            Else
                Dim cr As RemoteDesktopxp = Nothing
                Dim key As String = String.Format("{0}:{1}:{2}", serverip(0), port, row.Cells(LookupString(3726)).Value)
                Dim IsNewSession As Boolean = Not AppContext.AppOptions.OpenSessions.ContainsKey(key)
                If IsNewSession = True Then
                    cr = New RemoteDesktopxp
                    cr.Server = serverip(0)
                    cr.Mstscport = port
                    cr.WindowWidth = TextBox1.Text
                    cr.WindowHeight = TextBox2.Text
                    cr.UserName = row.Cells(LookupString(3726)).Value
                    cr.Password = row.Cells(LookupString(3740)).Value
                    cr.row = row
                    cr.IsCheck = IsCheck
                    cr.Show()
                End If
            End If
        Catch ex As Exception
            errMsg(ex.Message)
        End Try
    End Sub

End Class
