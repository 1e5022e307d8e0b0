' Stand-in for WMI's ManagementObjectSearcher (System.Management), a Windows host service that Mono does not
' implement. It answers the one query the program makes, Win32_NetworkAdapterConfiguration, from .NET's
' NetworkInterface list: one ManagementObject per adapter, with IPEnabled and MACAddress.
Public Class ManagementObjectSearcher
    Private ReadOnly query As String

    Public Sub New(ByVal queryString As String)
        query = queryString
    End Sub

    Public Function [Get]() As List(Of ManagementObject)
        Dim items As New List(Of ManagementObject)
        If query.IndexOf("Win32_NetworkAdapterConfiguration", StringComparison.OrdinalIgnoreCase) < 0 Then
            Throw New NotSupportedException("Only Win32_NetworkAdapterConfiguration is served: " & query)
        End If
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            Dim mac As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
            Dim item As New ManagementObject
            item.Properties("IPEnabled") = nic.OperationalStatus = OperationalStatus.Up AndAlso
                nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                nic.GetIPProperties().UnicastAddresses.Count > 0
            item.Properties("MACAddress") = If(mac.Length = 0, Nothing, BitConverter.ToString(mac).Replace("-", ":"))
            items.Add(item)
        Next
        Return items
    End Function
End Class

' One WMI object: its properties by name, as the program reads them with obj("Name").
Public Class ManagementObject
    Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Dim value As Object = Nothing
            Properties.TryGetValue(propertyName, value)
            Return value
        End Get
    End Property
End Class
