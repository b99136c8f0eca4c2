Namespace Global.Resources

    ''' <summary>
    ''' Placeholder stand-in for the hidden string table: each id gives a neutral text made from the
    ''' id alone, zero-padded to eight characters (so a DES key or IV taken from it keeps its size).
    ''' </summary>
    Public Class StringResources
        Public Shared Function GetString(ByVal id As Integer) As String
            Return id.ToString("D8")
        End Function
    End Class

End Namespace

Public Module StringTable
    Public Function LookupString(ByVal id As Integer) As String
        Return Global.Resources.StringResources.GetString(id)
    End Function
End Module
