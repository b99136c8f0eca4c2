Namespace Global.Globals

    Public Class GlobalState
        ''' <summary>
        ''' The help page's address: the setting HelpUrl in the INI file's section 3496.
        ''' </summary>
        Public Shared ReadOnly Property HelpUrl As String
            Get
                Return IniFile.ReadValue(Global.Resources.StringResources.GetString(3496), "HelpUrl")
            End Get
        End Property
    End Class

End Namespace
