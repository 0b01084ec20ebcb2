''' <summary>
''' Holds five shared string settings. Each is filled from a StringTable lookup by id, and callers
''' can read or replace it.
''' </summary>
Friend Module StartupConfig
    Public Property Setting1 As String = StringTable.LookupString(382213551)
    Public Property Setting2 As String = StringTable.LookupString(382213582)
    Public Property Setting3 As String = StringTable.LookupString(382213598)
    Public Property Setting4 As String = StringTable.LookupString(382324168)
    Public Property Setting5 As String = StringTable.LookupString(382213612)
End Module
