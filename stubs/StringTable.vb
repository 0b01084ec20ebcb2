''' <summary>
''' Stand-in for the program's string table, whose data is not in the sources: every number
''' gives String.Empty. The program's own text, file names, separators and formats that rest
''' on it are therefore empty here (see README).
''' </summary>
Namespace Global

    Public Module StringTable
        Public Function LookupString(ByVal n As Integer) As String
            Return String.Empty
        End Function
    End Module

End Namespace
