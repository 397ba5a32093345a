' A settings dialog for an email verifier. On load it reads stored values into its controls. It
' checks the inputs, writes them back with SaveSetting, and fades itself out when it closes.
' Values are stored under the "PowerEmailVerifier" application key and the "Settings" section
' through the Visual Basic GetSetting/SaveSetting store, and each key is read and written under
' the same name. Every close request is first cancelled by the Closing handler, which starts a
' timer that lowers the opacity. The dialog only closes for real once the timer sets blnClose.
Option Compare Text
Option Strict Off
Option Explicit On
Public Class frmSettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Drives the fade-out; the Closing handler sets its interval and ties its events to this
    ''' form's thread.
    ''' </summary>
    Private WithEvents Timer As New System.Timers.Timer

    Private Dns As New DnsQuery

    ''' <summary>
    ''' Gate for closing: while False, Closing cancels the request and starts the fade;
    ''' Timer_Elapsed sets it True just before calling Close again.
    ''' </summary>
    Private blnClose As Boolean = False
    ''' <summary>
    ''' Each 60 ms tick lowers opacity by 0.1, so a fully opaque form drops below 0.05 after about
    ''' ten ticks (roughly 600 ms) and is then closed.
    ''' </summary>
    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next

        Me.Opacity = Me.Opacity - 0.1
        If Me.Opacity < 0.05 Then
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadSettings()
        Me.Label2.Text = "Email addresses are automatically saved to a file called tempemails.txt which is located in " & _
                         "the directory where the application is installed" & vbNewLine & vbNewLine & _
                         "You may change the location of this file if you wish."
    End Sub

    ''' <summary>
    ''' Runs when this option is checked and when it is unchecked. The DNS query is skipped if the
    ''' other option is now checked, and txtUseThisDnsServer is re-enabled by that option's handler.
    ''' </summary>
    Private Sub optAutoDetect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAutoDetect.CheckedChanged
        If optUseThisDnsSvr.Checked = False Then
            'resolve local dns server by invoking the dns query component
            Me.txtAutoDetectDnsServer.Text = Me.Dns.GetDefaultNS
        End If

        ' An empty result after the query is treated as a failed lookup and reported.
        If Me.txtAutoDetectDnsServer.Text = "" Then
            MsgBox("Error occurred querying default Dns server!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
        End If
        Me.txtUseThisDnsServer.Enabled = False
    End Sub

    Private Sub optUseThisDnsSvr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseThisDnsSvr.CheckedChanged
        Me.txtAutoDetectDnsServer.Enabled = False
        Me.txtAutoDetectDnsServer.Text = ""
        Me.txtUseThisDnsServer.Enabled = True
    End Sub

    ''' <summary>
    ''' Checks fields in a fixed order and stops at the first failure after showing its message. An
    ''' empty From address leaves through Exit Function, which returns the default False.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        On Error Resume Next

        If Me.txtFromEmailAddress.Text = "" Then
            MsgBox("Please enter a valid From Email Address", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Error")
            Exit Function
        End If

        ' The log path is required only when saving logs is turned on; the saved-emails path below
        ' follows the same rule.
        If Me.chkSaveLogs.Checked Then
            If Me.txtLogPath.Text.Length = 0 Then
                MsgBox("Please enter a path to save the verify log to.")
                Return False
            End If
        End If

        If Me.txtTempFilePath.Text = "" Then
            MsgBox("Please specify a temp file path")
            Return False
        End If

        If Me.chkSaveCopy.Checked = True Then
            If Me.txtSavedEmailsPath.Text = "" Then
                MsgBox("Please select a path for saved emails")
                Return False
            End If
        End If

        ' Only the DNS server box that matches the selected option must be filled.
        If Me.optAutoDetect.Checked = True Then
            If Me.txtAutoDetectDnsServer.Text = "" Then
                MsgBox("Please select a dns server")
                Return False
            End If
        End If

        If Me.optUseThisDnsSvr.Checked = True Then
            If Me.txtUseThisDnsServer.Text = "" Then
                MsgBox("Please select a dns server")
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' The option states are stored as "yes"/"no", but SaveLogs stores the Boolean converted to
    ''' text. LoadSettings reads each key back in the matching form, using string comparison or
    ''' CBool.
    ''' </summary>
    Private Sub SaveSettings()
        On Error Resume Next

        'dns server lookup option
        If optAutoDetect.Checked = True Then
            SaveSetting("PowerEmailVerifier", "Settings", "AutoDetect", "yes")
        Else
            SaveSetting("PowerEmailVerifier", "Settings", "AutoDetect", "no")
        End If

        SaveSetting("PowerEmailVerifier", "Settings", "SaveLogs", Me.chkSaveLogs.Checked)
        SaveSetting("PowerEmailVerifier", "Settings", "LogPath", txtLogPath.Text)

        'dns servers
        SaveSetting("PowerEmailVerifier", "Settings", "AutoDnsServer", txtAutoDetectDnsServer.Text)
        SaveSetting("PowerEmailVerifier", "Settings", "AltDnsServer", txtUseThisDnsServer.Text)

        'save email files
        SaveSetting("PowerEmailVerifier", "Settings", "SEPath", txtSavedEmailsPath.Text)

        ' With no temp path given, the default stored is the startup folder plus tempemails.txt.
        If Me.txtTempFilePath.Text = "" Then
            SaveSetting("PowerEmailVerifier", "Settings", "TempPath", Application.StartupPath & "\tempemails.txt")
        Else
            SaveSetting("PowerEmailVerifier", "Settings", "TempPath", txtTempFilePath.Text)
        End If

        If chkSaveCopy.Checked Then
            SaveSetting("PowerEmailVerifier", "Settings", "SEOption", "yes")
        Else
            SaveSetting("PowerEmailVerifier", "Settings", "SEOption", "no")
        End If

        SaveSetting("PowerEmailVerifier", "Settings", "TimeOut", Me.TimeOutSetting.Text)
        SaveSetting("PowerEmailVerifier", "Settings", "SmtpTo", Me.SmtpTimeOut.Text)

        'save threads to use
        SaveSetting("PowerEmailVerifier", "Settings", "Threads", Me.ThreadsToUse.Value)

        ' save from address
        SaveSetting("PowerEmailVerifier", "Settings", "SmtpFromAddress", Me.txtFromEmailAddress.Text)

    End Sub

    ''' <summary>
    ''' On Error Resume Next means a bad stored value, for example one CDec cannot convert, leaves
    ''' that control unchanged, and loading goes on.
    ''' </summary>
    Private Sub LoadSettings()
        On Error Resume Next

        ' load default ns
        Dim Dns As New DnsQuery

        Dim strDns As String = GetDnsServer()

        ' The stored server is set before the option is restored. If checking optAutoDetect below
        ' changes its state, its handler runs and replaces this text with a fresh query result.
        txtAutoDetectDnsServer.Text = GetSetting("PowerEmailVerifier", "Settings", "AutoDnsServer", "")

        ' Option Compare Text makes this "yes" test ignore case; a missing key defaults to
        ' automatic detection.
        If GetSetting("PowerEmailVerifier", "Settings", "AutoDetect", "yes") = "yes" Then
            Me.optAutoDetect.Checked = True
            txtUseThisDnsServer.Enabled = False
        Else
            Me.optUseThisDnsSvr.Checked = True
            txtUseThisDnsServer.Text = GetSetting("PowerEmailVerifier", "Settings", "AltDnsServer", "")
        End If

        chkSaveLogs.Checked = CBool(GetSetting("PowerEmailVerifier", "Settings", "SaveLogs", False))
        txtLogPath.Text = GetSetting("PowerEmailVerifier", "Settings", "LogPath", "")

        'load save path.
        txtSavedEmailsPath.Text = GetSetting("PowerEmailVerifier", "Settings", "SEPath", "")
        If GetSetting("PowerEmailVerifier", "Settings", "SEOption", "no") = "yes" Then
            chkSaveCopy.Checked = True
        Else
            chkSaveCopy.Checked = False
        End If

        'load temp file path
        If GetSetting("PowerEmailVerifier", "Settings", "TempPath", "") = "" Then
            ' Without a stored temp path, only the startup folder with a trailing backslash is
            ' shown, not the tempemails.txt name that SaveSettings uses as its default.
            txtTempFilePath.Text = Application.StartupPath & "\"
        Else
            txtTempFilePath.Text = GetSetting("PowerEmailVerifier", "Settings", "TempPath", "")
        End If
        Me.TimeOutSetting.Text = GetSetting("PowerEmailVerifier", "Settings", "TimeOut", "5")

        Me.SmtpTimeOut.Text = GetSetting("PowerEmailVerifier", "Settings", "SmtpTo", "30")

        ' CDec turns the stored text into a Decimal for the numeric control's Value; the default
        ' is 50 threads.
        Me.ThreadsToUse.Value = CDec(GetSetting("PowerEmailVerifier", "Settings", "Threads", 50))
        Me.txtFromEmailAddress.Text = GetSetting("PowerEmailVerifier", "Settings", "SmtpFromAddress", "test@mail.com")

    End Sub

    Private Sub chkSaveCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveCopy.CheckedChanged
        On Error Resume Next

        ' The saved-emails path box and its browse button are only usable while the option is
        ' checked. Checking it with an empty path fills in the startup folder.
        If chkSaveCopy.CheckState = CheckState.Checked Then
            txtSavedEmailsPath.Enabled = True
            cmdBrowse.Enabled = True

            '//get the default path
            If txtSavedEmailsPath.Text = "" Then txtSavedEmailsPath.Text = Application.StartupPath

        Else
            txtSavedEmailsPath.Enabled = False
            cmdBrowse.Enabled = False
        End If

    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        On Error Resume Next

        ' An empty Filename after the dialog closes leaves the path box as it was.
        Dim mBrowseForFolder As New clsBrowseForFolder

        With mBrowseForFolder
            .StartLocation = clsBrowseForFolder.eStartLocation.MyComputer
            .Style = clsBrowseForFolder.eStyle.BrowseForComputer
            .Description = "Browse For Folder..."
            .ShowDialog()

            'display selected folder, if any
            If .Filename <> vbNullString Then
                txtSavedEmailsPath.Text = .Filename
            End If
        End With '// mBrowseForFolder
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        On Error Resume Next

        Dim mBrowseForFolder As New clsBrowseForFolder

        With mBrowseForFolder
            .StartLocation = clsBrowseForFolder.eStartLocation.MyComputer
            .Style = clsBrowseForFolder.eStyle.BrowseForComputer
            .Description = "Browse For Folder..."
            .ShowDialog()

            'display selected folder, if any
            If .Filename <> vbNullString Then
                txtTempFilePath.Text = .Filename
            End If
        End With '// mBrowseForFolder

    End Sub

    Private Sub txtTempFilePath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTempFilePath.TextChanged
        ' The full path is shown as a tooltip, so a path too long for the box can still be read.
        ToolTip1.SetToolTip(Me.txtTempFilePath, txtTempFilePath.Text)
    End Sub

    Private Sub txtSavedEmailsPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSavedEmailsPath.TextChanged
        ToolTip1.SetToolTip(Me.txtSavedEmailsPath, txtSavedEmailsPath.Text)
    End Sub

    ''' <summary>
    ''' Every close request comes here, from the Save and close buttons or the window's own close
    ''' box. The first request is cancelled so the fade can run. The timer's SynchronizingObject
    ''' makes Elapsed run on this form's thread, so it can change Opacity and call Close.
    ''' </summary>
    Private Sub frmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        On Error Resume Next

        If blnClose = False Then
            e.Cancel = True
            Me.Timer.Interval = 60
            Me.Timer.SynchronizingObject = Me
            Me.Timer.Enabled = True
        End If
    End Sub

    Private Sub cmdQueryServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryServer.Click
        On Error Resume Next

        Me.txtAutoDetectDnsServer.Text = Me.Dns.GetDefaultNS
    End Sub

    ''' <summary>
    ''' Closes without saving; the fade still runs through the Closing handler.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Settings are written only if every check passes; otherwise the dialog stays open.
        If ValidateForm() Then
            SaveSettings()
            Me.Close()
        End If
    End Sub

    Private Sub cmdBrowseLogFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseLogFolder.Click
        On Error Resume Next

        Dim mBrowseForFolder As New clsBrowseForFolder

        With mBrowseForFolder
            .StartLocation = clsBrowseForFolder.eStartLocation.Desktop
            .Style = clsBrowseForFolder.eStyle.BrowseForComputer
            .Description = "Browse For Folder..."
            .ShowDialog()

            'display selected folder, if any
            If .Filename <> vbNullString Then
                ' The log folder is kept ending in a backslash, so "C:\Logs" is stored as
                ' "C:\Logs\".
                If .Filename.EndsWith("\") Then
                    txtLogPath.Text = .Filename
                Else
                    txtLogPath.Text = .Filename & "\"
                End If

            End If
        End With '// mBrowseForFolder

    End Sub
End Class
