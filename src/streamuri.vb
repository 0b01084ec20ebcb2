' Copies one file stream into another in fixed-size chunks and reports cumulative progress after
' each chunk through a shared event. When the destination's type name matches a string-table
' entry, it then compares lengths and, if asked, CRC32 checksums. Results stay in private flags
' that are read through AreFilesSameSize and IsFileCorrupt. SetTotalSize must be called before
' copying, because that total is the denominator for percentages. Parametrii_stream holds defaults
' for access, sharing and buffer size, and ProgressBar_EventArgs carries bytes, percent and the
' current file name.
Imports WindowsApplication1.directoare
Imports System.IO
<Serializable()> Public NotInheritable Class streamuri : Implements IDisposable

#Region "Campuri"

    Private lungime As Integer
    Private buffer_memorie() As Byte

    ''' <summary>
    ''' ReDim treats this as the upper bound, so the buffer holds 16,384 bytes.
    ''' </summary>
    Public dimensiune_buffer As Integer = 16383
    ''' <summary>
    ''' One instance is reused across copies, and nothing here resets bytes_transferati, so
    ''' percentages build up over everything this object has copied.
    ''' </summary>
    Public param_progressbar As New ProgressBar_EventArgs
#End Region

#Region "Proprietati"

    ''' <summary>
    ''' _dimensiunea_totala is the progress denominator; the two Boolean flags hold the outcome of
    ''' the most recent CopyStream.
    ''' </summary>
    Private _dimensiunea_totala As Double, _fisierele_au_dimensiunea_egala, _fisier_corupt As Boolean
    Sub New()
        _dimensiunea_totala = 0

        _fisierele_au_dimensiunea_egala = False
        _fisier_corupt = False

    End Sub

#End Region

    Public Shared Event erori As StreamErrorNotifier
    Public Shared Event atentionari As StreamWarningNotifier

    Public Shared Event info As StreamInfoNotifier

#Region "Functii procesare fisiere"
    Function GetTotalSize() As Double
        Return _dimensiunea_totala
    End Function
    Sub SetTotalSize(ByVal value As Double)
        _dimensiunea_totala = value
    End Sub
    Function AreFilesSameSize() As Boolean
        Return _fisierele_au_dimensiunea_egala
    End Function
    Sub SetFilesSameSize(ByVal value As Boolean)
        _fisierele_au_dimensiunea_egala = value
    End Sub

    Function IsFileCorrupt() As Boolean
        Return _fisier_corupt
    End Function
    Sub SetFileCorrupt(ByVal value As Boolean)
        _fisier_corupt = value
    End Sub
    Public Shared Event procent_progressbar As StreamProgressNotifier

    Public Shared Sub AddProgressListener(ByVal value As StreamProgressNotifier)
        AddHandler procent_progressbar, value
    End Sub
    Public Shared Sub RemoveProgressListener(ByVal value As StreamProgressNotifier)
        RemoveHandler procent_progressbar, value
    End Sub

    ''' <summary>
    ''' Its SourceCrc and DestinationCrc members keep the two checksums from the latest comparison.
    ''' </summary>
    Dim calculator_crc32 As New CRC32

    ''' <summary>
    ''' Always closes stream_plecare but leaves stream_destinatie open for the caller. Exceptions
    ''' are reported through erori rather than thrown, and the Finally checks still run after a
    ''' partial copy.
    ''' </summary>
    Public Sub CopyStream(ByVal stream_plecare As FileStream, ByVal stream_destinatie As Stream, ByVal compara_crc32 As Boolean)

        param_progressbar.fisier_in_curs = stream_plecare.Name
        Try
            ReDim buffer_memorie(dimensiune_buffer)

            ' Seeded at 1 so the loop body runs. The loop ends after Read returns 0, which still
            ' does a zero-length Write and raises one last progress event. Example: a 40,000-byte
            ' file reads 16,384, then 16,384, then 7,232, then 0.
            lungime = 1
            While lungime > 0
                lungime = stream_plecare.Read(buffer_memorie, 0, buffer_memorie.Length)
                stream_destinatie.Write(buffer_memorie, 0, lungime)
                param_progressbar.bytes_transferati += lungime
                ' With a total of 80,000 and 40,000 bytes copied so far, 50 is reported.
                param_progressbar.procent = param_progressbar.ComputePercent(param_progressbar.bytes_transferati, _dimensiunea_totala)
                RaiseEvent procent_progressbar(Me, param_progressbar)

            End While

        Catch ex As System.IO.IOException
            RaiseEvent erori(exceptii.mesaje.FormatDetailedMessage(stream_plecare.Name, ex.Message, ex.Source))

        Catch ex As System.Exception
            ' Only the Ro and En language values produce a message; for any other value nothing is
            ' raised.
            If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382212116) & ex.Message & StringTable.LookupString(382290914) & ex.Source)
            ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382212184) & ex.Message & StringTable.LookupString(382290914) & ex.Source)
            End If
        Finally

            ' Verification runs only when the destination's full type name matches the table
            ' entry, compared case-insensitively; otherwise both flags keep their earlier values.
            If stream_destinatie.GetType.ToString.ToUpper = StringTable.LookupString(382212512).ToUpper Then
                If compara_crc32 = True Then
                    ' Both streams are rewound so the checksums cover their whole contents, which
                    ' requires both streams to be seekable.
                    stream_plecare.Position = 0
                    stream_destinatie.Position = 0

                    calculator_crc32.SourceCrc = calculator_crc32.ComputeChecksum(stream_plecare)
                    calculator_crc32.DestinationCrc = calculator_crc32.ComputeChecksum(stream_destinatie)
                    If calculator_crc32.SourceCrc() = calculator_crc32.DestinationCrc() Then
                        SetFileCorrupt(False)
                    Else
                        SetFileCorrupt(True)
                    End If
                End If
                ' The length check runs even without CRC, so a truncated copy shows up as
                ' AreFilesSameSize returning False.
                If stream_plecare.Length = stream_destinatie.Length Then
                    SetFilesSameSize(True)
                Else
                    SetFilesSameSize(False)
                End If
            End If

            stream_plecare.Close()
            stream_plecare = Nothing
            buffer_memorie = Nothing
            lungime = 0
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Only records that disposal happened; the buffer and streams are not touched here.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    Private disposedValue As Boolean


    <Serializable()> Public NotInheritable Class Parametrii_stream
        Private _AccesFisier As IO.FileAccess
        Private _PartajareFisier As IO.FileShare
        Private _DimensiuneBuffer As Integer

        ''' <summary>
        ''' These defaults open files read-only and let other processes read them too; this buffer
        ''' size of 2047 is separate from streamuri.dimensiune_buffer.
        ''' </summary>
        Sub New()
            SetFileAccess(IO.FileAccess.Read)    ' Va citi fisierele cu acces read
            SetFileShare(IO.FileShare.Read)      ' Permite partajarea fisierului in citire cu alte procese
            SetBufferSize(2047)                  ' Valoarea bufferului
        End Sub

        Public Function GetFileAccess() As IO.FileAccess
            Return _AccesFisier
        End Function
        Public Sub SetFileAccess(ByVal value As IO.FileAccess)
            _AccesFisier = value
        End Sub
        Public Function GetFileShare() As IO.FileShare
            Return _PartajareFisier
        End Function
        Public Sub SetFileShare(ByVal value As IO.FileShare)
            _PartajareFisier = value
        End Sub
        Public Function GetBufferSize() As Integer
            Return _DimensiuneBuffer
        End Function
        Public Sub SetBufferSize(ByVal value As Integer)
            _DimensiuneBuffer = value
        End Sub
    End Class


    <Serializable()> Public NotInheritable Class ProgressBar_EventArgs : Inherits EventArgs
        Public procent As Integer = 0
        Public bytes_transferati As Double = 0
        Public fisier_in_curs As String = String.Empty

        ''' <summary>
        ''' Example: 12,000 of 48,000 bytes gives 25; Convert.ToInt32 rounds to the nearest integer,
        ''' with ties going to the even value.
        ''' </summary>
        Function ComputePercent(ByVal bytes_transferati As Double, ByVal bytes_de_transferat As Double) As Integer

            Return Convert.ToInt32((((bytes_transferati) / (bytes_de_transferat) * 100)))
        End Function

    End Class

    Public Delegate Sub StreamErrorNotifier(ByVal mesaj As String)
    Public Delegate Sub StreamWarningNotifier(ByVal mesaj As String)
    Public Delegate Sub StreamInfoNotifier(ByVal mesaj As String)
    Public Delegate Sub StreamProgressNotifier(ByVal sender As Object, ByVal e As ProgressBar_EventArgs)
End Class
