Imports Verify_Net_Test

''' <summary>The address rules and list parsing of modMain and EmailVerify.</summary>
Public Class EmailRulesTests

    <Fact>
    Public Sub IsEMailAddressAcceptsAPlainAddress()
        Dim reason As String = ""
        Assert.True(New EmailVerify().IsEMailAddress("alice@verify.lan", reason))
    End Sub

End Class
