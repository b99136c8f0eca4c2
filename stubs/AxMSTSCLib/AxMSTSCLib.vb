' Stand-in for the remote desktop ActiveX client (AxMSTSCLib): there is no COM here. It holds only
' the members RemoteDesktop calls. Connect opens a plain TCP connection to Server and RDPPort (any
' TCP listener stands for a server), reports it through Connected (0 none, 1 connected,
' 2 connecting) and the OnConnected / OnDisconnected events, and paints whom it is connected to.
Imports System.Drawing
Imports System.Net.Sockets
Imports System.Threading.Tasks
Imports System.Windows.Forms

Namespace AxMSTSCLib

    Public Class AdvancedSettings
        Public Property RDPPort As Integer = 3389
        Public Property ClearTextPassword As String
        Public Property RedirectDrives As Boolean
        Public Property BitmapPeristence As Integer
    End Class

    Public Class IMsTscAxEvents_OnDisconnectedEvent
        Public ReadOnly discReason As Integer
        Public Sub New(ByVal discReason As Integer)
            Me.discReason = discReason
        End Sub
    End Class

    Public Delegate Sub IMsTscAxEvents_OnDisconnectedEventHandler(ByVal sender As Object, ByVal e As IMsTscAxEvents_OnDisconnectedEvent)

    Public Class AxMsRdpClientNotSafeForScripting
        Inherits Control

        Public Property Server As String
        Public Property UserName As String
        Public Property ConnectingText As String
        Public ReadOnly Property AdvancedSettings2 As New AdvancedSettings
        Public ReadOnly Property Connected As Short
        Public Event OnConnected As EventHandler
        Public Event OnDisconnected As IMsTscAxEvents_OnDisconnectedEventHandler

        Private Client As TcpClient
        Private Pending As Task
        ' Polled on the UI thread, so the events arrive there.
        Private WithEvents Poll As New Timer With {.Interval = 50}

        Public Sub Connect()
            Client = New TcpClient()
            _Connected = 2
            Pending = Client.ConnectAsync(Server, AdvancedSettings2.RDPPort)
            Poll.Start()
            Invalidate()
        End Sub

        Public Sub Disconnect()
            Drop(1)
        End Sub

        ' 1 local disconnect, 2 closed by the server, 516 the connection could not be made.
        Private Sub Drop(ByVal reason As Integer)
            If Client Is Nothing Then Return
            Poll.Stop()
            Client.Close()
            Client = Nothing
            _Connected = 0
            Invalidate()
            RaiseEvent OnDisconnected(Me, New IMsTscAxEvents_OnDisconnectedEvent(reason))
        End Sub

        Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
            If Connected = 2 AndAlso Pending.IsCompleted Then
                If Pending.Status <> TaskStatus.RanToCompletion Then
                    Drop(516)
                    Return
                End If
                _Connected = 1
                Invalidate()
                RaiseEvent OnConnected(Me, EventArgs.Empty)
            ElseIf Connected = 1 AndAlso Client.Client.Poll(0, SelectMode.SelectRead) AndAlso Client.Available = 0 Then
                Drop(2)
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim state As String = If(Connected = 1, "connected", If(Connected = 2, ConnectingText, "not connected"))
            e.Graphics.DrawString(String.Format("{0}@{1}:{2} {3}", UserName, Server, AdvancedSettings2.RDPPort, state), Font, Brushes.Black, 4, 4)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Drop(1)
                Poll.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class AxMsRdpClient7NotSafeForScripting
        Inherits AxMsRdpClientNotSafeForScripting
    End Class

End Namespace
