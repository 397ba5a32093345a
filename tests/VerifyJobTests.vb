Imports System.Linq
Imports Verify_Net_Test

''' <summary>Importing a list and verifying it, through frmMain's toolbar and dialogs.</summary>
<Collection("MailHost")>
Public Class VerifyJobTests

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Clicks the item's toolbar button, as the user does.</summary>
    Private Shared Sub Click(frm As frmMain, item As DevExpress.XtraBars.BarItem)
        Dim button As ToolStripItem = AllControls(frm).OfType(Of ToolStrip)().Where(Function(s) Not TypeOf s Is MenuStrip) _
            .SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).First(Function(b) b.Text = item.Caption)
        button.PerformClick()
    End Sub

    ''' <summary>Imports the lines through tbImport: the file dialog takes the file that is set,
    ''' and frmImport imports once setUp has set it.</summary>
    Private Shared Sub Import(frm As frmMain, lines As String(), setUp As Action(Of frmImport))
        Dim list As String = Path.GetTempFileName()
        File.WriteAllLines(list, lines)
        frm.OpenFileDialog1.FileName = list
        Using answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If TypeOf dlg Is frmImport Then
                                                answer.Stop()
                                                setUp(CType(dlg, frmImport))
                                                CType(dlg, frmImport).cmdImport.PerformClick()
                                            ElseIf dlg.GetType().Name = "DialogForm" Then
                                                dlg.AcceptButton.PerformClick()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            Click(frm, frm.tbImport)
        End Using
        File.Delete(list)
    End Sub

    <Fact>
    Public Sub ImportReadsTheAddressColumnChosenInFrmImport()
        Using frm As New frmMain
            frm.Show()
            Import(frm, {"Name,Email", "Alice,alice@verify.lan", "Bob,bob@verify.lan"},
                   Sub(dlg)
                       dlg.lstFileType.SelectedIndex = 1
                       dlg.chk1stRowHasNames.Checked = True
                       dlg.lstColumns.SelectedIndex = 1
                   End Sub)

            Assert.Equal(frmMain.RecordType.DELIMITED, frm.ImportFileRecType)
            Assert.Equal({"Email", "alice@verify.lan", "bob@verify.lan"}, frm.VerifyList.Select(Function(r) r.EmailAddress))
            Assert.Equal("Alice,alice@verify.lan", frm.VerifyList(1).RawAddressRecord)
            ' The header row stays in the list but is no address.
            Assert.True(frm.VerifyList(0).Finished)
            Assert.Equal("Emails: 2", frm.sbPanel1.Caption)
            Assert.True(frm.tbStart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartVerifiesEveryAddressAgainstItsMailServer()
        Dim dns As String = Environment.GetEnvironmentVariable("EASENDMAIL_DNS")
        Environment.SetEnvironmentVariable("EASENDMAIL_DNS", MailHostFixture.DnsAddress)
        Try
            Using frm As New frmMain
                frm.Show()
                Import(frm, {"alice@verify.lan", "nobody@verify.lan", "carol@nowhere.lan"}, Sub(dlg) Return)
                Click(frm, frm.tbStart)
                Assert.False(frm.tbStart.Enabled)
                Assert.True(frm.tbStop.Enabled)
                Dim until As Date = Now.AddSeconds(60)
                Do While (frm.tbStop.Enabled Or frm.lvVerifyResults.Nodes.Count < 3) And Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                For i As Integer = 1 To 10
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Next

                Assert.False(frm.tbStop.Enabled, "the verification did not finish")
                Dim grid As DataGridView = AllControls(frm.lvVerifyResults).OfType(Of DataGridView)().Single()
                Dim rows = grid.Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
                Assert.Equal("VALID", rows("alice@verify.lan"))
                Assert.Equal("IN-VALID", rows("nobody@verify.lan"))
                Assert.Equal("IN-VALID", rows("carol@nowhere.lan"))
                Assert.StartsWith("550", frm.VerifyList(1).Comments)
                ' Each row's tag is the index of its address in VerifyList.
                For i As Integer = 0 To 2
                    Assert.Equal(CStr(grid.Rows(i).Cells(0).Value), frm.VerifyList(CInt(frm.lvVerifyResults.Nodes(i).Tag)).EmailAddress)
                Next
                Assert.Equal("Checked Emails: 3", frm.sbCheckedEmails.Caption)
                Assert.Equal("Valid Emails: 1", frm.sbValidEmails.Caption)
                Assert.Equal("Unverified Emails: 2", frm.sbInvalidEmails.Caption)
            End Using
        Finally
            Environment.SetEnvironmentVariable("EASENDMAIL_DNS", dns)
        End Try
    End Sub

End Class
