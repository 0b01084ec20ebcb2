' Builds a text report of the machine's drives. LoadDrives walks DriveInfo.GetDrives and turns
' each ready drive into a DriveEntry of preformatted strings. It also adds the drive's raw byte
' counts into a DriveTotals bucket chosen by drive type. ToString prints one block per entry, then
' one summary block for each drive type whose total is nonzero. Drives and Totals are public
' fields, so anyone reading them sees only the latest scan.
Imports System.IO
Imports System.Text

''' <summary>
''' Collects ready drives and per-type byte totals. LoadDrives clears Drives and Totals first, so
''' each call holds one fresh scan.
''' </summary>
Friend NotInheritable Class DriveInventory
    Public Drives As List(Of DriveEntry) = New List(Of DriveEntry)()
    ''' <summary>
    ''' Each LoadDrives replaces this with a new instance, so a reference taken earlier keeps the
    ''' old sums.
    ''' </summary>
    Public Totals As DriveTotals = New DriveTotals()

    Public Sub LoadDrives()
        Dim allDrives As DriveInfo() = DriveInfo.GetDrives()
        Dim entry As DriveEntry
        Drives.Clear()
        Totals = New DriveTotals()

        For Each drive As DriveInfo In allDrives
            entry = New DriveEntry()
            ' DriveInfo properties such as TotalSize and VolumeLabel throw on a drive that is not
            ' ready, so this guard skips them all. Such an entry keeps an empty Name.
            If drive.IsReady Then
                entry.Name = drive.Name
                entry.DriveTypeName = drive.DriveType.ToString()
                ' Sizes are stored on the entry as formatted text, so the sums below use the raw
                ' DriveInfo values and never the entry.
                entry.TotalSize = WindowsApplication1.directoare.FormatSize(drive.TotalSize)
                If drive.VolumeLabel <> String.Empty Then
                    entry.VolumeLabel = drive.VolumeLabel
                Else
                    entry.VolumeLabel = String.Empty
                End If
                entry.DriveFormat = drive.DriveFormat
                entry.FreeSpace = WindowsApplication1.directoare.FormatSize(drive.TotalFreeSpace)
                ' Long integer division by a zero TotalSize would throw, so that case gets a fixed
                ' text instead.
                If drive.TotalSize <> 0 Then
                    ' The division truncates. With 123 bytes free of 400, 12300 \ 400 gives 30,
                    ' not 30.75, before the suffix is added.
                    entry.PercentFree = (drive.TotalFreeSpace * 100 \ drive.TotalSize).ToString() & StringTable.LookupString(382295142)
                Else
                    entry.PercentFree = StringTable.LookupString(382288443)
                End If
                ' Used space is derived rather than read; for example, 400 minus 123 gives 277
                ' bytes.
                entry.UsedSpace = WindowsApplication1.directoare.FormatSize(drive.TotalSize - drive.TotalFreeSpace)

                ' Long byte counts widen into Decimal sums, one pair per drive type. IconIndex
                ' picks an image slot: CDRom 0, Removable 1, Fixed 2, Network 3.
                Select Case drive.DriveType
                    Case DriveType.Fixed
                        Totals.FixedTotal += drive.TotalSize
                        Totals.FixedFree += drive.TotalFreeSpace
                        entry.IconIndex = 2
                    Case DriveType.Network
                        Totals.NetworkTotal += drive.TotalSize
                        Totals.NetworkFree += drive.TotalFreeSpace
                        entry.IconIndex = 3
                    Case DriveType.Removable
                        Totals.RemovableTotal += drive.TotalSize
                        Totals.RemovableFree += drive.TotalFreeSpace
                        entry.IconIndex = 1
                    Case DriveType.CDRom
                        Totals.CDRomTotal += drive.TotalSize
                        Totals.CDRomFree += drive.TotalFreeSpace
                        entry.IconIndex = 0
                    ' Ram, NoRootDirectory and Unknown drives land here and leave IconIndex at its
                    ' default of 0.
                    Case Else
                        Totals.OtherTotal += drive.TotalSize
                        Totals.OtherFree += drive.TotalFreeSpace
                End Select
            End If

            ' An empty Name marks a drive that was not ready, so only filled entries reach Drives.
            If entry.Name <> String.Empty Then
                Drives.Add(entry)
            End If
            If entry IsNot Nothing Then
                entry = Nothing
            End If
        Next
    End Sub

    Public Overrides Function ToString() As String
        ' Scans before printing, so every call reports a fresh scan.
        LoadDrives()
        Dim sb As StringBuilder
        Dim sep As String = "--------------------------------------------------------------------------------------------"
        sb = New StringBuilder()
        sb.AppendLine(sep)

        ' Each entry prints name and type, a blank line, then size, label, format, free and used
        ' space. PercentFree and IconIndex are not printed here.
        For Each entry As DriveEntry In Drives
            sb.AppendLine(StringTable.LookupString(382301562) & entry.Name)
            sb.AppendLine(StringTable.LookupString(382211111) & entry.DriveTypeName)
            sb.AppendLine()
            sb.AppendLine(StringTable.LookupString(382211114) & entry.TotalSize)
            sb.AppendLine(StringTable.LookupString(382211151) & entry.VolumeLabel)
            sb.AppendLine(StringTable.LookupString(382211164) & entry.DriveFormat)
            sb.AppendLine(StringTable.LookupString(382211188) & entry.FreeSpace)
            sb.AppendLine(StringTable.LookupString(382211458) & entry.UsedSpace)
            sb.AppendLine(sep)
            sb.AppendLine()
        Next

        ' A type block appears only when its total is nonzero, so absent drive kinds leave no
        ' empty section. All five blocks share the same two labels, one for the total and one for
        ' free space.
        If Totals.FixedTotal <> 0 Then
            sb.AppendLine(StringTable.LookupString(382211482))
            sb.AppendLine(StringTable.LookupString(382211515) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.FixedTotal)))
            sb.AppendLine(StringTable.LookupString(382211557) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.FixedFree)))
            sb.AppendLine(sep)
        End If
        If Totals.NetworkTotal <> 0 Then
            sb.AppendLine(StringTable.LookupString(382211343))
            sb.AppendLine(StringTable.LookupString(382211515) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.NetworkTotal)))
            sb.AppendLine(StringTable.LookupString(382211557) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.NetworkFree)))
            sb.AppendLine(sep)
        End If
        If Totals.RemovableTotal <> 0 Then
            sb.AppendLine(StringTable.LookupString(382211390))
            sb.AppendLine(StringTable.LookupString(382211515) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.RemovableTotal)))
            sb.AppendLine(StringTable.LookupString(382211557) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.RemovableFree)))
            sb.AppendLine(sep)
        End If
        If Totals.CDRomTotal <> 0 Then
            sb.AppendLine(StringTable.LookupString(382211408))
            sb.AppendLine(StringTable.LookupString(382211515) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.CDRomTotal)))
            sb.AppendLine(StringTable.LookupString(382211557) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.CDRomFree)))
            sb.AppendLine(sep)
        End If
        If Totals.OtherTotal <> 0 Then
            sb.AppendLine(StringTable.LookupString(382211436))
            sb.AppendLine(StringTable.LookupString(382211515) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.OtherTotal)))
            sb.AppendLine(StringTable.LookupString(382211557) & WindowsApplication1.directoare.FormatSize(CDbl(Totals.OtherFree)))
            sb.AppendLine(sep)
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Holds one ready drive, with sizes as display text. Every property starts as String.Empty,
    ''' which LoadDrives relies on to spot unfilled entries.
    ''' </summary>
    Public NotInheritable Class DriveEntry
        Public Property Name As String = String.Empty
        Public Property VolumeLabel As String = String.Empty
        Public Property DriveTypeName As String = String.Empty
        Public Property DriveFormat As String = String.Empty
        Public Property TotalSize As String = String.Empty
        Public Property FreeSpace As String = String.Empty
        Public Property UsedSpace As String = String.Empty
        Public Property PercentFree As String = String.Empty
        Public Property IconIndex As Integer
    End Class

    ''' <summary>
    ''' Holds raw byte sums per drive type, with total and free kept apart. All start at zero and
    ''' are only added to during one LoadDrives.
    ''' </summary>
    Public NotInheritable Class DriveTotals
        Public Property FixedTotal As Decimal = 0D
        Public Property FixedFree As Decimal = 0D
        Public Property NetworkTotal As Decimal = 0D
        Public Property NetworkFree As Decimal = 0D
        Public Property RemovableTotal As Decimal = 0D
        Public Property RemovableFree As Decimal = 0D
        Public Property CDRomTotal As Decimal = 0D
        Public Property CDRomFree As Decimal = 0D
        Public Property OtherTotal As Decimal = 0D
        Public Property OtherFree As Decimal = 0D
    End Class
End Class
