''' <summary>
''' Starts the application. It registers the DevExpress Office skins and form skinning, then reads
''' the saved theme name from the registry and applies it to the main form's look and feel. It calls
''' CheckRegistration before reading gbRegStatus, and shows the reminder dialog modally before the
''' message loop starts. On Error Resume Next means that any step that fails is silently skipped.
''' </summary>
Class Program

    Private Sub New()
    End Sub

    <STAThread()> _
    Shared Sub Main()
        On Error Resume Next

        Dim mainForm As frmMain
        Dim tsTheme As String

        DevExpress.UserSkins.OfficeSkins.Register()
        DevExpress.Skins.SkinManager.EnableFormSkins()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' LoadTheme's default too, so the skin at first start is the one its theme item checks.
        tsTheme = GetSetting("PowerEmailVerifier", "Settings", "Theme", "Office 2007 Blue")

        mainForm = New frmMain

        mainForm.DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(tsTheme)

        CheckRegistration()

        If gbRegStatus = False Then
            Dim fReg As New frmRegReminder
            fReg.ShowDialog()
        End If

        Application.Run(mainForm)


    End Sub
End Class
