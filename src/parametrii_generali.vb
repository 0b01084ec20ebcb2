''' <summary>
''' Holds the source and destination directories and files for an operation, each read by a
''' parameterless Function and set by a same-named Sub overload, alongside Protected state that
''' derived classes share.
''' </summary>
<Serializable()> Public Class parametrii_generali
    Protected _sursa As System.IO.DirectoryInfo
    Protected _destinatie As System.IO.DirectoryInfo
    Protected _fisier_sursa As System.IO.FileInfo
    Protected _fisier_destinatie As System.IO.FileInfo
    Protected atribut_fisier As System.IO.FileAttributes
    Public Const linie = "--------------------------------------------------------------------------------------------------------------------------------------------------------------"
    Protected copiere_stream As New streamuri
    ''' <summary>
    ''' Starts False for each new instance; no member shown here changes it.
    ''' </summary>
    Protected stop_operatie As Boolean = False

    ''' <summary>
    ''' Getters return whatever was last set, including Nothing, because neither getters nor setters
    ''' validate.
    ''' </summary>
    Function SourceDirectory() As System.IO.DirectoryInfo
        Return _sursa
    End Function
    Sub SourceDirectory(ByVal e As System.IO.DirectoryInfo)
        _sursa = e
    End Sub
    Function DestinationDirectory() As System.IO.DirectoryInfo
        Return _destinatie
    End Function
    Sub DestinationDirectory(ByVal e As System.IO.DirectoryInfo)
        _destinatie = e
    End Sub
    Function SourceFile() As System.IO.FileInfo
        Return _fisier_sursa
    End Function
    Sub SourceFile(ByVal e As System.IO.FileInfo)
        _fisier_sursa = e
    End Sub
    Function DestinationFile() As System.IO.FileInfo
        Return _fisier_destinatie
    End Function
    Sub DestinationFile(ByVal e As System.IO.FileInfo)
        _fisier_destinatie = e
    End Sub
End Class
