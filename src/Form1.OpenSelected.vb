' Clicking RadioButton3 switches the app options to a non-full-screen mode sized to half the
' primary working area and puts that size into TextBox1 and TextBox2. OpenSelectData then opens a
' remote desktop, at the size in those boxes, for each row ticked in RemoteDataGrid, within a row
' cap set by the licence type.
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web
Imports System.Management
Imports System.IO.Path
Imports System.Data.OleDb
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports NPOI.HSSF.Util
Imports NPOI.HSSF
Imports jdcs
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub UseHalfWorkingAreaSize(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.Click
        Dim r As System.Drawing.Rectangle
        AppContext.AppOptions.ScreenMode = 2
        AppContext.AppOptions.IsFullScreen = False
        r = SystemInformation.WorkingArea
        ' Integer division drops the remainder, so a 1367-pixel-wide working area stores 683.
        AppContext.AppOptions.DesktopWidth = r.Width \ 2
        r = Screen.PrimaryScreen.WorkingArea
        AppContext.AppOptions.DesktopHeight = r.Height \ 2
        r = Screen.PrimaryScreen.WorkingArea
        ' The text boxes are what OpenSelectData reads back as the session width and height.
        Me.TextBox1.Text = CStr(CInt((r.Width / 2)))
        r = SystemInformation.WorkingArea
        Me.TextBox2.Text = CStr(CInt((r.Height / 2)))
    End Sub

    Public Sub OpenSelectData()
        OpenSelectData(False)
    End Sub

    ''' <summary>
    ''' IsCheck is passed through unchanged to the open routine for each ticked row.
    ''' </summary>
    Public Sub OpenSelectData(ByVal IsCheck As Boolean)
        Try
            For Each row As DataGridViewRow In RemoteDataGrid.Rows
                ' The cap counts grid rows, ticked or not: type 0 stops after index 4 (five rows)
                ' and type 100 after index 7 (eight rows). LimitNotified ensures the notice is
                ' shown only once.
                If AppContext.AppOptions.LicenseType = 0 AndAlso row.Index > 4 Then
                    If Not AppContext.AppOptions.LimitNotified Then
                        AppContext.AppOptions.LimitNotified = True
                        MsgBox(LookupString(12514), MsgBoxStyle.OkOnly, Nothing)
                    End If
                    Exit For
                End If
                If AppContext.AppOptions.LicenseType = 100 AndAlso row.Index > 7 Then
                    If Not AppContext.AppOptions.LimitNotified Then
                        AppContext.AppOptions.LimitNotified = True
                        MsgBox(Resources.StringResources.GetString(12542), MsgBoxStyle.OkOnly, Nothing)
                    End If
                    Exit For
                End If
                If CBool(row.Cells(Resources.StringResources.GetString(3642)).Value) Then
                    ' Lets the form repaint and handle input between launches.
                    Application.DoEvents()
                    ' A major version below 6 uses the xp variant of the open routine.
                    If Environment.OSVersion.Version.Major < 6 Then
                        ' Text that isn't a number makes CInt throw. The Catch then says why and
                        ' ends the loop, leaving later rows unopened.
                        OpenRemoteDesktopxp(row, IsCheck, CInt(Me.TextBox1.Text), CInt(Me.TextBox2.Text))
                    Else
                        OpenRemoteDesktop(row, IsCheck, CInt(Me.TextBox1.Text), CInt(Me.TextBox2.Text))
                    End If
                End If
            Next
        Catch ex As Exception
            errMsg(ex.Message)
        End Try
    End Sub

End Class
