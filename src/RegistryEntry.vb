''' <summary>
''' One program entry read by info_sistem_form (name, command, whether it is enabled).
''' </summary>
Public NotInheritable Class RegistryEntry
    Private _nume As String
    Private _comanda As String
    Private _activ As Boolean

    Public Sub New(ByVal nume As String, ByVal comanda As String, ByVal activ As Boolean)
        _nume = nume
        _comanda = comanda
        _activ = activ
    End Sub

    Public Function GetName() As String
        Return _nume
    End Function

    Public Function GetCommand() As String
        Return _comanda
    End Function

    Public Function GetIsEnabled() As Boolean
        Return _activ
    End Function

    Public Shared Function ListFromRemoteMachine(ByVal machine As String, ByVal includeHidden As Boolean) As List(Of RegistryEntry)
        Return New List(Of RegistryEntry)
    End Function
End Class
