Imports System.Net.NetworkInformation

''' <summary>
''' Reads this machine's network parameters. The DNS servers come from the network interfaces,
''' each one once, as dotted text.
''' </summary>
Public Class GetNetworkParameters

    Public Function GetDnsServers() As ArrayList
        Dim lsServers As New ArrayList

        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            For Each ip As System.Net.IPAddress In nic.GetIPProperties().DnsAddresses
                If Not lsServers.Contains(ip.ToString) Then lsServers.Add(ip.ToString)
            Next
        Next

        Return lsServers
    End Function

End Class
