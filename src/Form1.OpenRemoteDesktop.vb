Imports System.Management
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Runtime.InteropServices
Imports System.Web.HttpUtility
Imports System.Web
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices.Marshal
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a row's server in the tabbed viewer or in its own window. Any exception ends the call
    ''' with its message.
    ''' </summary>
    Public Sub OpenRemoteDesktop(ByVal row As DataGridViewRow, ByVal IsCheck As Boolean)

        Try
            If row Is Nothing Then Exit Sub

            ' Edition 0 opens only the first five rows (index 0 to 4); the limit message is shown
            ' once per LimitNotified flag.
            If AppContext.AppOptions.EditionLevel = 0 Then
                If row.Index > 4 Then
                    If Not AppContext.AppOptions.LimitNotified Then
                        AppContext.AppOptions.LimitNotified = True
                        MsgBox(LookupString(12514))
                        Exit Sub
                    End If
                    Exit Sub
                End If
            End If

            ' Edition 100 opens only the first eight rows (index 0 to 7).
            If AppContext.AppOptions.EditionLevel = 100 Then
                If row.Index > 7 Then
                    If Not AppContext.AppOptions.LimitNotified Then
                        AppContext.AppOptions.LimitNotified = True
                        MsgBox(LookupString(12542))
                    End If
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        End Try

        Try
            ' The cell holds "host" or "host:port". Only a value with exactly one colon supplies a
            ' port; otherwise, or if that port is not numeric, 3389 is used.
            Dim servers() As String = row.Cells(LookupString(3706)).Value.ToString.Split(":"c)
            Dim p1 As Integer = 3389

            If servers.Length = 2 Then
                If Not Integer.TryParse(servers(1), p1) Then
                    p1 = 3389
                End If
            End If

            If AppContext.AppOptions.OpenInTabs Then
                ' Host, port and user name identify an open session. An existing key selects its
                ' tab instead of opening a second one.
                Dim sessionKey As String = String.Format(LookupString(12568), servers(0), p1, row.Cells(LookupString(3726)).Value)
                If Not AppContext.AppOptions.OpenSessions.ContainsKey(sessionKey) Then
                    Dim str_tablabel As String = ""
                    If row.Cells(LookupString(3692)).Value <> "" Then
                        str_tablabel = CStr(row.Cells(LookupString(3692)).Value + LookupString(1394) + servers(0))
                    Else
                        str_tablabel = servers(0) & LookupString(12458) & p1.ToString
                    End If

                    Dim tabpage As New TabPage
                    tabpage.Name = str_tablabel
                    tabpage.Text = str_tablabel & LookupString(12590)

                    Dim rdp1 As New RdpConnection
                    tabpage.Controls.Add(rdp1.RdpClient)
                    labelrdp.TabControl1.Controls.Add(tabpage)
                    labelrdp.TabControl1.SelectedTab = tabpage
                    ' The client is kept smaller than the entered size, so 1024 x 768 gives 994 x
                    ' 678.
                    rdp1.RdpClient.Width = CInt(CDbl(TextBox1.Text) - 30)
                    rdp1.RdpClient.Height = CInt(CDbl(TextBox2.Text) - 90)
                    rdp1.TabPage = tabpage

                    ' The tab's handle is the key that later finds this tab's client.
                    If Not AppContext.AppOptions.XpCollection.ContainsKey(tabpage.Handle) Then
                        AppContext.AppOptions.XpCollection.Add(tabpage.Handle, rdp1.RdpClient)
                    End If

                    rdp1.IsCheck = IsCheck
                    rdp1.Connect(servers(0), CStr(p1), CStr(row.Cells(LookupString(3726)).Value), CStr(row.Cells(LookupString(3740)).Value), row)

                    labelrdp.DesiredTop = 0
                    labelrdp.DesiredLeft = 0
                    labelrdp.DesiredWidth = CInt(TextBox1.Text)
                    labelrdp.DesiredHeight = CInt(TextBox2.Text)
                    labelrdp._keepAlive = True
                    labelrdp.Show()
                    labelrdp.Text = str_tablabel & LookupString(12602)
                Else
                    ' Tabs are matched by Name, so this label must be built exactly as when the
                    ' tab was created.
                    For Each tab As TabPage In labelrdp.TabControl1.TabPages
                        Dim str_tab As String = ""
                        If row.Cells(LookupString(3692)).Value <> "" Then
                            str_tab = CStr(row.Cells(LookupString(3692)).Value + LookupString(1394) + servers(0))
                        Else
                            str_tab = servers(0) & LookupString(12458) & p1.ToString
                        End If
                        If tab.Name = str_tab Then
                            labelrdp.TabControl1.SelectedTab = tab
                        End If
                    Next
                    labelrdp.WindowState = FormWindowState.Normal
                End If
            Else
                Dim Mstsc As RemoteDesktop = Nothing
                Dim sessionKey As String = String.Format(LookupString(12568), servers(0), p1, row.Cells(LookupString(3726)).Value)
                ' An already open session key opens nothing in window mode.
                If Not AppContext.AppOptions.OpenSessions.ContainsKey(sessionKey) Then
                    Mstsc = New RemoteDesktop
                    Mstsc.Server = servers(0)
                    Mstsc.Mstscport = p1
                    ' The separate window gets the entered size unchanged.
                    Mstsc.WindowWidth = CInt(TextBox1.Text)
                    Mstsc.WindowHeight = CInt(TextBox2.Text)
                    Mstsc.username = CStr(row.Cells(LookupString(3726)).Value)
                    Mstsc.password = CStr(row.Cells(LookupString(3740)).Value)
                    Mstsc.row = row
                    Mstsc.IsCheck = IsCheck
                    Mstsc.Show()
                End If
            End If

        Catch ex As Exception
            errMsg(ex.Message)
        End Try

    End Sub

End Class
