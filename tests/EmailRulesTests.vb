Imports Verify_Net_Test

''' <summary>The address rules and list parsing of modMain and EmailVerify.</summary>
Public Class EmailRulesTests

    ' modMain and EmailVerify each hold the same rules; both are asked.
    <Theory>
    <InlineData("alice@verify.lan", True, Nothing)>
    <InlineData("  bob@verify.lan  ", True, Nothing)>
    <InlineData("a@b.lan", False, "Too short")>
    <InlineData("alice.verify.lan", False, "Missing the @")>
    <InlineData("alice@bob@verify.lan", False, "Too many @")>
    <InlineData("alice@verifylan", False, "Missing the period")>
    <InlineData("@alice.verify.lan", False, "Invalid format")>
    <InlineData("alice@verify.", False, "Invalid format")>
    <InlineData("al!ce@verify.lan", False, "Invalid character")>
    <InlineData("alice@verify.l", False, "Suffix too short")>
    <InlineData("alice@verify.info", False, "Suffix too long")>
    Public Sub IsEMailAddressGivesTheRuleThatFailed(address As String, valid As Boolean, reason As String)
        ' Two separate variables, so one call's reason cannot satisfy the other's assertion.
        Dim moduleReason As String = "", verifyReason As String = ""

        ' The reason is passed ByRef and filled with the text of the rule that failed.
        Assert.Equal(valid, IsEMailAddress(address, moduleReason))
        Assert.Equal(reason, moduleReason)
        ' The same rows are run against an EmailVerify instance, whose rules must give the same
        ' answer and reason.
        Assert.Equal(valid, New EmailVerify().IsEMailAddress(address, verifyReason))
        Assert.Equal(reason, verifyReason)
    End Sub

    <Theory>
    <InlineData("alice@verify.lan", "alice@verify.lan")>
    <InlineData("<alice@verify.lan>", "alice@verify.lan")>
    <InlineData("Alice Smith <alice@verify.lan>", "alice@verify.lan")>
    <InlineData("""Alice Smith"" alice@verify.lan", "alice@verify.lan")>
    <InlineData("""Alice alice@verify.lan""", "alice@verify.lan")>
    <InlineData("'Alice alice@verify.lan'", "alice@verify.lan")>
    <InlineData("write to alice@verify.lan today", "alice@verify.lan")>
    <InlineData("Alice Smith", "")>
    Public Sub GetEmailFromMailListRecordFindsTheAddress(record As String, address As String)
        ' The last row has no address, and the result is then "".
        Assert.Equal(address, GetEmailFromMailListRecord(record))
    End Sub

End Class
