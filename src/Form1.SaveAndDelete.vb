' Saves the grid to an encrypted data file and a plain category list, shows per-category totals in
' Label1, and handles the delete, import, export and desktop-size controls. saveData turns the
' rows into text and writes both files only when _blankCount is zero, then always calls
' ShowCategoryTotals. delData removes checked rows and their cache entries, then calls saveData so
' the files match the grid.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Each row becomes comma-separated fields closed by "|". Cells 2 through Count-2 each add
    ''' their value and a comma; a column whose name contains LookupString(3754) adds only the
    ''' comma, so field positions stay fixed. The last cell then ends the row. With values a, b, c
    ''' in cells 2–4 of a 5-cell row, the row is written as "a,b,c|". Cells 0 and 1 are never
    ''' written.
    ''' </summary>
    Public Sub saveData()
        Try
            ' Both are reset so the category list is rebuilt from the current rows only.
            CategoryList = ""
            SeenCategories.Clear()
            Dim d As New StringBuilder
            For Each dv As DataGridViewRow In Me.DataGridView1.Rows
                For cnt As Integer = 2 To dv.Cells.Count - 2
                    If Not DataGridView1.Columns(cnt).Name.Contains(LookupString(3754)) Then
                        d.Append(dv.Cells(cnt).Value)
                    End If
                    d.Append(",")
                    If DataGridView1.Columns(cnt).Name.Contains(LookupString(3674)) Then
                        '新增默认值
                        ' SeenCategories is a seen-set, so each category value enters CategoryList only
                        ' once, in first-seen order.
                        If Not SeenCategories.ContainsKey(Convert.ToString(dv.Cells(cnt).Value)) Then
                            If CategoryList = "" Then
                                CategoryList = Convert.ToString(dv.Cells(cnt).Value)
                            Else
                                CategoryList = CategoryList + "|" + dv.Cells(cnt).Value
                            End If
                            SeenCategories.Add(Convert.ToString(dv.Cells(cnt).Value), CStr(dv.Cells(cnt).Value))
                        End If
                    End If
                Next
                d.Append(dv.Cells(dv.Cells.Count - 1).Value)
                d.Append("|")
            Next
            ' Every occurrence of this lookup string is removed from the whole text before it is
            ' encrypted.
            d.Replace(LookupString(12408), "")
            ' A nonzero _blankCount skips both file writes and the combo refresh. The counter is
            ' then reset, so only this save is skipped, unless an exception jumps past the reset.
            If _blankCount = 0 Then
                File.WriteAllText(String.Format(LookupString(1314), AppContext.AppOptions.AppPath), AppContext.AppOptions.EncryptString(d.ToString(), LookupString(11982), LookupString(12002)))
                ComboBox1.Items.Clear()
                ' When no category value was found, CategoryList is "" and Split yields one empty
                ' item.
                ComboBox1.Items.AddRange(CategoryList.Split("|"c))
                File.WriteAllText(String.Format(LookupString(3336), AppContext.AppOptions.AppPath), CategoryList, Encoding.Default)
            End If
            _blankCount = 0
        Catch ex As Exception
            '保存失败!
            errMsg(ex.Message)
        End Try
        ' This call sits outside the Try, so the totals refresh even when saving fails.
        ShowCategoryTotals()
    End Sub

    ''' <summary>
    ''' Counts rows by the value in cell 2, then builds the label text: a header with the row count,
    ''' followed by each key and its count.
    ''' </summary>
    Public Sub ShowCategoryTotals()
        CategoryCounts.Clear()
        For jy As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            ' A row whose access throws is skipped and not counted.
            Try
                ' Removing "-" and "'" merges keys, e.g. "A-B" and "AB" count together. An empty
                ' cell (Nothing) counts as an empty key.
                Dim key As String = Convert.ToString(Me.DataGridView1.Rows(jy).Cells(2).Value).Replace("-", "").Replace("'", "")
                ' Empty keys are counted under the fixed key "行业苦力".
                If key <> "" Then
                    If CategoryCounts.ContainsKey(key) Then
                        CategoryCounts(key) = CategoryCounts(key) + 1
                    Else
                        CategoryCounts.Add(key, 1)
                    End If
                Else
                    If CategoryCounts.ContainsKey("行业苦力") Then
                        CategoryCounts("行业苦力") = CategoryCounts("行业苦力") + 1
                    Else
                        CategoryCounts.Add("行业苦力", 1)
                    End If
                End If
            Catch exy As Exception
                '没有记录
            End Try
        Next

        Dim s As String = "行业统计信息，记录数：" & Me.DataGridView1.Rows.Count.ToString() & LookupString(12450)
        For Each kv As KeyValuePair(Of String, Integer) In CategoryCounts
            Console.WriteLine(kv.Key & LookupString(12458) & CStr(kv.Value))
            s = s & kv.Key & LookupString(12464) & kv.Value.ToString() & LookupString(12450)
        Next
        Me.Label1.Text = s
    End Sub

    Private Sub HandleExportClick(ByVal e As Object, ByVal g As System.EventArgs) Handles 导出ToolStripMenuItem.Click
        ExportData()
    End Sub

    Private Sub HandleImportClick2(ByVal e As Object, ByVal g As System.EventArgs) Handles btimport.Click, 导入ToolStripMenuItem.Click
        ImportData()
    End Sub

    Public Sub delData()
        If MsgBox("是否删除当前行数据", MsgBoxStyle.YesNo, "提示") <> MsgBoxResult.Yes Then Return
        ' Walking backward means RemoveAt only shifts rows already visited, so no checked row is
        ' skipped.
        For k As Integer = Me.DataGridView1.Rows.Count - 1 To 0 Step -1
            ' CBool of an empty checkbox cell gives False, so that row is kept.
            If CBool(Me.DataGridView1.Rows(k).Cells(0).Value) Then
                '处理缓存
                AppContext.AppOptions.CachePool.Remove(CStr(Me.DataGridView1.Rows(k).Cells(LookupString(3706)).Value + Me.DataGridView1.Rows(k).Cells(LookupString(3726)).Value))
                Me.DataGridView1.Rows.RemoveAt(k)
            End If
        Next
        ' Saves even when no row was checked.
        saveData()
    End Sub

    Private Sub HandleDeleteClick(ByVal e As Object, ByVal g As System.EventArgs) Handles btdel.Click, 删除ToolStripMenuItem.Click
        delData()
    End Sub

    ''' <summary>
    ''' Stores the working-area size and shows it in the two text boxes. UseMonitorSize stores the
    ''' full primary monitor size with mode 1 and leaves the text boxes unchanged.
    ''' </summary>
    Private Sub UseWorkingAreaSize(ByVal e As Object, ByVal g As System.EventArgs) Handles RadioButton1.Click
        AppContext.AppOptions.ScreenMode = 0
        AppContext.AppOptions.IsCustomSize = False
        AppContext.AppOptions.IsCustomSize = False
        AppContext.AppOptions.DesktopWidth = SystemInformation.WorkingArea.Width
        AppContext.AppOptions.DesktopHeight = SystemInformation.WorkingArea.Height
        TextBox1.Text = CStr(SystemInformation.WorkingArea.Width)
        TextBox2.Text = CStr(SystemInformation.WorkingArea.Height)
    End Sub

    Private Sub UseMonitorSize(ByVal e As Object, ByVal g As System.EventArgs) Handles RadioButton2.Click
        AppContext.AppOptions.ScreenMode = 1
        AppContext.AppOptions.IsCustomSize = False
        AppContext.AppOptions.DesktopWidth = SystemInformation.PrimaryMonitorSize.Width
        AppContext.AppOptions.DesktopHeight = SystemInformation.PrimaryMonitorSize.Height
    End Sub

End Class
