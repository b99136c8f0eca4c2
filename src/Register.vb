' Validates a serial number typed into Snum and, if it passes, stores it in the current user's
' registry and closes. The serial is decrypted and split on '!' into a machine value, a token and
' an expiry date, each checked against SystemHelper. Callers set PForm and Ptext before showing
' the form. Closing always reactivates PForm and sets IsClose, while only a successful
' registration also sets SystemHelper.ExitRequested.
Imports Microsoft.Win32
Imports SystemHelpers
Public Class Register

    ''' <summary>
    ''' 调用本窗体的父窗体
    ''' </summary>
    Public Property PForm As Form
    ''' <summary>
    ''' Caption written back to PForm once registration succeeds.
    ''' </summary>
    Public Property Ptext As String
    ''' <summary>
    ''' 是否已关闭窗体
    ''' </summary>
    Public Property IsClose As Boolean

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim msg As String = "请输入一个有效的日期格式字符串。"
        If String.IsNullOrEmpty(Snum.Text) Then

            MsgBox("安装序列号不能为空!", , "错误警告")
        Else
            Dim strLength As String = SystemHelper.DecryptRsaText(Snum.Text)
            Dim anArray() As String
            ' The decrypted text must yield at least three '!'-separated fields: machine value,
            ' token, expiry date.
            anArray = strLength.Split(New Char() {"!"c}) '分割字符串
            ' Field 0 must equal the value shown in MachineNum on load, tying the serial to that
            ' value.
            If anArray(0).Equals(SystemHelper.GetStartupValueName()) AndAlso anArray(1).Equals(SystemHelper.GetExpectedToken()) Then '验证注册
                Dim expiry As DateTime = DateTime.MinValue
                If DateTime.TryParse(anArray(2), expiry) Then
                    ' A last-run time of DateTime.MinValue is reported as expired rather than
                    ' compared.
                    If SystemHelper.GetLastRunTime() <> DateTime.MinValue Then
                        Dim inputDateOnly As DateTime = expiry.Date
                        Dim currentDate As DateTime = SystemHelper.GetLastRunTime()
                        ' Only the date parts are compared, so an expiry earlier in the day than
                        ' the last run on the same day still passes.
                        Dim isAfterOrToday As Boolean = inputDateOnly >= currentDate.Date
                        If isAfterOrToday Then
                            Dim registryKey As RegistryKey
                            ' The subkey and the value are both named by GetStartupValueName, and
                            ' the value keeps the serial as typed, still encrypted.
                            registryKey = Registry.CurrentUser.OpenSubKey("Software\RemoteDesktop", True).CreateSubKey(SystemHelper.GetStartupValueName())
                            registryKey.SetValue(SystemHelper.GetStartupValueName(), Snum.Text)
                            If Not PForm Is Nothing Then
                                PForm.Text = Ptext
                            End If
                            MsgBox("注册成功！", MsgBoxStyle.OkOnly, "提示")
                            SystemHelper.ExitRequested = True
                            Call Close()
                        Else
                            MsgBox("无效的序列号或已过期！", MsgBoxStyle.OkOnly)
                        End If
                    Else
                        MsgBox("该序列号已过期！", MsgBoxStyle.OkOnly)
                    End If
                Else
                    MsgBox(msg, MsgBoxStyle.OkOnly)
                End If
            Else
                MsgBox(msg, MsgBoxStyle.OkOnly)
            End If

        End If


    End Sub

    Private Sub Register_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MachineNum.Text = SystemHelper.GetStartupValueName()
    End Sub

    Private Sub Register_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not PForm Is Nothing Then
            PForm.Activate()
        End If
        ' Set on every close, including the Button2 cancel, so it only shows that the form has
        ' closed.
        IsClose = True
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Call Close()
    End Sub

End Class
