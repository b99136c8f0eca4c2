' Declares a Windows Forms window that holds run state, counters, timestamps, category
' dictionaries and designer controls, and that reacts to a global hotkey through its message loop.
' The RegisterHotKey and UnregisterHotKey imports expose the user32 calls that tie a hotkey id to
' a window handle, and WndProc then receives the WM_HOTKEY messages that carry that id. When the
' id in WParam matches the string returned by LookupString(942), the form is passed to ShowControl
' and then to ActivateForm before normal message handling continues.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Threading.Thread
Imports System.ComponentModel
Imports System.Management
Imports System.Media
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits Form

    Private _stopSignal As ManualResetEvent
    Private LaunchedFlag As Integer
    Private _isRunning As Boolean
    Private _isChecking As Boolean
    Private _lastCheckTime As DateTime
    Private _lastUpdated As DateTime
    Private _blankCount As Integer
    Private _processedCount As Integer
    Private _tickAllNext As Boolean
    Private _lastSaveTime As DateTime
    Private _checkIntervalMinutes As Integer
    Private _windowHandle As IntPtr
    Public CategoryList As String
    Private _currentKey As String
    Private _errorCount As Integer
    Private _maxRetries As Integer
    Public ImportEncoding As String
    Public MouseRowIndex As String
    Public LatestVersion As String
    Public baocunss As Boolean
    Public CategoryCounts As Dictionary(Of String, Integer)
    Public SeenCategories As Dictionary(Of String, String)
    Public UpdateApplied As Boolean
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents btdel As Button
    Friend WithEvents btimport As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents openAll As Button
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents 导入ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 导出ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 打开ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents 显示ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents Button1 As Button
    Friend WithEvents cbKeys As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents tbnum As TextBox
    Friend WithEvents btcheck As Button
    Friend WithEvents TCheck As System.Windows.Forms.Timer
    Friend WithEvents Label2 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button5 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label

    ''' <summary>
    ''' Binds the user32 RegisterHotKey export, where control carries the modifier flags and vk the
    ''' key. A False return means the combination could not be registered, for example when another
    ''' window already holds it.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="RegisterHotKey")>
    Public Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal control As UInteger, ByVal vk As Keys) As Boolean
    End Function

    ''' <summary>
    ''' Releases a hotkey using the same window handle and id that were used to register it; a
    ''' different id releases nothing.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="UnregisterHotKey")>
    Public Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Sees every message sent to the form before the base Form handles it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim isHotKey As Boolean
        Dim hotKeyHandle As IntPtr
        Dim msg As Integer = m.Msg
        ' &H312 is WM_HOTKEY; every other message goes straight on to the base handler.
        If msg = &H312 Then
            hotKeyHandle = m.WParam
            ' WParam holds the id of the hotkey that fired, compared as text with the string from
            ' LookupString(942). A CompareStrings result of 0 counts as a match, so only that id
            ' brings the window forward.
            isHotKey = CompareStrings(hotKeyHandle.ToString(), LookupString(942)) = 0
            If isHotKey Then
                ShowControl(Me)
                ActivateForm(Me)
            End If
        End If
        ' Runs for every message, the hotkey case included, so default processing is never
        ' skipped.
        MyBase.WndProc(m)
    End Sub

End Class
