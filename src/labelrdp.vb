' Hosts remote-desktop client controls as owner-drawn tabs, each tab page's Handle keying its
' control in AppOptions.XpCollection. Every tab is painted with a small blue X, and a left click
' inside that square on the selected tab ends its session and drops the tab. Closing goes through
' the TClose timer. While any session reports Connected = 2, the close is cancelled, the form is
' hidden, and a background loop re-enables TClose every second so Close is retried; after that,
' the remaining controls are closed and the tabs and collection cleared.
Imports System.Threading
Imports AppContext

Partial Public Class labelrdp
#Region "TAB处理"

    ''' <summary>
    ''' Set the first time a close is deferred and never reset, so the keep-alive thread starts at
    ''' most once per form instance.
    ''' </summary>
    Private hideOnExit As Boolean = False
    ''' <summary>
    ''' Read only in Load, so they must be assigned before the form is first shown.
    ''' </summary>
    Public DesiredWidth, DesiredHeight, DesiredTop, DesiredLeft As Integer

    Private Sub labelrdp_Load(sender As Object, e As EventArgs) Handles Me.Load
        Top = DesiredTop
        Left = DesiredLeft
        Width = DesiredWidth
        Height = DesiredHeight
        ' TabControl1 raises DrawItem only in an owner-draw mode, so OnDrawItem depends on this
        ' line.
        Me.TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    Private Sub OnDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim scrolButtonWidth As Integer = 10
        Try
            Dim font As New Font("微软雅黑", 10)
            Dim brush As Brush
            Dim textBrush As Brush
            Dim rect As Rectangle
            ' Skips DrawItem calls whose index no longer names a page, such as just after a tab is
            ' removed.
            If Me.TabControl1.TabPages.Count > e.Index Then
                ' The container isolates any graphics state changes made while painting this tab
                ' from the rest of the control's painting.
                Dim container As System.Drawing.Drawing2D.GraphicsContainer = e.Graphics.BeginContainer()
                rect = Me.TabControl1.GetTabRect(e.Index)
                rect.Y = 4
                Dim selected As Boolean
                selected = e.Index = Me.TabControl1.SelectedIndex
                Dim font2 As Font
                If selected Then
                    brush = New SolidBrush(Color.White)
                    font2 = New Font(e.Font, FontStyle.Bold)
                    textBrush = Brushes.Black
                Else
                    font2 = e.Font
                    ' Both gradient ends are SystemColors.Control, so unselected tabs get a flat
                    ' control-coloured fill.
                    brush = New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, SystemColors.Control, SystemColors.Control, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)
                    textBrush = New SolidBrush(Color.Black)
                End If
                e.Graphics.FillRectangle(brush, e.Bounds)
                e.Graphics.DrawString(Me.TabControl1.TabPages(e.Index).Text, font2, textBrush, rect.X + 2, rect.Y + 2)
                ' Moves to a 10x10 square near the tab's top right: for a tab at X=100, width 80,
                ' the square starts at X=167, Y=6, and the lines run 170,9 to 174,13 and 170,13 to
                ' 174,9.
                rect.Offset(rect.Width - (scrolButtonWidth + 3), 2)
                rect.Width = scrolButtonWidth
                rect.Height = scrolButtonWidth
                Dim p3, p4, p5, p6 As Point
                Dim pen As Pen
                pen = New Pen(Color.Blue)
                p3 = New Point(rect.X + 3, rect.Y + 3)
                p4 = New Point(rect.X + rect.Width - 3, rect.Y + rect.Height - 3)
                e.Graphics.DrawLine(pen, p3, p4)
                p5 = New Point(rect.X + 3, rect.Y + rect.Height - 3)
                p6 = New Point(rect.X + rect.Width - 3, rect.Y + 3)
                e.Graphics.DrawLine(pen, p5, p6)
                e.Graphics.EndContainer(container)
                pen.Dispose()
                brush.Dispose()
                ' Only objects made here are disposed: when selected, textBrush is the shared
                ' Brushes.Black, and when unselected, font2 is the caller's e.Font.
                If selected Then font2.Dispose() Else textBrush.Dispose()
            End If
            font.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the same 10-pixel square from the selected tab's rectangle to hit-test the X; only
    ''' the selected tab is tested.
    ''' </summary>
    Private Sub tabbutton_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseClick       'X按钮
        Try
            Dim pt As Point
            Dim maxButtonWidth As Integer
            Dim rect As Rectangle
            maxButtonWidth = 10
            Dim bln As Boolean
            If e.Button = MouseButtons.Left Then
                pt = New Point(e.X, e.Y)
                rect = Me.TabControl1.GetTabRect(Me.TabControl1.SelectedIndex)
                rect.Offset(rect.Width - (maxButtonWidth + 3), 2)
                rect.Width = maxButtonWidth
                rect.Height = maxButtonWidth
                ' Strict comparisons leave the square's edges outside the hit area.
                bln = (pt.X > rect.X) And (pt.X < rect.Right) And (pt.Y > rect.Y) And (pt.Y < rect.Bottom)

                If bln And (Me.TabControl1.SelectedIndex > -1) Then
                    If AppOptions.XpCollection.ContainsKey(Me.TabControl1.SelectedTab.Handle) Then
                        Try
                            Try
                                ' The format has two placeholders, so the key uses only Remark and
                                ' richFrm.id; a failure here is ignored so the control is still
                                ' closed.
                                AppOptions.OpenSessions.Remove(String.Format("{0},{1}", AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle).Remark, AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle).richFrm.id, AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle).Text.ToString().ToLower()))
                            Catch ex As Exception
                            End Try
                            AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle).Close()
                            AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle).Dispose()
                            AppOptions.XpCollection.Remove(Me.TabControl1.SelectedTab.Handle)
                        Catch ex As Exception
                        End Try
                    End If
                    ' The tab is removed even when its handle has no entry in XpCollection.
                    Me.TabControl1.TabPages.Remove(Me.TabControl1.SelectedTab)
                Else
                    ' Appending "" turns a Nothing name into an empty caption.
                    Me.Text = Me.TabControl1.SelectedTab.Name & ""
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Selected
        Try
            ' An index of -1 means no page is selected; starting TClose makes the form attempt to
            ' close.
            If e.TabPageIndex = -1 Then
                Me.TClose.Enabled = True
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Loops until _keepAlive becomes True, re-enabling TClose on the UI thread each second so a
    ''' deferred close is retried.
    ''' </summary>
    Public Sub RunKeepAlive()
        While (True)
            If _keepAlive Then
                Exit While
            End If
            Thread.Sleep(1000)
            Try
                Me.SafeInvoke(Sub() Me.TClose.Enabled = True)
            Catch ex As Exception
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Runs the handler on the form's UI thread, through Invoke when called from another thread;
    ''' exceptions are swallowed.
    ''' </summary>
    Public Sub SafeInvoke(ByVal handler As Form1.InvokeHandler)
        Try
            If handler Is Nothing Then Exit Sub
            If Me.InvokeRequired Then
                Me.Invoke(handler) '在主界面运行这段代码
            Else
                handler.Invoke()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public _keepAlive As Boolean
    Private Sub labelrdp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        For Each XP In AppOptions.XpCollection
            Try
                ' A single session with Connected = 2 is enough to cancel the whole close.
                If AppOptions.XpCollection(XP.Key).Connected = 2 Then
                    If Not hideOnExit Then
                        hideOnExit = True
                        ' Cleared before the thread starts so its loop runs; since the field is
                        ' public, setting it True ends the loop.
                        _keepAlive = False
                        Dim show As New Threading.Thread(AddressOf RunKeepAlive)
                        show.IsBackground = True
                        show.Start()
                    End If
                    If Not _keepAlive Then
                        Hide()
                    End If
                    e.Cancel = True
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            ' Runs only when no session had Connected = 2, closing and disposing each control and
            ' removing its session key.
            For Each XP In AppOptions.XpCollection          'X关闭所有未关闭窗体
                Try
                    Try
                        AppOptions.OpenSessions.Remove(String.Format("{0},{1}", AppOptions.XpCollection(XP.Key).Remark, AppOptions.XpCollection(XP.Key).richFrm.id, AppOptions.XpCollection(XP.Key).Text.ToString().ToLower()))
                    Catch ex As Exception
                    End Try
                    AppOptions.XpCollection(XP.Key).Close()
                    AppOptions.XpCollection(XP.Key).Dispose()
                Catch ex As Exception
                End Try
            Next
            Me.TabControl1.TabPages.Clear()        '关闭所有标签页
            ' Cleared after the loop rather than per entry, because the collection is being
            ' enumerated above.
            AppOptions.XpCollection.Clear()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub TClose_Tick(sender As Object, e As EventArgs) Handles TClose.Tick
        ' If FormClosing cancels the close, the timer is disabled here and stays off until
        ' RunKeepAlive or the Selected handler enables it again.
        Me.Close()
        Me.TClose.Enabled = False
    End Sub

    Private Sub labelrdp_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated '窗体被激活时,设置焦点
        Dim mstscprocess As Object
        If Me.TabControl1.SelectedIndex > -1 Then
            Try
                If AppOptions.XpCollection.Count > 0 Then
                    If AppOptions.XpCollection.ContainsKey(Me.TabControl1.SelectedTab.Handle) Then
                        mstscprocess = AppOptions.XpCollection(Me.TabControl1.SelectedTab.Handle)
                        Try
                            ' Two casts are tried because the stored control may be either ActiveX
                            ' client type; a failing cast throws and is ignored.
                            Dim rdpProcess As AxMSTSCLib.AxMsRdpClient7NotSafeForScripting = CType(mstscprocess, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting)
                            AppOptions.FocusWindow(rdpProcess.Handle)
                        Catch ex As Exception
                        End Try
                        Try
                            Dim rdpProcess As AxMSTSCLib.AxMsRdpClientNotSafeForScripting = CType(mstscprocess, AxMSTSCLib.AxMsRdpClientNotSafeForScripting)
                            AppOptions.FocusWindow(rdpProcess.Handle)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
