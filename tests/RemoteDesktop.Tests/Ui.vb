Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs the tests on one UI thread, starts the program's main window as the program does (the
''' default instance of Form1) in a folder of its own, and answers modal dialogs.
''' </summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartThread()
    Private WithEvents Closer As Windows.Forms.Timer
    ''' <summary>Called with each modal dialog that opens; the default answers message boxes OK.</summary>
    Public OnDialog As Action(Of Form)
    Public MessageBoxes As Integer
    Private ReadOnly Answered As New HashSet(Of Form)
    Public Folder As String

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each item As Action In Work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Starts the main window anew; a new folder unless keepFolder (a restart).</summary>
    Public Function Start(Optional ByVal keepFolder As Boolean = False) As RemoteDesktop.Form1
        If Closer Is Nothing Then
            Closer = New Windows.Forms.Timer With {.Interval = 50}
            Closer.Start()
        End If
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Dispose()
        Next
        RemoteDesktop.My.MyProject.Forms.Form1 = Nothing
        If Not keepFolder Then
            Folder = Path.Combine(Path.GetTempPath(), "rdtest-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Folder)
        End If
        Directory.SetCurrentDirectory(Folder)
        jdcs.IniFile.FileName = Path.Combine(Folder, "RemoteDesktop.ini")
        CachePool.Clear()
        OpenSessions.Clear()
        XpCollection.Clear()
        LimitNotified = False
        OpenInTabs = False
        OnDialog = Sub(f) f.DialogResult = DialogResult.OK
        MessageBoxes = 0
        Dim form As RemoteDesktop.Form1 = RemoteDesktop.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        ' Answered later from the message queue, so a dialog that opens another is answered too.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Answered.Add(f)).ToList()
            If dialog.GetType().Name.Contains("MessageBox") Then MessageBoxes += 1
            dialog.BeginInvoke(Sub()
                                   OnDialog(dialog)
                                   Answered.Remove(dialog)
                               End Sub)
        Next
    End Sub

    ''' <summary>Pumps messages until the condition holds, at most some seconds.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 5) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>A TCP listener on 127.0.0.1 that stands for a server; it accepts every connection.</summary>
    Public Function Listen() As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Return listener
    End Function

    Public Function Port(ByVal listener As TcpListener) As Integer
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Public Function Cell(ByVal form As RemoteDesktop.Form1, ByVal row As Integer, ByVal column As Integer) As String
        Return CStr(form.DataGridView1.Rows(row).Cells(column).Value)
    End Function
End Module
