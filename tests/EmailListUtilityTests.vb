''' <summary>The Email List Utility's job: merge address files, sort them and drop duplicates.</summary>
Public Class EmailListUtilityTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New Email_List_Utility.frmTools()

    Public Sub New()
        Directory.CreateDirectory(dir)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Writes an address file and lists it, as Add does with the file chosen.</summary>
    Private Sub AddFile(ByVal name As String, ByVal ParamArray addresses As String())
        Dim file As String = Path.Combine(dir, name)
        IO.File.WriteAllLines(file, addresses)
        form.lvEmailAddressFiles.Items.Add(New ListViewItem(file, 0))
    End Sub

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
        AddFile("a.txt", "carol@c.lan", "alice@a.lan", "carol@c.lan")
        AddFile("b.txt", "bob@b.lan", "alice@a.lan")
        form.txtTargetFile.Text = Path.Combine(dir, "all.txt")
        form.chkRemoveDups.Checked = True
        form.chkSortAsc.Checked = True
        Dim bar As New List(Of Integer)
        AddHandler form.SortSol1.SortPercentage, Sub(s, e) bar.Add(form.ProgressBar1.Value)

        Assert.Equal({"Finished Processing Emails!"}, Messages(AddressOf form.cmdStart.PerformClick))
        Assert.Equal({"alice@a.lan", "bob@b.lan", "carol@c.lan"}, IO.File.ReadAllLines(form.txtTargetFile.Text))
        Assert.Equal("3", form.txtEmails.Text)
        Assert.True(bar.Count > 1 AndAlso bar(0) < 100 AndAlso bar(bar.Count - 1) = 100)
    End Sub

    <Fact>
    Public Sub StartWithoutFileOrTargetSaysWhatIsMissing()
        Assert.Equal({"Please add address file"}, Messages(AddressOf form.cmdStart.PerformClick))
        AddFile("a.txt", "alice@a.lan")
        Assert.Equal({"Please specify file to save processed emails to"}, Messages(AddressOf form.cmdStart.PerformClick))
    End Sub

End Class
