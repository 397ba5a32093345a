Option Compare Text

' WhoisResolver.vb : contains the Whois functionality
'
Imports System
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Namespace Org.Mentalis.Utilities

    '	<summary>Provides functionality to retrieve the whois information for a given domain.</summary>
    Public Class WhoisResolver

#Region " Constructor "

        '	<summary>Hides the constructor for this class.</summary>
        Private Sub New()
        End Sub

#End Region

#Region " Public Methods "
        '	<summary>Recovers the whois information for the given domain.</summary>
        '	<param name="domain">The domain for which to retrieve the whois information.</param>
        '	<remarks>The provided domain may not contain 'http://' nor 'www.'. If
        '	this function is used to retrieve information about 'www.domain.com', for instance,
        '	then the correct parameter would be 'domain.com'</remarks>
        '	<exception cref="ArgumentNullException">Thrown if <b>domain</b> is a null reference.</exception>
        '	<exception cref="ArgumentException">Thrown if <b>domain</b> is not a valid domain.</exception>
        '	<exception cref="SocketException">Thrown if the whois information cannot be retrieved.</exception>
        Public Shared Function Whois(ByVal domain As String) As String
            If domain Is Nothing Then Throw New ArgumentNullException
            ' The extension is the text after the last dot. A domain with no dot, or ending in a
            ' dot, is rejected.
            Dim point As Integer = domain.LastIndexOf(".")
            If point < 0 OrElse point = domain.Length - 1 Then Throw New ArgumentException
            Dim buffer As Byte(), ret As String = "", sck As Socket = Nothing
            Try
                ' For "example.com", the query goes to "com.whois-servers.net" on port 43, the
                ' whois port.
                Dim ext As String = domain.Substring(point + 1)
                sck = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                sck.Connect(New IPEndPoint(Dns.Resolve(ext & ".whois-servers.net").AddressList(0), 43))
                ' A whois request is the bare domain ended by CR LF.
                sck.Send(Encoding.ASCII.GetBytes(domain & vbCrLf))
                buffer = New Byte(1023) {}
                Dim recv As Integer = sck.Receive(buffer)
                ' Reads 1 KB chunks until the server closes the connection and Receive returns 0.
                While recv > 0
                    ret &= Encoding.ASCII.GetString(buffer, 0, recv)
                    recv = sck.Receive(buffer)
                End While
                sck.Shutdown(SocketShutdown.Both)
            Catch
                ' Every failure, name resolution included, comes out as a new SocketException
                ' without the original detail.
                Throw New SocketException
            Finally
                If Not (sck Is Nothing) Then sck.Close()
            End Try
            Return ret
        End Function

#End Region

    End Class

End Namespace
