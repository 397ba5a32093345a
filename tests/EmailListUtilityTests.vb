''' <summary>The Email List Utility's job: merge address files, sort them and drop duplicates.</summary>
Public Class EmailListUtilityTests
    Implements IDisposable

    ' The files sit in the temp folder itself: Mono's file dialog opens next time in the last folder
    ' it chose from, and a folder since deleted would stop it with a message box.
    Private ReadOnly files As New List(Of String)
    Private ReadOnly form As New Email_List_Utility.frmTools()

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        files.ForEach(AddressOf IO.File.Delete)
    End Sub

    ''' <summary>A new file's name in the temp folder; the file holds the addresses, if any are given.</summary>
    Private Function NewFile(ByVal ParamArray addresses As String()) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        files.Add(file)
        If addresses.Length > 0 Then IO.File.WriteAllLines(file, addresses)
        Return file
    End Function

    ''' <summary>Adds the file with Add, chosen in the file dialog; returns the messages shown.</summary>
    Private Function AddFile(ByVal file As String) As String()
        Return Messages(Sub() DialogJobTests.Choose(form.OpenFileDialog1, file, AddressOf form.cmdAdd.PerformClick))
    End Function

    ''' <summary>Runs act and returns the texts of the message boxes it showed, closing each as it
    ''' shows (Mono's message box form keeps its text in msgbox_text).</summary>
    Friend Shared Function Messages(ByVal act As Action) As String()
        Dim shown As New List(Of String)
        Using watch As New Timer With {.Interval = 50}
            AddHandler watch.Tick, Sub()
                                       For Each box As Form In New ArrayList(Application.OpenForms)
                                           If box.GetType().Name = "MessageBoxForm" Then
                                               shown.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                               box.Close()
                                           End If
                                       Next
                                   End Sub
            watch.Start()
            act()
        End Using
        Return shown.ToArray()
    End Function

    <Fact>
    Public Sub StartSortsTheMergedFilesAndDropsDuplicates()
        AddFile(NewFile("carol@c.lan", "alice@a.lan", "carol@c.lan"))
        AddFile(NewFile("bob@b.lan", "alice@a.lan"))
        Dim target As String = NewFile()
        DialogJobTests.Choose(form.SaveFileDialog1, target, AddressOf form.cmdBrowse.PerformClick)
        form.chkRemoveDups.Checked = True
        form.chkSortAsc.Checked = True
        Dim bar As New List(Of Integer)
        AddHandler form.SortSol1.SortPercentage, Sub(s, e) bar.Add(form.ProgressBar1.Value)

        Assert.Equal({"Finished Processing Emails!"}, Messages(AddressOf form.cmdStart.PerformClick))
        ' Each file listed shows how many addresses it holds.
        Assert.Equal({"3", "2"}, form.lvEmailAddressFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
        Assert.Equal({"alice@a.lan", "bob@b.lan", "carol@c.lan"}, IO.File.ReadAllLines(target))
        Assert.Equal("3", form.txtEmails.Text)
        Assert.True(bar.Count > 1 AndAlso bar(0) < 100 AndAlso bar(bar.Count - 1) = 100)
    End Sub

    <Fact>
    Public Sub StartSaysWhatIsMissingAndAddWhatIsRepeated()
        Assert.Equal({"Please add address file"}, Messages(AddressOf form.cmdStart.PerformClick))
        Dim file As String = NewFile("alice@a.lan")
        Assert.Empty(AddFile(file))
        Assert.Equal({"File has already been loaded"}, AddFile(file))
        Assert.Equal(1, form.lvEmailAddressFiles.Items.Count)
        Assert.Equal({"Please specify file to save processed emails to"}, Messages(AddressOf form.cmdStart.PerformClick))
    End Sub

    <Fact>
    Public Sub StartShowsAFailedRunAndNoCount()
        AddFile(NewFile("alice@a.lan"))
        Dim target As String = Path.Combine(NewFile(), "all.txt")
        form.txtTargetFile.Text = target
        ' The copy into the missing folder fails, and the sort of the missing target would too.
        Dim shown As String() = Messages(AddressOf form.cmdStart.PerformClick)
        Assert.Single(shown)
        Assert.Contains(target, shown(0))
        Assert.Equal("", form.txtEmails.Text)
    End Sub

End Class
