Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' Stand-in for WMI (System.Management), whose queries throw NotImplementedException under Mono;
''' the real reference is not used. Only the members the program calls (HardwareInfo, and
''' copiere's IsVssAvailable): ManagementClass(path).GetInstances(), ManagementObject(path).Get(),
''' obiect(property), ManagementException. It answers from this machine where Linux has the value:
''' Win32_Processor.ProcessorId from /proc/cpuinfo (CPUID 1: EDX flags then EAX signature, as
''' Windows gives it), Win32_BaseBoard and Win32_ComputerSystemProduct from /sys/class/dmi/id
''' (UUID from /etc/machine-id when product_uuid cannot be read), Win32_NetworkAdapterConfiguration
''' from the network interfaces. Win32_Service has no instances: the VSS service is absent, so
''' Get() on its path throws "Not found", as WMI does for a missing instance. A value Linux does
''' not give is Nothing (a WMI null); an unknown property or path throws "Not found".
''' </summary>
Namespace Global.System.Management

    Public Class ManagementException
        Inherits SystemException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementClass
        Private _clasa As String
        Public Sub New(ByVal path As String)
            _clasa = path
        End Sub
        ''' <summary>
        ''' Any class name this stub does not list gives an empty collection, whereas WMI reports an
        ''' invalid class with a ManagementException.
        ''' </summary>
        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection(WmiMasinaLocala.Instante(_clasa))
        End Function
    End Class

    ''' <summary>
    ''' The only member here is the enumerator, whereas the library's collection also has Count,
    ''' CopyTo and Dispose.
    ''' </summary>
    Public Class ManagementObjectCollection
        Implements IEnumerable
        Private _obiecte As New List(Of ManagementObject)
        Friend Sub New(ByVal instante As List(Of Dictionary(Of String, Object)))
            For Each proprietati As Dictionary(Of String, Object) In instante
                _obiecte.Add(New ManagementObject(proprietati))
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _obiecte.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private _cale As String
        Private _proprietati As Dictionary(Of String, Object)

        Public Sub New(ByVal path As String)
            _cale = path
        End Sub

        Friend Sub New(ByVal proprietati As Dictionary(Of String, Object))
            _proprietati = proprietati
        End Sub

        ''' <summary>Binds to the instance the path names ("Class.Key='value'").</summary>
        Public Sub [Get]()
            ' Only a single-key path of the form Class.Key='value' is understood, with any server
            ' or namespace prefix cut off at the last colon. A compound key or a singleton path
            ' such as Class=@ throws Not found here, though WMI resolves both.
            Dim cale As String = If(_cale, String.Empty)
            If cale.Contains(":") Then cale = cale.Substring(cale.LastIndexOf(":"c) + 1)
            Dim punct As Integer = cale.IndexOf("."c)
            Dim egal As Integer = cale.IndexOf("="c)
            If punct > 0 And egal > punct Then
                Dim cheie As String = cale.Substring(punct + 1, egal - punct - 1).Trim()
                Dim valoare As String = cale.Substring(egal + 1).Trim().Trim("'"c, """"c)
                For Each proprietati As Dictionary(Of String, Object) In WmiMasinaLocala.Instante(cale.Substring(0, punct))
                    If proprietati.ContainsKey(cheie) AndAlso String.Equals(Convert.ToString(proprietati(cheie)), valoare, StringComparison.OrdinalIgnoreCase) Then
                        _proprietati = proprietati
                        Exit Sub
                    End If
                Next
            End If
            Throw New ManagementException("Not found")
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If _proprietati Is Nothing Then [Get]()
                If propertyName Is Nothing OrElse Not _proprietati.ContainsKey(propertyName) Then Throw New ManagementException("Not found")
                Return _proprietati(propertyName)
            End Get
        End Property
    End Class

    ''' <summary>The instances of each class this machine can answer for.</summary>
    Friend NotInheritable Class WmiMasinaLocala

        Friend Shared Function Instante(ByVal clasa As String) As List(Of Dictionary(Of String, Object))
            Dim rezultat As New List(Of Dictionary(Of String, Object))
            Select Case If(clasa, String.Empty).Trim().ToLowerInvariant()
                Case "win32_processor"
                    ' Always exactly one processor instance, CPU0, is returned whatever the socket
                    ' count, whereas WMI gives one Win32_Processor instance per socket.
                    rezultat.Add(Instanta("DeviceID", "CPU0", "ProcessorId", IdProcesor()))
                Case "win32_baseboard"
                    rezultat.Add(Instanta("SerialNumber", Dmi("board_serial"), "Manufacturer", Dmi("board_vendor"), "Product", Dmi("board_name")))
                Case "win32_computersystemproduct"
                    Dim uuid As String = Dmi("product_uuid")
                    If uuid Is Nothing Then uuid = UuidDinMachineId()
                    rezultat.Add(Instanta("UUID", uuid, "IdentifyingNumber", Dmi("product_serial"), "Name", Dmi("product_name"), "Vendor", Dmi("sys_vendor"), "Version", Dmi("product_version")))
                Case "win32_networkadapterconfiguration"
                    Dim index As Integer = 0
                    For Each placa As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If placa.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                        Dim mac As String = placa.GetPhysicalAddress().ToString()
                        Dim mac_wmi As Object = Nothing
                        If mac <> String.Empty Then mac_wmi = String.Join(":", Enumerable.Range(0, mac.Length \ 2).Select(Function(i) mac.Substring(i * 2, 2)).ToArray()).ToUpperInvariant()
                        rezultat.Add(Instanta("Index", index, "Description", placa.Description, "MACAddress", mac_wmi, "IPEnabled", placa.GetIPProperties().UnicastAddresses.Count > 0))
                        index += 1
                    Next
                Case "win32_service"
                    ' No services known here: the VSS service is absent.
            End Select
            Return rezultat
        End Function

        Private Shared Function Instanta(ByVal ParamArray perechi As Object()) As Dictionary(Of String, Object)
            Dim proprietati As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To perechi.Length - 2 Step 2
                proprietati(CStr(perechi(i))) = perechi(i + 1)
            Next
            Return proprietati
        End Function

        Private Shared Function CitesteFisier(ByVal cale As String) As String
            Try
                Dim text As String = File.ReadAllText(cale).Trim()
                If text <> String.Empty Then Return text
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Private Shared Function Dmi(ByVal nume As String) As String
            Return CitesteFisier("/sys/class/dmi/id/" & nume)
        End Function

        Private Shared Function UuidDinMachineId() As String
            Dim id As String = CitesteFisier("/etc/machine-id")
            If id Is Nothing OrElse id.Length <> 32 Then Return id
            Return (id.Substring(0, 8) & "-" & id.Substring(8, 4) & "-" & id.Substring(12, 4) & "-" & id.Substring(16, 4) & "-" & id.Substring(20)).ToUpperInvariant()
        End Function

        ' CPUID 1 EDX bits, in order, named as /proc/cpuinfo names them.
        Private Shared ReadOnly BitiEdx As String() = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"}

        ''' <summary>Windows' ProcessorId: CPUID 1 EDX then EAX, 16 hex digits, from the first processor.</summary>
        Private Shared Function IdProcesor() As String
            Dim text As String = CitesteFisier("/proc/cpuinfo")
            If text Is Nothing Then Return Nothing
            Dim campuri As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each linie As String In text.Split(ControlChars.Lf)
                If linie.Trim() = String.Empty Then Exit For
                Dim doua_puncte As Integer = linie.IndexOf(":"c)
                If doua_puncte > 0 Then campuri(linie.Substring(0, doua_puncte).Trim()) = linie.Substring(doua_puncte + 1).Trim()
            Next
            If Not (campuri.ContainsKey("cpu family") And campuri.ContainsKey("model") And campuri.ContainsKey("stepping") And campuri.ContainsKey("flags")) Then Return Nothing
            Dim familie As Integer = CInt(campuri("cpu family"))
            Dim model As Integer = CInt(campuri("model"))
            Dim familie_baza As Integer = Math.Min(familie, 15)
            Dim eax As Long = CInt(campuri("stepping")) And &HF
            eax = eax Or (CLng(familie_baza) << 8) Or (CLng(familie - familie_baza) << 20)
            If familie_baza = 6 Or familie_baza = 15 Then
                eax = eax Or (CLng(model And &HF) << 4) Or (CLng(model >> 4) << 16)
            Else
                eax = eax Or (CLng(model And &HF) << 4)
            End If
            Dim steaguri As New HashSet(Of String)(campuri("flags").Split(" "c))
            Dim edx As Long = 0
            For bit As Integer = 0 To BitiEdx.Length - 1
                If BitiEdx(bit) <> String.Empty AndAlso steaguri.Contains(BitiEdx(bit)) Then edx = edx Or (1L << bit)
            Next
            Return edx.ToString("X8") & eax.ToString("X8")
        End Function

    End Class

End Namespace
