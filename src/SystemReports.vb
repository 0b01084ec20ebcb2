' Produces text reports and hex keys. Two shared methods assemble network and system reports line
' by line in a StringBuilder. Labels come from StringTable, and byte counts pass through
' FormatSize. The system report combines My.Computer, a DomainJoinInfo query and values from a
' chain of registry subkeys. The two key methods pass their input through CryptoHelper.Encrypt and
' then TextHelpers.ComputeMd5Hash.
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Text
Imports Microsoft.Win32

Friend NotInheritable Class SystemReports

    ''' <summary>
    ''' <para>Informatii despre Adaptoarele de Retea.</para>
    ''' </summary>
    Public Shared Function BuildNetworkReport() As String
        ' Reports the host name once, then one block per interface, in the order
        ' GetAllNetworkInterfaces returns them. No interface is filtered out.
        Dim sb As StringBuilder
        Dim HostName As String
        Dim info_adaptoare_retea As NetworkInterface()
        Dim properties As IPInterfaceProperties
        Dim i_gateWay As GatewayIPAddressInformationCollection
        Dim i_dns As IPAddressCollection
        Dim objCollection As UnicastIPAddressInformationCollection
        properties = Nothing


        '---Citeste Hostname
        HostName = Dns.GetHostName()

        '---Citeste Structura de Adaptoare
        info_adaptoare_retea = NetworkInterface.GetAllNetworkInterfaces()
        sb = New StringBuilder
        Dim sep As String = "--------------------------------------------------------------------------------------------"
        i_gateWay = Nothing

        '---Aici se creaza log-ul de Retea
        sb.Append(StringTable.LookupString(382212362) & HostName & vbNewLine)
        sb.AppendLine(sep)

        ' Each block starts with two blank lines. Later items use Append without a newline and
        ' begin with AppendLine instead, so each item lands on its own line and the block ends
        ' without a trailing break.
        For Each nic As NetworkInterface In info_adaptoare_retea
            properties = nic.GetIPProperties
            i_gateWay = properties.GatewayAddresses
            i_dns = properties.DnsAddresses
            objCollection = properties.UnicastAddresses

            sb.AppendLine()
            sb.AppendLine()
            sb.Append(nic.NetworkInterfaceType.ToString & StringTable.LookupString(382212379) & nic.Name & vbNewLine)
            sb.AppendLine()
            ' Speed is in bits per second, so dividing by 8 gives bytes. A 100,000,000 bit/s link
            ' yields 12,500,000 bytes, which FormatSize renders before the per-second suffix.
            sb.Append(StringTable.LookupString(382212395) & nic.Description & StringTable.LookupString(382212420) & WindowsApplication1.directoare.FormatSize(nic.Speed / 8) & "/s")

            '-----------------[MAC Address]
            Dim info_mac As PhysicalAddress = nic.GetPhysicalAddress

            ' An interface with no hardware address gives an empty string and gets no MAC line.
            If info_mac.ToString <> String.Empty Then
                sb.AppendLine()
                sb.Append(StringTable.LookupString(382212438) & TextHelpers.FormatMacAddress(nic.GetPhysicalAddress.ToString))
            End If

            '------[IP-,Masca]
            For Each info_ip As UnicastIPAddressInformation In objCollection
                ' Every unicast address of the interface, IPv4 and IPv6 alike, gets its own line.
                Dim myip As IPAddress = info_ip.Address
                Dim info_mask As IPAddress = info_ip.IPv4Mask
                sb.AppendLine()
                sb.Append(StringTable.LookupString(382212450) & myip.ToString)
            Next

            '------[Adresa Gateway]
            For Each info_gateway As GatewayIPAddressInformation In i_gateWay
                ' A gateway whose text equals a fixed StringTable value is skipped; all others are
                ' listed.
                If info_gateway.Address.ToString <> StringTable.LookupString(382212479) Then
                    sb.AppendLine()
                    sb.Append(StringTable.LookupString(382212749) & info_gateway.Address.ToString)
                End If
            Next
            '------[Adrese DNS]
            If i_dns.Count > 0 And nic.Speed <> 0 Then
                ' DNS servers are listed only when the collection is nonempty and the interface
                ' reports a nonzero speed.
                For Each info_dns As IPAddress In i_dns
                    sb.AppendLine()
                    sb.Append(StringTable.LookupString(382212764) & info_dns.ToString)
                Next
            End If

        Next
        Return sb.ToString
    End Function


    ''' <summary>
    ''' <para>Citeste informatii despre sistem.</para>
    ''' </summary>
    Public Shared Function BuildSystemReport() As String
        ' Opens five nested subkeys under HKEY_LOCAL_MACHINE, each from the one before. OpenSubKey
        ' returns Nothing for a missing key, so every level must exist or the next call throws.
        ' All five stay open until the end, where they close in reverse order.
        Dim _Key As RegistryKey
        _Key = Registry.LocalMachine.OpenSubKey(StringTable.LookupString(382212771))
        Dim joinK As RegistryKey = _Key.OpenSubKey(StringTable.LookupString(382212784))
        Dim _ActiveKey As RegistryKey = joinK.OpenSubKey(StringTable.LookupString(382212802))
        Dim partKey As RegistryKey = _ActiveKey.OpenSubKey(StringTable.LookupString(382212817))
        Dim _System As RegistryKey = partKey.OpenSubKey(StringTable.LookupString(382298173))
        Dim _DomainName As String
        Dim sb As StringBuilder
        Dim sep As String = "--------------------------------------------------------------------------------------------"

        ' The domain line shows the joined domain name. If the machine is not in a domain or the
        ' query failed, it shows a fixed StringTable text.
        Dim domainInfo As New DomainJoinInfo(My.Computer.Name)
        If domainInfo.IsDomainJoined() Then
            _DomainName = domainInfo.GetDomainName()
        Else
            _DomainName = StringTable.LookupString(382212846)
        End If

        '---Create Log
        sb = New StringBuilder()

        With My.Computer
            sb.Append(StringTable.LookupString(382212646) & .Name & vbNewLine)
            sb.Append(StringTable.LookupString(382212665) & My.User.Name & vbNewLine)
            sb.Append(StringTable.LookupString(382212692) & _DomainName & vbNewLine)

            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine(StringTable.LookupString(382212705))
            sb.AppendLine(sep)
            sb.AppendLine(StringTable.LookupString(382212729) & .Info.OSFullName)
            sb.AppendLine(StringTable.LookupString(382213003) & .Info.OSPlatform)
            sb.AppendLine(StringTable.LookupString(382323884) & .Info.OSVersion)

            '---MemoryParse1
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine(StringTable.LookupString(382213028))
            sb.AppendLine(sep)
            sb.AppendLine(StringTable.LookupString(382213034) & WindowsApplication1.directoare.FormatSize(.Info.TotalPhysicalMemory))
            sb.AppendLine(StringTable.LookupString(382213066) & WindowsApplication1.directoare.FormatSize(.Info.AvailablePhysicalMemory))
            sb.AppendLine(StringTable.LookupString(382213097) & WindowsApplication1.directoare.FormatSize(.Info.TotalVirtualMemory))
            sb.AppendLine(StringTable.LookupString(382212873) & WindowsApplication1.directoare.FormatSize(.Info.AvailableVirtualMemory))

            '---MemoryParse2
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine(StringTable.LookupString(382212919))
            sb.AppendLine(sep)
            sb.AppendLine(StringTable.LookupString(382212932) & Environment.ProcessorCount)

            ' Four values from the innermost subkey are printed as is, and the fourth gets a
            ' suffix. GetValue returns Nothing for a missing name, so each named value must exist
            ' for ToString to succeed.
            sb.AppendLine(_System.GetValue(StringTable.LookupString(382212958)).ToString)
            sb.AppendLine(_System.GetValue(StringTable.LookupString(382212983)).ToString)
            sb.AppendLine(_System.GetValue(StringTable.LookupString(382211209)).ToString)
            sb.AppendLine(_System.GetValue(StringTable.LookupString(382211224)).ToString & StringTable.LookupString(382211245))

            sb.AppendLine()
            sb.AppendLine()
        End With
        _System.Close()
        partKey.Close()
        _ActiveKey.Close()
        joinK.Close()
        _Key.Close()

        Return sb.ToString
    End Function

    Public Shared Function BuildLicenseKey() As String
        Dim wmiValue As String
        Dim hardware As New HardwareInfo()
        Dim processorId As String
        Dim boardSerial As String
        Dim encrypted As String
        Dim crypto As New CryptoHelper()

        ' Reads three identifiers: a WMI property named by a StringTable value, the processor id
        ' and the trimmed board serial.
        wmiValue = hardware.GetWmiProperty(StringTable.LookupString(382299258)).ToString()
        processorId = hardware.GetProcessorId()
        boardSerial = hardware.GetBoardSerial().Trim()

        ' Only when all three are blank does it warn and close Form1. The method then carries on
        ' to build a key from whatever strings it has.
        If wmiValue.Trim() = String.Empty And processorId.Trim() = String.Empty And boardSerial.Trim() = String.Empty Then
            MessageBox.Show(StringTable.LookupString(382211255), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            My.Forms.Form1.Close()
        End If

        ' The input order is board serial, then WMI value, then processor id, so reordering
        ' changes every key. The result is a 32-character lowercase hex MD5 of the encrypted text.
        encrypted = crypto.Encrypt(boardSerial & wmiValue & processorId, StringTable.LookupString(382211075))
        Return TextHelpers.ComputeMd5Hash(encrypted)
    End Function

    Public Shared Function BuildKeyForName(ByVal name As String, ByVal key As String) As String
        Dim encrypted As String
        Dim crypto As New CryptoHelper()
        ' Uppercasing makes the key case-insensitive, so "abc" and "ABC" give the same result. The
        ' name keeps its case.
        encrypted = crypto.Encrypt(name, key.ToUpper() & StringTable.LookupString(382211092))
        Return TextHelpers.ComputeMd5Hash(encrypted)
    End Function

End Class
