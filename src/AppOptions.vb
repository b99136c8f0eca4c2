Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Global.AppContext

    ''' <summary>
    ''' The program's shared state. Names that mean one thing read and write one value.
    ''' </summary>
    Public Module AppOptions
        ' The edition: 0 free (grid rows 0-4 open), 100 (rows 0-7). Only a valid serial could raise it.
        Private Edition As Integer = 0
        Public ReadOnly Property UserLevel As Integer
            Get
                Return Edition
            End Get
        End Property
        Public ReadOnly Property LicenseLevel As Integer
            Get
                Return Edition
            End Get
        End Property
        Public ReadOnly Property LicenseType As Integer
            Get
                Return Edition
            End Get
        End Property
        Public ReadOnly Property EditionLevel As Integer
            Get
                Return Edition
            End Get
        End Property

        ' The limit notice was shown.
        Public LimitNotified As Boolean
        Public Property LimitWarned As Boolean
            Get
                Return LimitNotified
            End Get
            Set(ByVal value As Boolean)
                LimitNotified = value
            End Set
        End Property

        ' Sessions open as tabs of labelrdp, else each in its own window.
        Public OpenInTabs As Boolean

        ' Tab page handle to that tab's client control.
        Public ReadOnly XpCollection As New Dictionary(Of IntPtr, Object)

        ' The program's folder.
        Public AppPath As String

        ' Keys (address & account) of the rows loaded.
        Public ReadOnly CachePool As New HashSet(Of String)

        ' Session size mode and size.
        Public ScreenMode As Integer
        Public DesktopWidth As Integer
        Public DesktopHeight As Integer

        ' Open sessions by "host:port:account".
        Public ReadOnly OpenSessions As New Dictionary(Of String, Object)
        Public EditIndex As Integer = -1
        Public EntryValue1, EntryValue2, EntryValue3, EntryValue4, EntryValue5, EntryValue6, EntryValue7 As String
        Public Version As String
        Public ReadOnly ClsnDictionary As New Dictionary(Of Integer, Dictionary(Of String, Stream))
        Public IsHidden, InitBar, IsCustomSize, IsFullScreen, OpenAllFlag, RunAtStartup As Boolean
        Public ViewMode As Integer
        Public ConnectChecked, ImageOptionChecked As Boolean
        Public ComboText As String
        Public LineCount As Integer

        ''' <summary>
        ''' DES with the UTF-8 bytes of myKey and myIV, as Base64: the inverse of Form1.DecryptDes.
        ''' </summary>
        Public Function EncryptString(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
            Dim DESProvide As New DESCryptoServiceProvider
            DESProvide.Key = Encoding.UTF8.GetBytes(myKey)
            DESProvide.IV = Encoding.UTF8.GetBytes(myIV)
            Dim data() As Byte = Encoding.UTF8.GetBytes(SourceStr)
            Return Convert.ToBase64String(DESProvide.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
        End Function

        Public Sub FocusWindow(ByVal handle As IntPtr)
            Dim target As Control = Control.FromHandle(handle)
            If target IsNot Nothing Then target.Focus()
        End Sub
    End Module

End Namespace
