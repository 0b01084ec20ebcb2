''' <summary>
''' Holds the interface language for the whole process in a shared field, which the shared
''' constructor sets to Ro before any first use.
''' </summary>
<Serializable()> _
Friend NotInheritable Class limba
    Public Enum limbi_disponibile
        Ro = 0
        En = 1
    End Enum

    Private Shared _curent As limbi_disponibile

    Shared Sub New()
        SetCurrentLanguage(limbi_disponibile.Ro)
    End Sub

    Public Shared Function GetCurrentLanguage() As limbi_disponibile
        Return _curent
    End Function

    Public Shared Sub SetCurrentLanguage(ByVal value As limbi_disponibile)
        _curent = value
    End Sub

End Class
