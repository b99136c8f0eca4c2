Imports AppContext
Imports AxMSTSCLib

''' <summary>
''' One remote desktop session through the older client, in a tab of labelrdp (TabPage) or in a
''' RemoteDesktopxp window. It is recorded in OpenSessions under "host:port:account" until it ends,
''' and writes its outcome into the row's status column. With IsCheck it closes itself once the
''' outcome is known.
''' </summary>
Public Class rdpaxp
    Public WithEvents rdp As AxMsRdpClientNotSafeForScripting
    Private WithEvents Page As TabPage
    Private Tabs As TabControl
    Public IsCheck As Boolean
    Private SessionKey As String
    Private Row As DataGridViewRow
    Private Ended As Boolean

    Public Sub New()
        Me.New(New AxMsRdpClientNotSafeForScripting())
    End Sub

    ' The tab this session shows in. Its caller reads the page's Handle before labelrdp is shown;
    ' under Mono a page whose window is made before its tab control's is never drawn, so the tab
    ' control's window is made first.
    Public Property TabPage As TabPage
        Get
            Return Page
        End Get
        Set(ByVal value As TabPage)
            Tabs = TryCast(value.Parent, TabControl)
            If Tabs IsNot Nothing Then Tabs.Handle.ToString()
            Page = value
        End Set
    End Property

    Protected Sub New(ByVal client As AxMsRdpClientNotSafeForScripting)
        rdp = client
    End Sub

    Public Sub Connect(ByVal server As String, ByVal port As String, ByVal user As String, ByVal password As String, ByVal row As DataGridViewRow)
        SessionKey = String.Format("{0}:{1}:{2}", server, port, user)
        OpenSessions(SessionKey) = Me
        Me.Row = row
        rdp.Server = server
        rdp.UserName = user
        rdp.AdvancedSettings2.RDPPort = CInt(port)
        rdp.AdvancedSettings2.ClearTextPassword = password
        rdp.AdvancedSettings2.RedirectDrives = ConnectChecked
        rdp.AdvancedSettings2.BitmapPeristence = If(ImageOptionChecked, 1, 0)
        rdp.ConnectingText = ComboText
        rdp.Connect()
    End Sub

    Private Sub SetStatus(ByVal status As String)
        If Row IsNot Nothing AndAlso Row.DataGridView IsNot Nothing Then Row.Cells(LookupString(3754)).Value = status
    End Sub

    Private Sub rdp_OnConnected(ByVal sender As Object, ByVal e As EventArgs) Handles rdp.OnConnected
        SetStatus("connected")
        If IsCheck Then Finish()
    End Sub

    Private Sub rdp_OnDisconnected(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnDisconnectedEvent) Handles rdp.OnDisconnected
        If Ended Then Return
        SetStatus(If(e.discReason = 516, "failed", "disconnected"))
        If IsCheck Then Finish() Else EndSession()
    End Sub

    Private Sub Page_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Page.ParentChanged
        If Page.Parent IsNot Nothing Then Return
        EndSession()
        ' Mono leaves the tab selected after a removal hidden: show it.
        If Tabs IsNot Nothing AndAlso Tabs.IsHandleCreated Then Tabs.BeginInvoke(Sub() If Tabs.SelectedTab IsNot Nothing Then Tabs.SelectedTab.Show())
    End Sub

    ''' <summary>
    ''' The session is over: its entries go, so the server can be opened again.
    ''' </summary>
    Public Sub EndSession()
        If Ended Then Return
        Ended = True
        OpenSessions.Remove(SessionKey)
        For Each k As IntPtr In XpCollection.Where(Function(p) p.Value Is rdp).Select(Function(p) p.Key).ToList()
            XpCollection.Remove(k)
        Next
        rdp.Disconnect()
    End Sub

    ' A check closes its tab or its window.
    Private Sub Finish()
        EndSession()
        If Page Is Nothing Then
            rdp.FindForm().Close()
        ElseIf Page.Parent IsNot Nothing Then
            CType(Page.Parent, TabControl).TabPages.Remove(Page)
        End If
    End Sub
End Class

''' <summary>
''' The same session through the newer client.
''' </summary>
Public Class RdpConnection
    Inherits rdpaxp

    Public Sub New()
        MyBase.New(New AxMsRdpClient7NotSafeForScripting())
    End Sub

    Public ReadOnly Property RdpClient As AxMsRdpClient7NotSafeForScripting
        Get
            Return CType(rdp, AxMsRdpClient7NotSafeForScripting)
        End Get
    End Property
End Class

''' <summary>
''' One session in its own window of WindowWidth x WindowHeight through the older client; closing the window ends it.
''' </summary>
Public Class RemoteDesktopxp
    Inherits Form
    Public Server As String
    Public Mstscport As Integer
    Public WindowWidth, WindowHeight As Integer
    Public UserName, Password As String
    Public row As DataGridViewRow
    Public IsCheck As Boolean
    Private ReadOnly Session As rdpaxp

    Public Sub New()
        Me.New(New rdpaxp())
    End Sub

    Protected Sub New(ByVal session As rdpaxp)
        Me.Session = session
        session.rdp.Dock = DockStyle.Fill
        Controls.Add(session.rdp)
    End Sub

    Private Sub RemoteDesktopxp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ClientSize = New Size(WindowWidth, WindowHeight)
        Text = Server
        Session.IsCheck = IsCheck
        Session.Connect(Server, CStr(Mstscport), UserName, Password, row)
    End Sub

    Private Sub RemoteDesktopxp_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Session.EndSession()
    End Sub
End Class

''' <summary>
''' The same window through the newer client.
''' </summary>
Public Class RemoteDesktop
    Inherits RemoteDesktopxp

    Public Sub New()
        MyBase.New(New RdpConnection())
    End Sub
End Class
