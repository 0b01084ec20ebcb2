' Computes pkzip-compatible 32-bit CRCs over a stream using a 256-entry lookup table that only the
' constructor fills, so ComputeChecksum relies on construction having run first. SourceCrc and
' DestinationCrc are just stored values, zeroed by the constructor and not read by the checksum
' code. A second class splits the time between two dates into hours, minutes and seconds and
' formats the local clock using a format and culture looked up from StringTable.
Option Strict On
Imports System
Imports System.IO



'    This code provides a method for computing 32 bit CRCs consistent with the checksums used by pkzip.
<Serializable()> _
Public NotInheritable Class CRC32
    Private Const BUFFER_SIZE As Integer = 1024
    Public Property SourceCrc() As Int32
        Get
            Return _crc32_sursa
        End Get
        Set(ByVal value As Int32)
            _crc32_sursa = value
        End Set
    End Property
    Private _crc32_sursa As Int32
    Public Property DestinationCrc() As Int32
        Get
            Return _crc32_destinatie
        End Get
        Set(ByVal value As Int32)
            _crc32_destinatie = value
        End Set
    End Property
    Private _crc32_destinatie As Int32
    Private crc32Table() As Int32

#Region "CRC32"
    Sub New()
        Dim dwCrc As Int32
        Dim i, j, nData As Int32
        dwCrc = 0
        Me.SourceCrc = 0
        Me.DestinationCrc = 0
        ' The array bound 256 gives 257 slots; only 0 to 255 are filled, and the lookup index is
        ' always one byte.
        crc32Table = New Int32(256) {}
        ' Initializes the CRC table.
        ' This is the official polynomial used by CRC32 in PKZip. 
        ' Often the polynomial is shown reversed (04C11DB7).
        nData = &HEDB88320

        For i = 0 To 255
            dwCrc = i
            For j = 8 To 1 Step -1
                If (dwCrc And 1) <> 0 Then

                    ' Clearing the low bit, dividing by 2 and masking the sign bit acts as an
                    ' unsigned one-bit right shift on a signed Int32, e.g. &H80000000 becomes
                    ' &H40000000 rather than &HC0000000.
                    dwCrc = CInt(((dwCrc And &HFFFFFFFE) \ 2) And &H7FFFFFFF)
                    dwCrc = dwCrc Xor nData

                Else
                    dwCrc = CInt(((dwCrc And &HFFFFFFFE) \ 2) And &H7FFFFFFF)
                End If

            Next
            crc32Table(i) = dwCrc

        Next
    End Sub



    Public Function ComputeChecksum(ByVal stream As System.IO.Stream) As Int32

        Dim iChecksum As Int32
        Dim dCrc32Result As Int32
        Dim buffer() As Byte
        Dim nSize As Int32
        Dim i, nLoop As Int32
        ' The register starts at all ones, and the final Not inverts it, so an empty stream yields
        ' Not(-1) = 0.
        iChecksum = &HFFFFFFFF
        buffer = New Byte(BUFFER_SIZE) {}

        ' continues to read until all the bytes are read
        Dim bytesRead As Int32 = BUFFER_SIZE
        ' Reading stops when Read returns 0; only the first nSize bytes of each read are hashed.
        nSize = stream.Read(buffer, 0, bytesRead)
        Dim loopcount As Int32 = 0
        Do While nSize > 0

            ' Calculates the CRC checksum using the contents of the buffer.
            For nLoop = 0 To nSize - 1

                i = ((iChecksum And &HFF) Xor (buffer(nLoop)))
                ' Same zero-fill trick, shifting right by 8 bits so the next table entry folds
                ' into the low 24 bits.
                iChecksum = (iChecksum And &HFFFFFF00) \ &H100 And &HFFFFFF
                iChecksum = iChecksum Xor crc32Table(i)
            Next

            nSize = stream.Read(buffer, 0, bytesRead)
        Loop


        dCrc32Result = Not (iChecksum)
        Return dCrc32Result
    End Function
#End Region

End Class

<Serializable()> _
Friend NotInheritable Class DataTimp

    <Serializable()> _
    Public NotInheritable Class info_interval
        Public Hours As Long
        Public minute As Long
        Public secunde As Long
    End Class
    Public Function GetInterval(ByVal d_start As DateTime, ByVal d_fin As DateTime) As info_interval
        Dim interval_info = New info_interval
        ' Hours and minutes both derive from total minutes, e.g. 125 minutes gives 2 and 5;
        ' seconds come from total seconds mod 60, and a reversed range gives negative parts.
        interval_info.Hours = DateDiff(DateInterval.Minute, d_start, d_fin) \ 60
        interval_info.minute = DateDiff(DateInterval.Minute, d_start, d_fin) Mod 60
        interval_info.secunde = DateDiff(DateInterval.Second, d_start, d_fin) Mod 60
        Return interval_info
    End Function
    ''' <summary>
    ''' Joins the long date, the short date and the time, formatted with the same looked-up format
    ''' and culture that LongTime uses.
    ''' </summary>
    Public Function GetTimeSummary() As String
        Return _
       String.Concat(New String() {My.Computer.Clock.LocalTime.ToLongDateString(), "   ", My.Computer.Clock.LocalTime.ToShortDateString(), "; ", My.Computer.Clock.LocalTime.ToString(StringTable.LookupString(382329135), System.Globalization.CultureInfo.GetCultureInfo(StringTable.LookupString(382282227)))})
    End Function

    Public Function ShortTime() As String
        Return (My.Computer.Clock.LocalTime.ToString(StringTable.LookupString(382282200), System.Globalization.CultureInfo.GetCultureInfo(StringTable.LookupString(382282227))))
    End Function
    Public Function LongTime() As String
        Return (My.Computer.Clock.LocalTime.ToString(StringTable.LookupString(382329135), System.Globalization.CultureInfo.GetCultureInfo(StringTable.LookupString(382282227))))
    End Function

End Class
