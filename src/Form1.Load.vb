Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        RemoteDataGrid = DataGridView1
        CategoryCounts = New Dictionary(Of String, Integer)
        SeenCategories = New Dictionary(Of String, String)
        ' 0 tick, 1 edit link, 2 category, 3, 4 name, 5 address, 6 account, 7 password, 8 status, 9 expiry date.
        For Each id As Integer In {3642, 3658, 3674, 3682, 3692, 3706, 3726, 3740, 3754, 3762}
            Dim column As DataGridViewColumn
            If id = 3642 Then
                column = New DataGridViewCheckBoxColumn With {.ReadOnly = True}
            ElseIf id = 3658 Then
                column = New DataGridViewLinkColumn
            Else
                column = New DataGridViewTextBoxColumn
            End If
            column.Name = LookupString(id)
            column.HeaderText = LookupString(id)
            DataGridView1.Columns.Add(column)
        Next
        AppContext.AppOptions.AppPath = Application.StartupPath
        AppContext.AppOptions.Version = GetType(Form1).Assembly.GetName().Version.ToString()
        Me.Text = LookupString(12692) & AppContext.AppOptions.Version
        CheckBox2.Checked = IniFile.ReadValue(LookupString(3496), LookupString(13318)) = "True"
        OptionCheckBox.Checked = IniFile.ReadValue(LookupString(3496), LookupString(13330)) = "True"
        ComboBox2.Text = IniFile.ReadValue(LookupString(3496), LookupString(13342))
        TextBox3.Text = IniFile.ReadValue(LookupString(12862), LookupString(13304))
        Dim key As String = IniFile.ReadValue(LookupString(3496), LookupString(3502))
        cbKeys.DataSource = Enumerable.Range(Asc("A"), 26).Select(Function(c) Chr(c).ToString()).ToList()
        If key <> "" Then
            cbKeys.SelectedItem = key
            ApplyHotKey(cbKeys, EventArgs.Empty)
        End If
        UseWorkingAreaSize(RadioButton1, EventArgs.Empty)
        LoadServerList()
    End Sub

    ' The status line beside Button5.
    Private Sub RefreshStatusLabel()
        Label5.Text = LookupString(12852)
    End Sub

    ''' <summary>
    ''' Rows split on "|", fields on ","; a row of 8 fields fills columns 2-9. A row whose address
    ''' and account are already loaded is skipped; a past expiry date paints the row red.
    ''' </summary>
    Public Sub AddLine(ByVal t As String)
        For Each line As String In t.Split("|"c)
            Dim fields() As String = line.Split(","c)
            If fields.Length < 8 OrElse Not AppContext.AppOptions.CachePool.Add(fields(3) & fields(4)) Then Continue For
            Dim row As DataGridViewRow = DataGridView1.Rows(DataGridView1.Rows.Add())
            row.Cells(1).Value = LookupString(3666)
            For i As Integer = 0 To 7
                row.Cells(i + 2).Value = fields(i)
            Next
            Dim expiry As Date
            If Date.TryParse(fields(7), expiry) AndAlso expiry < Now.Date Then row.DefaultCellStyle.BackColor = Color.Red
        Next
    End Sub

    Public Sub ExportData()
        Dim dialog As New SaveFileDialog With {.Filter = "Excel (*.xls)|*.xls|Excel (*.xlsx)|*.xlsx"}
        If dialog.ShowDialog() = DialogResult.OK Then ExportData(dialog.FileName)
    End Sub

    ''' <summary>
    ''' Writes every row as an Excel row of the 8 saved fields (columns 2-9, the status left empty),
    ''' the form Form3 reads back.
    ''' </summary>
    Public Sub ExportData(ByVal filename As String)
        Dim book As IWorkbook = If(filename.ToLower().EndsWith(".xlsx"), CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
        Dim sheet As ISheet = book.CreateSheet()
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim excelRow As IRow = sheet.CreateRow(row.Index)
            For i As Integer = 2 To 9
                excelRow.CreateCell(i - 2).SetCellValue(If(i = 8, "", CStr(row.Cells(i).Value)))
            Next
        Next
        Using stream As FileStream = File.Create(filename)
            book.Write(stream)
        End Using
    End Sub

    ''' <summary>
    ''' The major version of the remote desktop client; 0 where there is none. Below 6 the xp path
    ''' opens the sessions.
    ''' </summary>
    Public Function GetMstscMajorVersion() As Integer
        Dim mstsc As String = Path.Combine(Environment.SystemDirectory, "mstsc.exe")
        If Not File.Exists(mstsc) Then Return 0
        Return FileVersionInfo.GetVersionInfo(mstsc).FileMajorPart
    End Function

    Public Sub OpenRemoteDesktop(ByVal row As DataGridViewRow, ByVal IsCheck As Boolean, ByVal width As Integer, ByVal height As Integer)
        OpenRemoteDesktop(row, IsCheck)
    End Sub

    Public Sub OpenRemoteDesktopxp(ByVal row As DataGridViewRow, ByVal IsCheck As Boolean, ByVal width As Integer, ByVal height As Integer)
        OpenRemoteDesktopxp(row, IsCheck)
    End Sub

    ''' <summary>
    ''' Fetches the newest version number at url and tells the user whether it is newer than this one.
    ''' </summary>
    Public Sub CheckLatestVersion(ByVal url As String)
        Dim text As String = Nothing
        Try
            text = WebRequestHelpers.WebFetcher.GetText(url)
        Catch ex As Exception
        End Try
        If text Is Nothing Then
            MsgBox("无法连接服务器！", MsgBoxStyle.OkOnly)
            Return
        End If
        LatestVersion = text.Trim()
        Dim newest As Version = Nothing
        UpdateApplied = Version.TryParse(LatestVersion, newest) AndAlso newest > New Version(AppContext.AppOptions.Version)
        MsgBox(If(UpdateApplied, "发现新版本：" & LatestVersion, "已是最新版本。"), MsgBoxStyle.OkOnly)
    End Sub

    Private Function CompareStrings(ByVal a As String, ByVal b As String) As Integer
        Return String.CompareOrdinal(a, b)
    End Function

    Private Sub ShowControl(ByVal control As Control)
        control.Show()
    End Sub

    Private Sub ActivateForm(ByVal form As Form)
        form.Activate()
    End Sub

    Private Sub AddServer(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        Form2.EditRowIndex = -1
        For Each field As Control In {Form2.ComboBox1, Form2.TextBox1, Form2.TextBox2, Form2.TextBox3, Form2.TextBox4, Form2.TextBox5, Form2.TextBox6}
            field.Text = ""
        Next
        Form2.ShowDialog()
    End Sub

    ' Shows only the rows of the category chosen in ComboBox1, all rows when it is empty.
    Private Sub ShowCategory(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        DataGridView1.CurrentCell = Nothing
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Visible = ComboBox1.Text = "" OrElse CStr(row.Cells(2).Value) = ComboBox1.Text
        Next
    End Sub

    ' A new row starts unticked (False), so the code's Not toggles a Boolean that the tick column shows.
    Private Sub UntickNewRows(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        For i As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
            DataGridView1.Rows(i).Cells(0).Value = False
        Next
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.CheckedChanged
        AppContext.AppOptions.OpenInTabs = RadioButton4.Checked
    End Sub

    Private Sub Label13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label13.Click
        Dim dialog As New Register
        dialog.PForm = Me
        dialog.Show()
    End Sub

End Class
