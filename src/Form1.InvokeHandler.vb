' Declares, inside the partial Form1 window class, a delegate type with no parameters and no
' return value.
Imports System.Data.SqlClient
Imports jdcs
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Model
Imports NPOI.SS.UserModel
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any parameterless Sub can be wrapped in this delegate type.
    ''' </summary>
    Public Delegate Sub InvokeHandler()

End Class
