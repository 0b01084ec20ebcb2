''' <summary>
''' Sealed holder of three private string fields.
''' </summary>
Friend NotInheritable Class SettingsHolder
    ''' <summary>
    ''' Backing field shared by the sistem_info property and both je_sistem_info overloads, so a
    ''' write through either route is seen by the other; it holds Nothing until a setter runs.
    ''' </summary>
    Private _sistem_info As String
    Private _info_disk As String
    Private _network_info As String

    ' Raportul sistemului (info_sistem_form il scrie si il citeste prin pereche, Backup prin proprietate).
    Public Property sistem_info() As String
        Get
            Return _sistem_info
        End Get
        Set(ByVal value As String)
            _sistem_info = value
        End Set
    End Property

    ' Inventarul unitatilor.
    Public Property info_disk() As String
        Get
            Return _info_disk
        End Get
        Set(ByVal value As String)
            _info_disk = value
        End Set
    End Property

    ' Raportul de retea.
    Public Property network_info() As String
        Get
            Return _network_info
        End Get
        Set(ByVal value As String)
            _network_info = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value as given, with no check, so Nothing or an empty string replaces the report.
    ''' </summary>
    Public Sub je_sistem_info(ByVal valoare As String)
        _sistem_info = valoare
    End Sub

    ''' <summary>
    ''' Parameterless overload returning whatever either writer stored last.
    ''' </summary>
    Public Function je_sistem_info() As String
        Return _sistem_info
    End Function

    ''' <summary>
    ''' Same shared-field pattern as the system report, for the drive inventory.
    ''' </summary>
    Public Sub je_info_disk(ByVal valoare As String)
        _info_disk = valoare
    End Sub

    Public Function je_info_disk() As String
        Return _info_disk
    End Function

    Public Sub je_network_info(ByVal valoare As String)
        _network_info = valoare
    End Sub

    ''' <summary>
    ''' Returns Nothing if no network report was ever set.
    ''' </summary>
    Public Function je_network_info() As String
        Return _network_info
    End Function
End Class
