Imports Verify_Net_Test

''' <summary>The Email List Utility window (frmTools), opened from the main window's Tools menu.</summary>
Public Class ToolsJobTests
    Implements IDisposable

    ' The files sit in the temp folder itself: Mono's file dialog opens next time in the last folder
    ' it chose from, and a folder since deleted would stop it with a message box.
    Private ReadOnly a, b, target As String

    Public Sub New()
        a = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        b = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' The target's name carries a space and parentheses.
        target = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & " (2).txt")
        ' File a has three lines with carol repeated, and b shares alice with a. Merged without
        ' duplicates, they leave three distinct addresses.
        File.WriteAllLines(a, {"carol@c.lan", "alice@a.lan", "carol@c.lan"})
        File.WriteAllLines(b, {"bob@b.lan", "alice@a.lan"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does not throw for a missing file, so this also covers tests that never
        ' write target.
        For Each file As String In {a, b, target}
            IO.File.Delete(file)
        Next
    End Sub

    ''' <summary>
    ''' Press on BarButtonItem35 returns only once the tools window is gone. If it returned sooner,
    ''' the Using would dispose the timer before its tick. So the test body runs from the tick while
    ''' that press is still under way.
    ''' </summary>
    Private Shared Sub InTools(use As Action(Of frmTools))
        Dim failure As Exception = Nothing, tools As frmTools = Nothing
        Using main As New frmMain, wait As New Timer With {.Interval = 100}
            AddHandler wait.Tick, Sub()
                                      ' Only a visible frmTools counts. Until one shows, the tick
                                      ' returns and fires again 100 ms later.
                                      tools = Application.OpenForms.OfType(Of frmTools)().FirstOrDefault(Function(f) f.Visible)
                                      If tools Is Nothing Then Return
                                      ' The timer stops before the body runs, because the body
                                      ' pumps messages and could otherwise re-enter this tick.
                                      wait.Stop()
                                      ' An exception here would end in Mono's exception dialog; it is thrown once the window is gone.
                                      Try
                                          use(tools)
                                      Catch ex As Exception
                                          failure = ex
                                      End Try
                                      ' tbExit is pressed even after a failure, so the window
                                      ' closes and the outer Press can return.
                                      ViewerJobTests.Press(tools, tools.tbExit)
                                  End Sub
            wait.Start()
            ViewerJobTests.Press(main, main.BarButtonItem35)
        End Using
        ' The main window leaves the closed dialog undisposed; its finalizer would touch WinForms at unload.
        tools.Dispose()
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Shared Function Process(tools As frmTools) As String()
        ' Returns the texts of the message boxes that pressing tbProcess shows.
        Return EmailListUtilityTests.Messages(Sub() ViewerJobTests.Press(tools, tools.tbProcess))
    End Function

    <Fact>
    Public Sub ListUtilityMergesSortsAndDropsDuplicates()
        ' Everything is copied into locals inside the window and asserted only after InTools
        ' returns.
        Dim counts, shown As String(), tip, caption, after As String, bar As Object = Nothing
        Dim barShown As Boolean
        InTools(Sub(tools)
                    For Each file As String In {a, b}
                        DialogJobTests.Choose(tools.OpenFileDialog1, file, Sub() ViewerJobTests.Press(tools, tools.tbAddFile))
                    Next
                    ' Column 1 of each file row is its line count with duplicates included: 3 for
                    ' a, 2 for b.
                    counts = tools.lvEmailAddressFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray()
                    ' Selecting row 0 makes its path the list's tooltip. It is also the row that
                    ' tbRemoveFile takes later, leaving only b.
                    tools.lvEmailAddressFiles.Items(0).Selected = True
                    tip = tools.ToolTip1.GetToolTip(tools.lvEmailAddressFiles)
                    DialogJobTests.Choose(tools.SaveFileDialog1, target, Sub() tools.cmdBrowse.PerformClick())
                    tools.chkRemoveDups.Checked = True
                    tools.chkSortAsc.Checked = True
                    ' The 5 lines of a and b, less one repeat of carol and one of alice, leave 3.
                    ' Sorted ascending, these give alice, bob, carol, and the caption counts 3.
                    shown = Process(tools)
                    caption = tools.sbEmails.Caption
                    ' The bar's value and visibility are read before Remove and Reset run.
                    bar = tools.sbProgressBar.EditValue
                    barShown = tools.sbProgressBar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ViewerJobTests.Press(tools, tools.tbRemoveFile)
                    after = String.Join("|", tools.lvEmailAddressFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                    ViewerJobTests.Press(tools, tools.tbReset)
                    ' After Reset, the count is 0 and the target is empty, which leaves two bars
                    ' in a row before the caption.
                    after &= "|" & tools.lvEmailAddressFiles.Items.Count & "|" & tools.txtTargetFile.Text & "|" & tools.sbEmails.Caption
                End Sub)

        Assert.Equal({"3", "2"}, counts)
        Assert.Equal(a, tip)
        Assert.Equal({"Finished Processing Emails!"}, shown)
        Assert.Equal({"alice@a.lan", "bob@b.lan", "carol@c.lan"}, File.ReadAllLines(target))
        Assert.Equal("Processed Emails: 3", caption)
        Assert.Equal(100, bar)
        Assert.True(barShown)
        ' Remove takes the selected file; Reset empties the list, the target and the count.
        Assert.Equal(b & "|0||Processed Emails: 0", after)
    End Sub

    <Fact>
    Public Sub ProcessAndAddSayWhatIsMissingOrRepeated()
        Dim shown As New List(Of String)
        Dim count As Integer
        InTools(Sub(tools)
                    ' With no file added, Process gives the first message.
                    shown.AddRange(Process(tools))
                    DialogJobTests.Choose(tools.OpenFileDialog1, a, Sub() ViewerJobTests.Press(tools, tools.tbAddFile))
                    ' Adding a a second time gives the repeat message and still leaves one row.
                    shown.AddRange(EmailListUtilityTests.Messages(Sub() DialogJobTests.Choose(tools.OpenFileDialog1, a, Sub() ViewerJobTests.Press(tools, tools.tbAddFile))))
                    count = tools.lvEmailAddressFiles.Items.Count
                    ' With a file but no target, Process asks for the target.
                    shown.AddRange(Process(tools))
                End Sub)
        Assert.Equal({"Please add address file", "File has already been loaded", "Please specify file to save processed emails to"}, shown)
        Assert.Equal(1, count)
    End Sub

    <Fact>
    Public Sub SortOnlyCopiesASingleFileAndKeepsDuplicates()
        Dim shown As String() = Nothing, caption As String = Nothing
        InTools(Sub(tools)
                    DialogJobTests.Choose(tools.OpenFileDialog1, a, Sub() ViewerJobTests.Press(tools, tools.tbAddFile))
                    tools.txtTargetFile.Text = target
                    tools.chkSortAsc.Checked = True
                    ' With one file and no duplicate removal, a's three lines are written sorted,
                    ' carol kept twice.
                    shown = Process(tools)
                    caption = tools.sbEmails.Caption
                End Sub)
        Assert.Equal({"Finished Processing Emails!"}, shown)
        Assert.Equal({"alice@a.lan", "carol@c.lan", "carol@c.lan"}, File.ReadAllLines(target))
        Assert.Equal("Processed Emails: 3", caption)
    End Sub

    <Fact>
    Public Sub AProcessingErrorIsShownAndProcessCanRunAgain()
        Dim shown As String() = Nothing, enabled As Boolean
        InTools(Sub(tools)
                    DialogJobTests.Choose(tools.OpenFileDialog1, a, Sub() ViewerJobTests.Press(tools, tools.tbAddFile))
                    ' The target path is used as a folder that does not exist, so writing all.txt
                    ' under it fails, and the error names that path.
                    tools.txtTargetFile.Text = Path.Combine(target, "all.txt")
                    shown = Process(tools)
                    ' tbProcess is read after the error to show that Process can be pressed again.
                    enabled = tools.tbProcess.Enabled
                End Sub)
        ' The copy to the missing folder fails: its error is shown, and no sort runs on a stale target.
        Assert.Single(shown)
        Assert.Contains(target, shown(0))
        Assert.True(enabled)
    End Sub

End Class
