''' <summary>
''' What the tests read of the program itself.
''' </summary>
Module Programa

    ''' <summary>
    ''' A message of AlreTia's Strings in the current UI culture, as the program shows it.
    ''' </summary>
    Function Texto(ByVal Nome As String) As String
        Return New Resources.ResourceManager("AlreTia.Strings", GetType(AlreTia.Sistema).Assembly).GetString(Nome)
    End Function

End Module
