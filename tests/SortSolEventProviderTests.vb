Imports System.Runtime.InteropServices
Imports SORTSOLXLib

''' <summary>SORTSOLXLib's event provider over the stand-in SortSol control, found as the runtime
''' finds it: through the ComEventInterface attribute of _DSortSolEvents_Event.</summary>
Public Class SortSolEventProviderTests
    Implements IDisposable

    ''' <summary>
    ''' The list file is both the profile's InputFile and its OutputFile, so each Sort rewrites it
    ''' in place. Dispose deletes it.
    ''' </summary>
    Private ReadOnly file As String = Path.GetTempFileName()
    Private ReadOnly control As New AxSORTSOLXLib.SortSolControl()
    Private ReadOnly events As _DSortSolEvents_Event
    Private ReadOnly heard As New List(Of String)

    Public Sub New()
        ' The two addresses are out of ascending order, so the sort has work to do.
        IO.File.WriteAllLines(file, {"carol@c.lan", "alice@a.lan"})
        Dim profile As String = Path.GetTempFileName()
        ' The profile sorts on one ascending Generic key. It is deleted as soon as LoadProfile
        ' returns, so the tests rely on the control having read it by then.
        IO.File.WriteAllText(profile, "InputFile(" & file & ") OutputFile(" & file & ") KEY(Generic,ASC,1,0,0)")
        control.LoadProfile(profile)
        IO.File.Delete(profile)
        Dim names As ComEventInterfaceAttribute = CType(Attribute.GetCustomAttribute(GetType(_DSortSolEvents_Event), GetType(ComEventInterfaceAttribute)), ComEventInterfaceAttribute)
        ' Activator passes the control as the provider's only constructor argument. The cast back
        ' to the event interface makes every AddHandler below go through that provider.
        events = CType(Activator.CreateInstance(names.EventProvider, control), _DSortSolEvents_Event)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub EachEventReachesItsHandler()
        AddHandler events.BeginSortPhase, Sub(t) heard.Add("BeginSortPhase")
        AddHandler events.SortPercentage, Sub(p) heard.Add("SortPercentage")
        AddHandler events.FinishSortPhase, Sub() heard.Add("FinishSortPhase")
        AddHandler events.BeginMergePhase, Sub() heard.Add("BeginMergePhase")
        AddHandler events.MergePercentage, Sub(p) heard.Add("MergePercentage")
        AddHandler events.FinishMergePhase, Sub() heard.Add("FinishMergePhase")
        AddHandler events.FinishedSort, Sub() heard.Add("FinishedSort")
        control.Sort()
        ' Only presence is checked, not order or count, so the percentage events may fire any
        ' number of times above zero.
        For Each name As String In {"BeginSortPhase", "SortPercentage", "FinishSortPhase", "BeginMergePhase", "MergePercentage", "FinishMergePhase", "FinishedSort"}
            Assert.Contains(name, heard)
        Next
    End Sub

    <Fact>
    Public Sub AHandlerAddedTwiceIsReachedTwiceAndRemovedOncePerRemoval()
        ' One delegate instance is kept so that the same handler can be added twice and then
        ' removed by equality.
        Dim finished As _DSortSolEvents_FinishedSortEventHandler = Sub() heard.Add("FinishedSort")
        ' Another sink keeps the connection point: releasing it takes a COM host.
        AddHandler events.BeginSortPhase, Sub(t) heard.Add("BeginSortPhase")
        AddHandler events.FinishedSort, finished
        AddHandler events.FinishedSort, finished
        Dim reached As New List(Of Integer)
        For i As Integer = 1 To 3
            heard.Clear()
            control.Sort()
            reached.Add(heard.FindAll(Function(h) h = "FinishedSort").Count)
            ' Each pass removes one registration after its sort. The counts run 2, then 1, then 0,
            ' and the third RemoveHandler finds nothing left to remove.
            RemoveHandler events.FinishedSort, finished
        Next
        Assert.Equal({2, 1, 0}, reached)
    End Sub

End Class
