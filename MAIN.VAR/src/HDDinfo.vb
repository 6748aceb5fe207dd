Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' What the licence and registration forms read of this machine: disk serial numbers, MAC
''' addresses, domain name and IP addresses, each as a list whose first item is the one used.
''' Read without WMI: disks from /sys/block (serial or device/serial), the rest from the network API.
''' </summary>
Public Class HDDinfo

    Public Shared ReadOnly Property getHDDnumber() As ArrayList
        Get
            Dim a As New ArrayList
            If Directory.Exists("/sys/block") Then
                For Each d As String In Directory.GetDirectories("/sys/block").OrderBy(Function(x) x)
                    For Each f As String In {Path.Combine(d, "serial"), Path.Combine(d, "device/serial")}
                        If File.Exists(f) AndAlso File.ReadAllText(f).Trim <> "" Then a.Add(File.ReadAllText(f).Trim)
                    Next
                Next
            End If
            Return a
        End Get
    End Property

    Public Shared ReadOnly Property MAC() As ArrayList
        Get
            Dim a As New ArrayList
            For Each n As NetworkInterface In UpInterfaces()
                If n.GetPhysicalAddress.ToString <> "" Then a.Add(n.GetPhysicalAddress.ToString)
            Next
            Return a
        End Get
    End Property

    Public Shared ReadOnly Property DomainName() As ArrayList
        Get
            Return New ArrayList From {IPGlobalProperties.GetIPGlobalProperties.DomainName}
        End Get
    End Property

    Public Shared ReadOnly Property NET() As ArrayList
        Get
            Dim a As New ArrayList
            For Each n As NetworkInterface In UpInterfaces()
                For Each ip As UnicastIPAddressInformation In n.GetIPProperties.UnicastAddresses
                    a.Add(ip.Address.ToString)
                Next
            Next
            Return a
        End Get
    End Property

    Private Shared Function UpInterfaces() As IEnumerable(Of NetworkInterface)
        Return NetworkInterface.GetAllNetworkInterfaces.Where(Function(n) n.OperationalStatus = OperationalStatus.Up AndAlso n.NetworkInterfaceType <> NetworkInterfaceType.Loopback)
    End Function

End Class
