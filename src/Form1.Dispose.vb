' Records the primary display's working-area size in shared app options and shows it in two text
' boxes whenever the form resizes. It also disposes the designer's component container and runs
' delegates on the form's UI thread.
Imports jdcs.JD, jdcs.JDBox, jdcs.JDFrm, jdcs.JDWeb

Imports NPOI, NPOI.HSSF, NPOI.HSSF.UserModel, NPOI.HPSF, NPOI.POIFS'NPOI添加解析EXECL,需安装NPOI32包,再参考
Imports jdcs.JDIO
Imports System.Data.SqlClient
Imports System.Management
Imports System.Diagnostics

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This reads the primary display's working area, not the form's own size, so resizing the form
    ''' rewrites the same values unless the desktop itself changed.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles Me.SizeChanged
        AppContext.AppOptions.InitBar = True
        AppContext.AppOptions.DesktopWidth = SystemInformation.WorkingArea.Width
        AppContext.AppOptions.DesktopHeight = SystemInformation.WorkingArea.Height

        TextBox1.Text = CStr(SystemInformation.WorkingArea.Width)

        TextBox2.Text = CStr(SystemInformation.WorkingArea.Height)
    End Sub

    Private Sub TestMsg(ByVal e As System.Object, ByVal g As System.EventArgs)
        Try
            errMsg("")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer added no components, and it is disposed
            ' only on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes base disposal run even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public Sub SafeInvoke(ByVal handler As InvokeHandler)
        Try
            If handler Is Nothing Then Return
            ' From another thread, Invoke blocks until the handler finishes on the UI thread, and
            ' the empty Catch swallows exceptions from either path.
            If Me.InvokeRequired Then
                Me.Invoke(handler)
            Else
                handler()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
End Class
