''' <summary>
''' The plug-in contract's filter list, as ITaskPilotData.GetItems receives it.
''' </summary>
<TestFixture()> _
Public Class PluginContractTests

    <Test()> _
    Public Sub AddRangeOfItselfAppendsEachItemOnce()
        Dim filters As New QUAVELOR.TaskPilotPlugin.FilterItemCollection()
        Dim first As New QUAVELOR.TaskPilotPlugin.FilterItem()
        first.PrivateMemberName = "_ParentUID"
        filters.Add(first)
        filters.Add(New QUAVELOR.TaskPilotPlugin.FilterItem())
        ' AddRange is given the collection itself, so it appends the two items it held when called
        ' and no more, which gives four entries with first again at index 2.
        filters.AddRange(filters)
        Assert.AreEqual(4, filters.Count)
        Assert.AreSame(first, filters(2))
        ' A FilterItem with only PrivateMemberName set filters by EqualTo, which Stored in the job
        ' tests relies on when it sets only the member name and value.
        Assert.AreEqual(QUAVELOR.TaskPilotPlugin.eFilterConstrainType.EqualTo, filters(2).FilterType)
    End Sub

End Class
