Imports Verify_Net_Test

''' <summary>The start of Verify_Net_Test: the registration check and the main window as it loads
''' and closes.</summary>
Public Class StartTests

    ' The settings the main window reads and writes; each test puts them back as they were.
    Private Shared ReadOnly Keys() As String = {"Theme", "ShowTips", "EmailColWidth", "StatusColWidth", "CommentColWidth", "MXServerColWidth", "TimeFinishedColWidth", "StatsPanelColWidth", "DockPanelBottomPaneHeight"}

    ''' <summary>The values of Keys now; Nothing where a key is not there.</summary>
    Private Shared Function ReadSettings() As String()
        Dim values(Keys.Length - 1) As String
        Dim present As String(,) = GetAllSettings("PowerEmailVerifier", "Settings")
        For i As Integer = 0 To Keys.Length - 1
            For j As Integer = 0 To If(present Is Nothing, -1, present.GetUpperBound(0))
                If present(j, 0) = Keys(i) Then values(i) = present(j, 1)
            Next
        Next
        Return values
    End Function

    Private Shared Function KeepSettings() As String()
        Dim saved() As String = ReadSettings()
        ' The tips dialog is modal: it stays shut while a test shows the main window.
        SaveSetting("PowerEmailVerifier", "Settings", "ShowTips", "False")
        Return saved
    End Function

    Private Shared Sub PutBackSettings(ByVal saved() As String)
        Dim now() As String = ReadSettings()
        For i As Integer = 0 To Keys.Length - 1
            If saved(i) Is Nothing Then
                If now(i) IsNot Nothing Then DeleteSetting("PowerEmailVerifier", "Settings", Keys(i))
            Else
                SaveSetting("PowerEmailVerifier", "Settings", Keys(i), saved(i))
            End If
        Next
    End Sub

    <Fact>
    Public Sub StartIsUnregisteredAndTheMainWindowLoadsItsCaptions()
        CheckRegistration()
        Assert.False(gbRegStatus)

        Dim saved() As String = KeepSettings()
        Dim main As New frmMain
        Try
            main.Show()
            Assert.Equal("Emails: 0", main.sbPanel1.Caption)
            Assert.Equal("Checked Emails: 0", main.sbCheckedEmails.Caption)
            Assert.Equal("Valid Emails: 0", main.sbValidEmails.Caption)
            Assert.Equal("Unverified Emails: 0", main.sbInvalidEmails.Caption)
            Assert.Equal(28, main.lstCharset.Items.Count)
            ' DisableSorting finds the columns by these field names, in the order UpdateStats fills.
            Assert.Same(main.lvVerifyResults.Columns(4), main.lvVerifyResults.Columns("Time Finished"))
            ' Nothing to verify yet.
            Assert.False(main.tbStart.Enabled)
        Finally
            main.Dispose()
            PutBackSettings(saved)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheColumnWidths()
        Dim saved() As String = KeepSettings()
        Try
            Dim main As New frmMain
            main.Show()
            main.lvVerifyResults.Columns(0).Width = 250
            main.Close()

            ' The next start reads it back.
            Dim again As New frmMain
            Try
                again.Show()
                Assert.Equal(250, again.lvVerifyResults.Columns(0).Width)
            Finally
                again.Dispose()
            End Try
        Finally
            PutBackSettings(saved)
        End Try
    End Sub

End Class
