' Opens files for a clicked picture tile: its Name is an index into ClsnDictionary, and each key
' there is launched.
Imports System.Collections.Generic
Imports System.IO
Imports jdcs
Imports System.Management
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Protected Sub PictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Pic As System.Windows.Forms.PictureBox = DirectCast(sender, PictureBox)
        ' An empty Name means the tile has no entry, so the click does nothing.
        Dim ischecked As Boolean = Pic.Name <> ""
        If Not ischecked Then
            Return
        End If
        ' CInt throws if Name is not numeric.
        Dim clsn As Dictionary(Of String, Stream) = AppContext.AppOptions.ClsnDictionary(CInt(Pic.Name))
        For Each n As KeyValuePair(Of String, Stream) In clsn
            ' Only the keys are used; the streams are not touched.
            Process.Start(n.Key)
        Next
    End Sub
End Class
