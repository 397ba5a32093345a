Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Verify_Net_Test
Imports Verify_Net_Test.Org.Mentalis.Utilities

''' <summary>DNS, SMTP and whois through the program's own code, against the stand-in mail host.</summary>
<Collection("MailHost")>
Public Class NetworkTests

    Private Const Wait As Integer = 15000

    <Fact>
    Public Sub GetNetworkParametersGivesThisMachinesDnsServer()
        Dim first As String = File.ReadAllLines("/etc/resolv.conf").First(Function(l) l.StartsWith("nameserver")).Split(" "c, ControlChars.Tab).Last()

        Assert.Contains(first, New GetNetworkParameters().GetDnsServers().ToArray())
        Assert.Equal(first, GetDnsAddress())
    End Sub

    ''' <summary>Runs one query and gives back the Finished event's message and error flag.</summary>
    Private Function Ask(query As DnsQuery) As Tuple(Of String, Boolean)
        Dim result As Tuple(Of String, Boolean) = Nothing
        Dim done As New ManualResetEvent(False)
        AddHandler query.Finished, Sub(id As String, message As String, failed As Boolean)
                                       result = Tuple.Create(message, failed)
                                       done.Set()
                                   End Sub
        query.GetDnsQuery()
        Assert.True(done.WaitOne(Wait), "no Finished event")
        Return result
    End Function

    <Fact>
    Public Sub DnsQueryGetsTheMxRecord()
        Dim query As New DnsQuery With {.NameServer = MailHostFixture.DnsAddress, .Query = MailHostFixture.Domain,
                                        .Query_Type = DnsQuery.QueryType.MX, .TimeOut = 5}

        Assert.Equal(Tuple.Create("", False), Ask(query))
        Dim mx = Assert.IsType(Of DnsQuery.MXAnswer)(Assert.Single(query.Response.Answers))
        Assert.Equal(MailHostFixture.Domain, mx.Name)
        Assert.Equal("localhost", mx.MailExchange)
        Assert.Equal(10, mx.Preference)
    End Sub

    <Fact>
    Public Sub DnsQueryWithoutAServerSaysSo()
        Dim query As New DnsQuery With {.NameServer = " ", .Query = MailHostFixture.Domain, .Query_Type = DnsQuery.QueryType.MX}

        Assert.Equal(Tuple.Create("No dns server was specified", True), Ask(query))
    End Sub

    <Fact>
    Public Sub DnsQueryTimesOutWhenTheServerIsSilent()
        Using silent As New UdpClient(New IPEndPoint(IPAddress.Parse("127.0.0.254"), 53))
            Dim query As New DnsQuery With {.NameServer = "127.0.0.254", .Query = MailHostFixture.Domain,
                                            .Query_Type = DnsQuery.QueryType.MX, .TimeOut = 1}

            Dim result = Ask(query)
            Assert.True(result.Item2)
            Assert.Contains("timed out", result.Item1)
        End Using
    End Sub

    <Theory>
    <InlineData("alice@verify.lan", True, EmailVerify.ERROR_CODE.NO_ERROR)>
    <InlineData("carol@verify.lan", False, EmailVerify.ERROR_CODE.MAILBOX_UNAVAILABLE)>
    <InlineData("carol@nowhere.lan", False, EmailVerify.ERROR_CODE.INVALID_HOST_NAME)>
    <InlineData("carol@verify", False, EmailVerify.ERROR_CODE.INVALID_EMAIL_SYNTAX)>
    Public Sub EmailVerifyAsksTheMailServer(address As String, valid As Boolean, code As EmailVerify.ERROR_CODE)
        ' Set up as the check-one dialog does.
        Dim verify As New EmailVerify With {.Helo = "mail.com", .FromEmail = "test@mail.com", .Port = 25, .ServerTO = 30,
                                            .DnsAddress = MailHostFixture.DnsAddress, .DnsServerTimeOut = 5, .RecipientEmail = address}
        Dim result As Tuple(Of Boolean, EmailVerify.ERROR_CODE) = Nothing
        Dim done As New ManualResetEvent(False)
        AddHandler verify.AddressValidated, Sub(ByRef ok As Boolean, ByRef err As EmailVerify.ERROR_CODE, index As Integer)
                                                result = Tuple.Create(ok, err)
                                                done.Set()
                                            End Sub

        verify.VerifyEmail()

        Assert.True(done.WaitOne(Wait), "no AddressValidated event")
        Assert.Equal(Tuple.Create(valid, code), result)
    End Sub

    <Fact>
    Public Sub WhoisResolverGetsTheDomainsRecord()
        Dim text As String = WhoisResolver.Whois(MailHostFixture.Domain)

        Assert.Contains("Domain Name: VERIFY.LAN", text)
        Assert.Contains("Mail Server: LOCALHOST", text)
    End Sub

End Class
