''' <summary>
''' Sealed holder of three private string fields.
''' </summary>
Friend NotInheritable Class SettingsHolder
    Private _firstValue As String
    Private _secondValue As String
    Private _thirdValue As String
End Class
