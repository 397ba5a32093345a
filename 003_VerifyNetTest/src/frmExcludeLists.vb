' Lets the user keep two exclusion lists, one of words or phrases and one of domains, each shown
' in a list view and stored one entry per line in a text file beside the executable, along with
' two registry checkboxes that switch each list on. On load, the saved checkbox settings and both
' files fill the form, and adding or removing an entry rewrites that list's whole file from the
' list view. Closing takes two passes: the first close request is cancelled and starts a timer
' that fades the form out, and the timer then sets a flag and closes the form for real.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DevExpress.LookAndFeel
Imports System.IO
Public Class frmExcludeLists
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Timer "
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a pool thread unless SynchronizingObject is set; the
    ''' Closing handler sets it to the form before enabling, so the opacity changes run on the UI
    ''' thread.
    ''' </summary>
    Private WithEvents Timer As New Timers.Timer

    Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer.Elapsed
        On Error Resume Next
        Me.Opacity = Me.Opacity - 0.1
        ' From full opacity the 0.1 steps reach about zero on the tenth tick, so at the 60 ms
        ' interval the fade takes roughly 600 ms; testing against 0.05 catches that value even
        ' though repeated subtraction of 0.1 does not land exactly on 0.
        If Me.Opacity < 0.05 Then
            ' Setting the flag before Close lets the Closing handler pass this second request
            ' instead of cancelling it again.
            blnClose = True
            Timer.Enabled = False
            Me.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Stays False until the fade finishes, and while it is False every close request is turned
    ''' into a fade.
    ''' </summary>
    Dim blnClose As Boolean = False

#Region " Word Exclude List "
    Private Sub AddExcludeWord()
        On Error Resume Next
#Region " Add Word "
        Dim i As Short
        Dim excludeword As String
        excludeword = InputBox("Please enter a word or phrase", "Add Exlude Word")
        ' InputBox returns an empty string when cancelled or left blank, so nothing is added.
        If excludeword = "" Then Exit Sub
        If excludeword <> Nothing Then
            ' Upper-cased text is compared, so an entry that differs from an existing one only in
            ' case is ignored without any message.
            For i = 0 To lvWordExcludeList.Items.Count - 1 Step 1
                If UCase(lvWordExcludeList.Items.Item(i).Text) = UCase(excludeword) Then
                    Exit Sub
                End If
            Next
            lvWordExcludeList.Items.Add(excludeword)
            SaveExcludeWordList()
        End If
#End Region
    End Sub

    Private Sub SaveExcludeWordList()
#Region " Save Word "
        Try
            Dim sw As StreamWriter
            ' False overwrites the whole file with the current list. An error is shown: the file
            ' then stays unwritten while the list still shows the change.
            sw = New StreamWriter(Application.StartupPath + "\rwords.txt", False)
            Dim i As Short
            For i = 0 To lvWordExcludeList.Items.Count - 1
                sw.WriteLine(lvWordExcludeList.Items.Item(i).Text)
            Next
            sw.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
#End Region
    End Sub

    Private Sub LoadExcludeWordList()
#Region " Load Exclude Word "
        Try
            If Not File.Exists(Application.StartupPath + "\rwords.txt") Then Exit Sub
            Dim sr As StreamReader
            sr = New StreamReader(Application.StartupPath + "\rwords.txt", False)
            ' Each line becomes one item in file order, blank lines included; a read error is
            ' swallowed, leaving whatever items were already added.
            While sr.Peek <> -1
                lvWordExcludeList.Items.Add(sr.ReadLine)
            End While
            sr.Close()
        Catch ex As Exception

        End Try
#End Region
    End Sub

    Private Sub frmExcludeLists_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
#Region " Load "
        ' On Error Resume Next lets each step run even if an earlier one fails.
        Me.LoadSettings()
        Me.LoadExcludeWordList()
        Me.LoadDomainList()
#End Region
    End Sub

    Private Sub SaveSettings()
#Region " Save Settings "
        On Error Resume Next

        ' SaveSetting stores each checkbox state as the text True or False in the per-user Visual
        ' Basic program settings area of the registry.
        SaveSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", chkUseDomainExcludeList.Checked)
        SaveSetting("PowerEmailVerifier", "Settings", "UseWordExcludeList", chkUseWordExcludeList.Checked)
#End Region
    End Sub

    Private Sub LoadSettings()
#Region " Load Settings "
        On Error Resume Next

        ' GetSetting returns the default False when nothing is stored yet, and CBool turns the
        ' stored text back into a Boolean.
        Me.chkUseDomainExcludeList.Checked = CBool(GetSetting("PowerEmailVerifier", "Settings", "UseDomainExcludeList", False))
        Me.chkUseWordExcludeList.Checked = CBool(GetSetting("PowerEmailVerifier", "Settings", "UseWordExcludeList", False))
#End Region
    End Sub

    Private Sub frmExcludeLists_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on both close requests: the cancelled first one and the final one after the fade.
        SaveSettings()
        If blnClose = False Then
            e.Cancel = True
            Timer.Interval = 60
            Timer.SynchronizingObject = Me
            Timer.Enabled = True
        End If
    End Sub

#End Region

#Region " Domain List "
    Private Sub AddToDomainList()
        On Error Resume Next
#Region " Add Domain "
        Dim i As Short
        Dim dom As String
        dom = InputBox("Please enter a domain", "Add Domain")
        If dom = "" Then Exit Sub
        If dom <> Nothing Then
            For i = 0 To lvDomList.Items.Count - 1 Step 1
                If UCase(lvDomList.Items.Item(i).Text) = UCase(dom) Then
                    Exit Sub
                End If
            Next
            ' Unlike adding a word, adding a domain does not save here; SimpleButton6_Click saves
            ' after calling this.
            lvDomList.Items.Add(dom)
        End If
#End Region
    End Sub

    Private Sub SaveDomainList()
#Region " Save "
        Try
            Dim sw As StreamWriter
            sw = New StreamWriter(Application.StartupPath + "\rdomains.txt", False)
            Dim i As Short
            For i = 0 To lvDomList.Items.Count - 1
                sw.WriteLine(lvDomList.Items.Item(i).Text)
            Next
            sw.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
#End Region
    End Sub

    Private Sub LoadDomainList()
#Region " Load "
        Try
            If Not File.Exists(Application.StartupPath + "\rdomains.txt") Then Exit Sub
            Dim sr As StreamReader
            sr = New StreamReader(Application.StartupPath + "\rdomains.txt", False)
            While sr.Peek <> -1
                lvDomList.Items.Add(sr.ReadLine)
            End While
            sr.Close()
        Catch ex As Exception

        End Try
#End Region
    End Sub
#End Region

    Private Sub cmdRemoveWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveWord.Click
        On Error Resume Next
#Region " Remove Word "
        If Me.lvWordExcludeList.Items.Count = 0 Then
            Exit Sub
        End If
        If MsgBox("Are you sure you want to delete this?", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
            ' With nothing selected, SelectedItems(0) raises an error and On Error Resume Next
            ' skips the removal, so the save rewrites the unchanged list; with several selected,
            ' only the first is removed.
            Me.lvWordExcludeList.Items.RemoveAt(Me.lvWordExcludeList.SelectedItems(0).Index)
            SaveExcludeWordList()
        End If
#End Region
    End Sub

    Private Sub cmdAddWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddWord.Click
        AddExcludeWord()

    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' Close goes through the Closing handler, so the form fades out before it closes.
        Me.Close()
    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        On Error Resume Next
        If Me.lvDomList.Items.Count = 0 Then
            Exit Sub
        End If
        If MsgBox("Are you sure you want to delete this?", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
            ' Same selection rule as word removal: only the first selected domain is removed
            ' before the file is rewritten.
            Me.lvDomList.Items.RemoveAt(Me.lvDomList.SelectedItems(0).Index)
            SaveDomainList()
        End If
    End Sub

    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click
        AddToDomainList()
        ' Saving, clearing and reloading makes the list view show what the file actually holds, so
        ' if the save failed the new domain disappears from view again.
        SaveDomainList()
        lvDomList.Items.Clear()
        LoadDomainList()
    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        Me.Close()
    End Sub

    Private Sub XtraTabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles XtraTabPage3.Paint

    End Sub
End Class
