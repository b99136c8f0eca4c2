Imports AxMSTSCLib
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports NPOI.SS.UserModel
Imports NPOI
Imports NPOI.HSSF
Imports NPOI.SS
Imports NPOI.HSSF.UserModel
Imports System.Management
Imports NPOI.XSSF
Imports NPOI.XSSF.UserModel
Imports System.IO.Compression
Imports System.Text
Imports System.Security.Permissions
Imports System.Net.Sockets


Partial Public Class Form1
    Inherits Form

    Friend Sub PopulateRows()
        Dim isEditing As Boolean
        Dim rowIndex As Integer
        rowIndex = 0
        ' An EditIndex of -1 or less means no row is being edited, so a new row is appended;
        ' otherwise that row is overwritten in place.
        isEditing = AppContext.AppOptions.EditIndex > -1
        If isEditing Then
            rowIndex = AppContext.AppOptions.EditIndex
        Else
            rowIndex = RemoteDataGrid.Rows.Add()
        End If
        ' Column keys come from string resources. This first cell always gets a fixed resource
        ' string, while the rest take the current entry values.
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3658)).Value = Resources.StringResources.GetString(3666)
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3674)).Value = AppContext.AppOptions.EntryValue1
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3682)).Value = AppContext.AppOptions.EntryValue2
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3692)).Value = AppContext.AppOptions.EntryValue3
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3706)).Value = AppContext.AppOptions.EntryValue4
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3726)).Value = AppContext.AppOptions.EntryValue5
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3740)).Value = AppContext.AppOptions.EntryValue6
        RemoteDataGrid.Rows(rowIndex).Cells(Resources.StringResources.GetString(3762)).Value = AppContext.AppOptions.EntryValue7
    End Sub

    Private Sub ResetSplitter()
        ' The minimum size is set before the distance so the new distance is limited against it:
        ' 63 here keeps part of Panel2 visible.
        SplitContainer1.Panel2MinSize = 63
        SplitContainer1.SplitterDistance = Me.Height
        SplitContainer1.Panel2.Controls.Clear()
    End Sub

    Private Sub SyncSplitterHeight()
        ' A minimum of 0 lets Panel2 collapse fully.
        SplitContainer1.Panel2MinSize = 0
        SplitContainer1.SplitterDistance = Me.Height
    End Sub

    Private Sub LoadServerList()
        RefreshStatusLabel()
        ReadFileAllText()
        Button1.Text = Resources.StringResources.GetString(12844)
    End Sub

    Private Sub LoadFileText()
        ReadFileAllText()
    End Sub

    Private Sub ReloadServerList() Handles Button5.Click
        ' The grid and entries are emptied first so the reload starts from an empty list.
        RemoteDataGrid.Rows.Clear()
        AppContext.AppOptions.CachePool.Clear()
        ReadFileAllText()
        baocunss = False
        Label5.Text = Resources.StringResources.GetString(15810)
    End Sub

End Class
