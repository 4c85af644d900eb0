Imports System.Management
Imports System.Net.NetworkInformation

' Machine data for the licence: processors through WMI (Win32_Processor), the MAC address through the network adapters.
Public Class WMI

    ' Per processor of the computer ("." = this one), separated by ";":
    ' index 3 the MaxClockSpeed in MHz, index 4 the ProcessorId followed by ",".
    Public Function GetCPUData(ByVal index As Short, ByVal computer As String) As String
        Dim Result As String = ""
        Dim searcher As New ManagementObjectSearcher("\\" & computer & "\root\CIMV2", "SELECT * FROM Win32_Processor")
        For Each cpu As ManagementObject In searcher.Get()
            If Result <> "" Then Result = Result & ";"
            Select Case index
                Case 3 : Result = Result & CStr(cpu("MaxClockSpeed"))
                Case 4 : Result = Result & CStr(cpu("ProcessorId")) & ","
            End Select
        Next
        Return Result
    End Function

    ' MAC address of the first active network adapter ("" when there is none).
    Public Function MACAddress() As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = OperationalStatus.Up And nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Return nic.GetPhysicalAddress().ToString
            End If
        Next
        Return ""
    End Function

End Class
