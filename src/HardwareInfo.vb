Imports System.Management

''' <summary>
''' Reads the identifiers of this computer through WMI: the processor ID, the base board's serial
''' number, a property of the computer system product (named by the caller) and the MAC address of
''' the first network adapter with IP enabled. A value WMI does not give (no instance, a null value,
''' an unknown property) is returned as an empty string, so the caller can test for blanks.
''' </summary>
Public NotInheritable Class HardwareInfo

    Public Function GetProcessorId() As String
        Return citeste_proprietate("Win32_Processor", "ProcessorId")
    End Function

    Public Function GetBoardSerial() As String
        Return citeste_proprietate("Win32_BaseBoard", "SerialNumber")
    End Function

    Public Function GetWmiProperty(ByVal proprietate As String) As String
        Return citeste_proprietate("Win32_ComputerSystemProduct", proprietate)
    End Function

    Public Function GetMacAddress() As String
        Try
            Dim clasa As New ManagementClass("Win32_NetworkAdapterConfiguration")
            For Each obiect As ManagementObject In clasa.GetInstances()
                If obiect("IPEnabled") IsNot Nothing AndAlso CBool(obiect("IPEnabled")) AndAlso obiect("MACAddress") IsNot Nothing Then
                    Return obiect("MACAddress").ToString()
                End If
            Next
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>The first non-null value of the property among the class's instances.</summary>
    Private Function citeste_proprietate(ByVal clasa_wmi As String, ByVal proprietate As String) As String
        Try
            Dim clasa As New ManagementClass(clasa_wmi)
            For Each obiect As ManagementObject In clasa.GetInstances()
                Dim valoare As Object = obiect(proprietate)
                If valoare IsNot Nothing Then Return valoare.ToString()
            Next
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

End Class
