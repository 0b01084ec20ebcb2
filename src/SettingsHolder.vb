''' <summary>
''' Sealed holder of three private string fields.
''' </summary>
Friend NotInheritable Class SettingsHolder
    Private _firstValue As String
    Private _secondValue As String
    Private _thirdValue As String

    ' Raportul sistemului (info_sistem_form il scrie si il citeste prin pereche, Backup prin proprietate).
    Public Property locatie() As String
        Get
            Return _firstValue
        End Get
        Set(ByVal value As String)
            _firstValue = value
        End Set
    End Property

    ' Inventarul unitatilor.
    Public Property nume_calcul() As String
        Get
            Return _secondValue
        End Get
        Set(ByVal value As String)
            _secondValue = value
        End Set
    End Property

    ' Raportul de retea.
    Public Property nume_utilizator() As String
        Get
            Return _thirdValue
        End Get
        Set(ByVal value As String)
            _thirdValue = value
        End Set
    End Property

    Public Sub je_sistem_info(ByVal valoare As String)
        _firstValue = valoare
    End Sub

    Public Function je_sistem_info() As String
        Return _firstValue
    End Function

    Public Sub je_info_disk(ByVal valoare As String)
        _secondValue = valoare
    End Sub

    Public Function je_info_disk() As String
        Return _secondValue
    End Function

    Public Sub je_network_info(ByVal valoare As String)
        _thirdValue = valoare
    End Sub

    Public Function je_network_info() As String
        Return _thirdValue
    End Function
End Class
