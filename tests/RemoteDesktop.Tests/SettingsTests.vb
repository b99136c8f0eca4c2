Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports RemoteDesktop

Public Class SettingsTests
    <Fact>
    Public Sub SettingsAndTheHotkeyComeBackAtTheNextStart()
        Run(Sub()
                Dim form = Start()
                form.CheckBox2.Checked = True
                form.ComboBox2.SelectedIndex = 2
                form.TextBox3.Text = "7"
                form.cbKeys.SelectedItem = "K"
                ' Setting SelectedItem in code does not raise SelectionChangeCommitted, so the
                ' event is raised directly to register the hotkey.
                Raise(form.cbKeys, "OnSelectionChangeCommitted", EventArgs.Empty)
                Assert.EndsWith(LookupString(12746), form.Text)
                ' ConnectChecked follows CheckBox2.
                Assert.True(ConnectChecked)
                ' keepFolder restarts the window on the same ini file, so every value set above
                ' should be read back.
                form = Start(keepFolder:=True)
                Assert.True(form.CheckBox2.Checked)
                Assert.False(form.OptionCheckBox.Checked)
                ' ComboBox2 index 2 comes back as the text LookupString(14802).
                Assert.Equal(LookupString(14802), form.ComboBox2.Text)
                Assert.Equal("7", form.TextBox3.Text)
                Assert.Equal("K", form.cbKeys.SelectedValue)
                Assert.EndsWith(LookupString(12746), form.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SizePresetsFillTheSizeBoxes()
        Run(Sub()
                Dim form = Start()
                Dim area As Rectangle = SystemInformation.WorkingArea
                ' The size boxes start at the working area's full width and height.
                Assert.Equal({area.Width.ToString(), area.Height.ToString()}, {form.TextBox1.Text, form.TextBox2.Text})
                Raise(form.Label6, "OnClick", EventArgs.Empty)
                ' Label6 halves each side and Label8 divides it by three, using integer division:
                ' a 1920×1040 area gives 960×520, then 640×346.
                Assert.Equal({(area.Width \ 2).ToString(), (area.Height \ 2).ToString()}, {form.TextBox1.Text, form.TextBox2.Text})
                Raise(form.Label8, "OnClick", EventArgs.Empty)
                Assert.Equal({(area.Width \ 3).ToString(), (area.Height \ 3).ToString()}, {form.TextBox1.Text, form.TextBox2.Text})
                form.RadioButton2.PerformClick()
                Assert.Equal(1, ScreenMode)
                form.Button6.PerformClick()
                ' RadioButton2 sets ScreenMode 1, and Button6 leaves that choice in place.
                Assert.True(form.RadioButton2.Checked)
                form.RadioButton1.PerformClick()
                Assert.Equal(0, ScreenMode)
                form.Button6.PerformClick()
                ' With ScreenMode 0, Button6 puts the full working-area width back in TextBox1.
                Assert.Equal(area.Width.ToString(), form.TextBox1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheHotkeyMessageIsComparedWithThePlaceholderId()
        Run(Sub()
                Dim form = Start()
                ' WndProc is protected, so it is reached by reflection. &H312 is WM_HOTKEY, and
                ' the second message argument carries the hotkey id.
                Dim wndProc As MethodInfo = GetType(Form1).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
                form.Hide()
                wndProc.Invoke(form, {Message.Create(form.Handle, &H312, New IntPtr(888), IntPtr.Zero)})
                ' Id 888 must not bring the hidden window back.
                Assert.False(form.Visible)
                ' The id is compared with the placeholder 00000942, which no id's text equals.
                wndProc.Invoke(form, {Message.Create(form.Handle, &H312, New IntPtr(942), IntPtr.Zero)})
                Assert.False(form.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheTrayMenuShowsAndExitsAndMinimizingIsUndone()
        Run(Sub()
                Dim form = Start()
                form.WindowState = FormWindowState.Minimized
                ' Minimizing is undone at once; the state returns to Normal.
                Assert.Equal(FormWindowState.Normal, form.WindowState)
                form.Hide()
                form.显示ToolStripMenuItem.PerformClick()
                Assert.True(form.Visible)
                form.ExitToolStripMenuItem.PerformClick()
                ' The tray menu's exit item disposes the main window.
                Assert.True(form.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheRegisterDialogRefusesEverySerial()
        Run(Sub()
                Dim form = Start()
                Raise(form.Label13, "OnClick", EventArgs.Empty)
                ' Label13 must open exactly one Register dialog; Single throws otherwise.
                Dim dialog As Register = Application.OpenForms.OfType(Of Register).Single()
                Assert.Same(form, dialog.PForm)
                ' The machine number is 32 uppercase hexadecimal digits.
                Assert.Matches("^[0-9A-F]{32}$", dialog.MachineNum.Text)
                dialog.Button1.PerformClick()
                dialog.Snum.Text = dialog.MachineNum.Text & "!token!2999-01-01"
                dialog.Button1.PerformClick()
                ' Both the empty serial and the one built from the machine number are refused.
                ' Each refusal shows one message box, the dialog stays open and LicenseType stays
                ' 0.
                Assert.Equal(2, MessageBoxes)
                Assert.False(dialog.IsDisposed)
                Assert.Equal(0, LicenseType)
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpRunsWhatTheSettingNames()
        Run(Sub()
                Dim form = Start()
                Dim script As String = IO.Path.Combine(Folder, "help.sh")
                Dim ran As String = IO.Path.Combine(Folder, "help-ran")
                ' The script only creates the help-ran file, so that file's existence proves
                ' Label9 ran whatever HelpUrl names. chmod makes the script executable.
                IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & ran & "'" & vbLf)
                Process.Start("chmod", "+x " & script).WaitForExit()
                ' HelpUrl is written to the ini section named by LookupString(3496).
                jdcs.IniFile.WriteValue(LookupString(3496), "HelpUrl", script)
                Raise(form.Label9, "OnClick", EventArgs.Empty)
                Assert.True(WaitFor(Function() IO.File.Exists(ran)))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheVersionCheckTellsNewerEqualOrUnreachable()
        Dim free As Sockets.TcpListener = Listen()
        Dim url As String = "http://127.0.0.1:" & Port(free) & "/"
        ' Binding port 0 and then stopping yields a free port for the HttpListener.
        free.Stop()
        Dim server As New HttpListener
        server.Prefixes.Add(url)
        server.Start()
        Dim answers As New Queue(Of String)({"9.0.0", "1.0.0"})
        Dim serve As New Thread(Sub()
                                    ' The server thread answers exactly two requests, first with
                                    ' "9.0.0" and then with "1.0.0".
                                    For i As Integer = 1 To 2
                                        Dim context As HttpListenerContext = server.GetContext()
                                        Dim body() As Byte = Encoding.UTF8.GetBytes(answers.Dequeue())
                                        context.Response.OutputStream.Write(body, 0, body.Length)
                                        context.Response.Close()
                                    Next
                                End Sub)
        serve.Start()
        Run(Sub()
                Dim form = Start()
                form.CheckLatestVersion(url)
                ' An answer of 9.0.0 counts as newer, so UpdateApplied is set; the 1.0.0 answer
                ' below clears it.
                Assert.True(form.UpdateApplied)
                Assert.Equal("9.0.0", form.LatestVersion)
                form.CheckLatestVersion(url)
                Assert.False(form.UpdateApplied)
                server.Stop()
                form.Button4.PerformClick()
                form.Button10.PerformClick()
                ' After the server stops, the two version checks and the two button clicks
                ' together produce four message boxes.
                Assert.Equal(4, MessageBoxes)
            End Sub)
    End Sub
End Class
