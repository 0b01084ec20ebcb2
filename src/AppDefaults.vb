''' <summary>
''' Exposes five module-level string properties. Each is initialized from a StringTable lookup by
''' numeric id, and callers can overwrite it.
''' </summary>
Friend Module AppDefaults
    Public Property Default1 As String = StringTable.LookupString(382213618)
    Public Property Default2 As String = StringTable.LookupString(382213397)
    Public Property Default3 As String = StringTable.LookupString(382213412)
    Public Property Default4 As String = StringTable.LookupString(382213431)
    Public Property Default5 As String = StringTable.LookupString(382213444)
End Module
