Imports System.Threading
Imports Verify_Net_Test

''' <summary>The DNS query's and EmailVerify's error paths that no dialog test reaches, against the
''' stand-in mail host.</summary>
<Collection("MailHost")>
Public Class NetworkTests

    Private Const Wait As Integer = 15000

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
    Public Sub DnsQueryWithoutAServerSaysSo()
        Dim query As New DnsQuery With {.NameServer = " ", .Query = MailHostFixture.Domain, .Query_Type = DnsQuery.QueryType.MX}

        Assert.Equal(Tuple.Create("No dns server was specified", True), Ask(query))
    End Sub

    ' An alias's answer holds its CNAME record, then the MX record of the domain it stands for; a
    ' long alias puts that domain's name past the answer's 255th byte.
    <Theory>
    <InlineData(3)>
    <InlineData(55)>
    Public Sub DnsQueryReadsTheMXRecordAfterAnAlias(label As Integer)
        Dim name As String = String.Join(".", Enumerable.Repeat(New String("a"c, label), 4)) & "." & MailHostFixture.Domain
        Dim query As New DnsQuery With {.NameServer = MailHostFixture.DnsAddress, .Query = name, .Query_Type = DnsQuery.QueryType.MX, .TimeOut = 5}

        Assert.Equal(Tuple.Create("", False), Ask(query))
        Dim mx As DnsQuery.MXAnswer = Assert.IsType(Of DnsQuery.MXAnswer)(query.Response.Answers.Last())
        Assert.Equal({MailHostFixture.Domain, MailHost.MailHostName}, {mx.Name, mx.MailExchange})
    End Sub

    ' A valid and a refused address, and a DNS server that stays silent: the Check One tests
    ' (DialogJobTests). An alias's mail goes to the MX host of the domain it stands for.
    <Theory>
    <InlineData("alice@www.verify.lan", EmailVerify.ERROR_CODE.MAILBOX_UNAVAILABLE)>
    <InlineData("carol@nowhere.lan", EmailVerify.ERROR_CODE.INVALID_HOST_NAME)>
    <InlineData("carol@verify", EmailVerify.ERROR_CODE.INVALID_EMAIL_SYNTAX)>
    Public Sub EmailVerifyAsksTheMailServer(address As String, code As EmailVerify.ERROR_CODE)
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
        Assert.Equal(Tuple.Create(False, code), result)
    End Sub

    ' Every check on one instance gives its result, past the 32,767th too, and after Disconnect
    ' has released the socket.
    <Fact>
    Public Sub EmailVerifyAnswersEveryCheck()
        Dim verify As New EmailVerify With {.RecipientEmail = "carol@verify"}
        Dim results As Integer = 0
        AddHandler verify.AddressValidated, Sub(ByRef ok As Boolean, ByRef err As EmailVerify.ERROR_CODE, index As Integer) results += 1
        verify.Disconnect()

        For i As Integer = 1 To 32768
            verify.VerifyEmail()
        Next

        Assert.Equal(32768, results)
    End Sub

End Class
