' Checks a single email address with an EmailVerify object, shows its server log in a text box,
' and lets the user print or save that log. Before each run, settings read from the registry
' configure the verifier. Results come back through the ServerLog and AddressValidated events,
' which may arrive on another thread and are moved onto the form's thread before any control is
' touched. The first close is cancelled so the window can fade out on a timer; after that the form
' really closes. Text comparison makes the string equality tests here case-insensitive.
Option Compare Text
Imports EASendMail
Public Class frmCheckOne

    Private WithEvents oVerify As New EmailVerify
    Private WithEvents Timer As New Timers.Timer
    ''' <summary>
    ''' Set by the fade timer once the window is nearly transparent, so that FormClosing lets the
    ''' final Close through instead of cancelling it again.
    ''' </summary>
    Private blnClose As Boolean = False

    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        ' Each tick takes off 0.1, so from full opacity it takes about ten ticks at the 60 ms
        ' interval, roughly 600 ms, to drop below 0.05.
        Me.Opacity = Me.Opacity - 0.1
        If Me.Opacity < 0.05 Then
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub VerifyEmail()
        On Error Resume Next

        txtLog.Text = ""
        ' Re-enabled only in the AddressValidated handler, which stops a second check from
        ' starting while one is running.
        cmdVerify.Enabled = False
        Dim DNS_Address As String
        ' Because of Option Compare Text, a stored value of YES or Yes also selects the
        ' auto-detected DNS server.
        If GetSetting("PowerEmailVerifier", "Settings", "AutoDetect", "yes") = "yes" Then
            DNS_Address = GetSetting("PowerEmailVerifier", "Settings", "AutoDnsServer", GetDnsAddress())
        Else
            DNS_Address = GetSetting("PowerEmailVerifier", "Settings", "AltDnsServer", "")
        End If
        oVerify.Helo = GetSetting("PowerEmailVerifier", "Settings", "SmtpHeloDomain", "mail.com")
        oVerify.FromEmail = GetSetting("PowerEmailVerifier", "Settings", "SmtpFromAddress", "test@mail.com")
        oVerify.Port = 25
        ' Val yields 0 when the stored value is not numeric.
        oVerify.ServerTO = Val(GetSetting("PowerEmailVerifier", "Settings", "SmtpTo", "30"))
        oVerify.DnsAddress = DNS_Address
        oVerify.DnsServerTimeOut = GetSetting("PowerEmailVerifier", "Settings", "TimeOut", "5")
        oVerify.RecipientEmail = txtEmail.Text
        oVerify.AuthorizationCode = "YOUR_AUTHORIZATION_CODE"
        oVerify.ShowRealTimeServerLog = True

        ' Results are not returned here; they arrive through the ServerLog and AddressValidated
        ' handlers below.
        oVerify.VerifyEmail()

    End Sub

    Private Sub PrintQuery()
        If txtLog.Text.Length = 0 Then
            MsgBox("No information to print!", MsgBoxStyle.Information)
            Exit Sub
        End If

        On Error Resume Next
        Dim oprint As New TextPrint(txtLog.Text)
        oprint.Font = New System.Drawing.Font("Tahoma", 9)
        oprint.Print()
        ' Under Resume Next, a failure while building or printing leaves Err set, so it is
        ' reported here instead of being raised.
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical)

    End Sub

    Private Sub frmCheckOne_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtEmail.Select()
    End Sub

    Private Sub frmCheckOne_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If Not blnClose Then
            e.Cancel = True
            Timer.Interval = 60
            ' Makes Elapsed fire on the form's thread, so the opacity changes and Close run on the
            ' thread that owns the window.
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If
    End Sub

    Private Sub oVerify_AddressValidated(ByRef bValid As Boolean, ByRef ErrorCode As Verify_Net_Test.EmailVerify.ERROR_CODE, ByVal Index As Integer) Handles oVerify.AddressValidated
        On Error Resume Next
        ' Raised on the socket's thread: the window changes on its own thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EmailVerify.AddressValidatedEventHandler(AddressOf oVerify_AddressValidated), bValid, ErrorCode, Index)
            Exit Sub
        End If
        ' Reaching this point means the check has finished, so the button becomes usable again and
        ' the verdict is appended after a blank line.
        cmdVerify.Enabled = True
        txtLog.Text &= vbNewLine & vbNewLine & "Valid Address: " & bValid.ToString
    End Sub

    Private Sub oVerify_ServerLog(ByRef bFinished As Boolean, ByRef sLog As String) Handles oVerify.ServerLog
        On Error Resume Next
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EmailVerify.ServerLogEventHandler(AddressOf oVerify_ServerLog), bFinished, sLog)
            Exit Sub
        End If
        ' The first entry goes in without a leading line break, and each later one starts on a new
        ' line.
        If txtLog.Text = "" Then
            txtLog.Text = sLog
        Else
            txtLog.Text &= vbNewLine & sLog

        End If

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        PrintQuery()
    End Sub

    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        If txtEmail.Text.Length = 0 Then
            MsgBox("Email Address Required!", MsgBoxStyle.Information, "Operator Error")
            Exit Sub
        End If
        VerifyEmail()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveVerifyInformation()
    End Sub

    Private Sub SaveVerifyInformation()
        Try
            If txtLog.Text.Length = 0 Then
                MsgBox("There are no results to save", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            SaveFileDialog1.Title = "Save Verify Results"
            SaveFileDialog1.Filter = "Verify Results|*.txt"
            SaveFileDialog1.FileName = "Verify Results"
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            Dim strFile As String = SaveFileDialog1.FileName
            ' Passing False overwrites any existing file at that path instead of appending to it.
            Using oOut As New IO.StreamWriter(strFile, False)
                oOut.Write(txtLog.Text)
            End Using
        Catch
            ' Inside Catch, Err holds the caught exception, so its description is what the user
            ' sees.
            MsgBox(Err.Description)

        End Try
    End Sub
End Class
