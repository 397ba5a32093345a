''' <summary>
''' Starts the stand-in mail host (stubs/MailHost) once for every test class in the "MailHost"
''' collection: DNS on 127.0.0.53, SMTP on 127.0.0.1:25 and whois on 127.0.0.1:43, serving the
''' mailboxes alice@verify.lan and bob@verify.lan.
''' </summary>
Public Class MailHostFixture
    Implements IDisposable

    Public Const DnsAddress As String = "127.0.0.53"
    Public Const Domain As String = "verify.lan"
    Public Shared ReadOnly Mailboxes As String() = {"alice@verify.lan", "bob@verify.lan"}

    Private ReadOnly mHost As New MailHost

    Public Sub New()
        mHost.Start(DnsAddress, Mailboxes)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mHost.Stop()
    End Sub

End Class

<CollectionDefinition("MailHost")>
Public Class MailHostCollection
    Implements ICollectionFixture(Of MailHostFixture)
End Class
