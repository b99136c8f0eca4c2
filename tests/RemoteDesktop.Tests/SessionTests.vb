Imports System.Net.Sockets
Imports RemoteDesktop
Imports AxMSTSCLib

Public Class SessionTests
    ' One row per port on 127.0.0.1, the first ones ticked.
    Private Shared Function WithServers(ByVal ports() As Integer, ByVal ticked As Integer) As Form1
        Dim form = Start()
        form.AddLine(String.Join("|", ports.Select(Function(p, i) String.Format("web,,s{0},127.0.0.1:{1},u{0},pw,,", i, p))))
        For i As Integer = 0 To ticked - 1
            ' Cell 0 is the tick box; ticked must not exceed the number of ports, or Rows(i)
            ' throws.
            form.DataGridView1.Rows(i).Cells(0).Value = True
        Next
        Return form
    End Function

    ''' <summary>
    ''' Cast throws if XpCollection holds any value that is not this client control.
    ''' </summary>
    Private Shared Function Clients() As AxMsRdpClientNotSafeForScripting()
        Return XpCollection.Values.Cast(Of AxMsRdpClientNotSafeForScripting).ToArray()
    End Function

    Private Shared Function Windows() As RemoteDesktopxp()
        Return Application.OpenForms.OfType(Of RemoteDesktopxp).ToArray()
    End Function

    <Fact>
    Public Sub TickedRowsOpenAsConnectedTabs()
        ' Each listener accepts TCP connections, so a client pointed at its port can connect. The
        ' listeners start on the test thread before Run.
        Dim a As TcpListener = Listen(), b As TcpListener = Listen()
        Run(Sub()
                Dim form = WithServers({Port(a), Port(b)}, 2)
                ' RadioButton4 makes openAll open tabs in labelrdp; without it, the next test
                ' shows openAll opening separate windows instead.
                form.RadioButton4.Checked = True
                form.openAll.PerformClick()
                Dim tabs As TabControl = RemoteDesktop.My.MyProject.Forms.labelrdp.TabControl1
                Assert.Equal(2, tabs.TabPages.Count)
                ' Connecting is asynchronous, so WaitFor pumps messages until both clients report
                ' Connected = 1 or five seconds pass.
                Assert.True(WaitFor(Function() Clients().Length = 2 AndAlso Clients().All(Function(c) c.Connected = 1)))
                ' Column 8 holds each row's connection status text.
                Assert.Equal("connected", Cell(form, 1, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub TickedRowsOpenInWindowsOfTheSetSize()
        Dim a As TcpListener = Listen(), b As TcpListener = Listen()
        Run(Sub()
                Dim form = WithServers({Port(a), Port(b)}, 2)
                form.TextBox1.Text = "640"
                form.TextBox2.Text = "480"
                form.openAll.PerformClick()
                Assert.Equal(2, Windows().Length)
                ' The window's client area must match the sizes typed into TextBox1 and TextBox2.
                Assert.Equal(New Size(640, 480), Windows()(0).ClientSize)
                Assert.True(WaitFor(Function() Cell(form, 0, 8) = "connected" AndAlso Cell(form, 1, 8) = "connected"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ADoubleClickOpensOneSessionPerServer()
        Dim a As TcpListener = Listen()
        Run(Sub()
                Dim form = WithServers({Port(a)}, 0)
                ' Column 4 is the name cell. The second double-click on the same row must not add
                ' a second window.
                Raise(form.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(4, 0))
                Raise(form.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(4, 0))
                Assert.Equal(1, Windows().Length)
                Assert.True(OpenSessions.ContainsKey("127.0.0.1:" & Port(a) & ":u0"))
                Assert.True(WaitFor(Function() Cell(form, 0, 8) = "connected"))
                Windows()(0).Close()
                ' Closing the window must also drop its OpenSessions entry.
                Assert.Empty(OpenSessions)
            End Sub)
    End Sub

    <Fact>
    Public Sub AClosedTabFreesItsServer()
        Dim a As TcpListener = Listen()
        Run(Sub()
                Dim form = WithServers({Port(a)}, 0)
                form.RadioButton4.Checked = True
                Raise(form.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(4, 0))
                Dim tabs As TabControl = RemoteDesktop.My.MyProject.Forms.labelrdp.TabControl1
                Assert.True(WaitFor(Function() Clients().Length = 1 AndAlso Clients()(0).Connected = 1))
                Dim mark As Rectangle = tabs.GetTabRect(0)
                ' The click lands 8 pixels left of the tab header's right edge and 7 below its
                ' top, where the test expects the tab's close mark.
                Raise(tabs, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, mark.Right - 8, mark.Top + 7, 0))
                Assert.Equal(0, tabs.TabPages.Count)
                Assert.Empty(OpenSessions)
                Assert.Empty(XpCollection)
                ' Reopening after the close shows that closing the tab freed the server for a new
                ' session.
                Raise(form.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(4, 0))
                Assert.Equal(1, RemoteDesktop.My.MyProject.Forms.labelrdp.TabControl1.TabPages.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ACheckWritesTheOutcomeAndCloses()
        Dim a As TcpListener = Listen(), refused As TcpListener = Listen()
        Dim closedPort As Integer = Port(refused)
        ' Stopping the listener leaves a port that was just free but now has nothing listening, so
        ' connecting there fails.
        refused.Stop()
        Run(Sub()
                Dim form = WithServers({Port(a), closedPort}, 2)
                form.Button3.PerformClick()
                Assert.True(WaitFor(Function() Cell(form, 0, 8) = "connected" AndAlso Cell(form, 1, 8) = "failed"))
                ' Check windows close themselves once the outcome is written, leaving no sessions
                ' open.
                Assert.True(WaitFor(Function() Windows().Length = 0))
                Assert.Empty(OpenSessions)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheTimedCheckOpensTheTickedRows()
        Dim a As TcpListener = Listen()
        Run(Sub()
                ' Both rows point at the same listener, but only row 0 is ticked, so the timed
                ' check must open just that row.
                Dim form = WithServers({Port(a), Port(a)}, 1)
                form.tbnum.Text = "1"
                form.CheckButton.PerformClick()
                ' tbnum is counted in minutes: "1" gives 1 × 60000 = 60000 ms.
                Assert.Equal(60000, form.TCheck.Interval)
                Assert.True(form.TCheck.Enabled)
                form.TCheck.Stop()
                ' The timer is stopped and its tick raised by hand, so the test need not wait a
                ' minute.
                Raise(form.TCheck, "OnTick", EventArgs.Empty)
                Assert.Equal(1, Windows().Length)
                Assert.True(WaitFor(Function() Cell(form, 0, 8) = "connected"))
                ' The unticked row's status stays empty.
                Assert.Equal("", Cell(form, 1, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnInvalidIntervalIsRefusedAndZeroStopsTheTimer()
        Run(Sub()
                Dim form = Start()
                form.tbnum.Text = "abc"
                ' Non-numeric text brings up one message box, answered by the Ui closer, and the
                ' box is cleared.
                Assert.True(WaitFor(Function() MessageBoxes = 1))
                Assert.Equal("", form.tbnum.Text)
                form.CheckButton.PerformClick()
                ' With tbnum emptied, CheckButton leaves the timer off.
                Assert.False(form.TCheck.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheFreeEditionOpensFiveRowsAndSaysSoOnce()
        Dim a As TcpListener = Listen()
        Run(Sub()
                Dim form = Start()
                form.AddLine(String.Join("|", Enumerable.Range(0, 6).Select(Function(i) String.Format("web,,s{0},127.0.0.1:{1},user{0},pw,,", i, Port(a)))))
                form.TickAllOrInvert()
                form.TickAllOrInvert()
                form.openAll.PerformClick()
                ' openAll is clicked twice, yet only one message box appears.
                form.openAll.PerformClick()
                Assert.Equal(1, MessageBoxes)
                Assert.True(WaitFor(Function() Enumerable.Range(0, 5).All(Function(i) Cell(form, i, 8) = "connected")))
                ' Only the first five rows connect; the sixth keeps an empty status.
                Assert.Equal("", Cell(form, 5, 8))
            End Sub)
    End Sub
End Class
