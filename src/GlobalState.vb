Namespace Global.Globals

    Public Class GlobalState
        ''' <summary>
        ''' The help page's address: the setting HelpUrl in the INI file's section 3496, else the README
        ''' beside the program.
        ''' </summary>
        Public Shared ReadOnly Property HelpUrl As String
            Get
                Dim url As String = IniFile.ReadValue(Global.Resources.StringResources.GetString(3496), "HelpUrl")
                Return If(url <> "", url, IO.Path.Combine(AppContext.AppOptions.AppPath, "README.md"))
            End Get
        End Property
    End Class

End Namespace
