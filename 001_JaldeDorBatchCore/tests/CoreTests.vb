''' <summary>
''' Tests pin down how ProcessingObject records a step result and swaps its streams, how
''' ConditionLogic renders as symbols and as text, and how LayerInfo selects regions through
''' multiRegions and multiIndex. Each test builds fresh objects, so they share no state and may run
''' in any order.
''' </summary>
Public Class CoreTests

    <Fact>
    Public Sub SwapStreamsAndReturnRecordsResultAndKeepsOrSwapsStreams()
        Dim input As New IO.MemoryStream(), output As New IO.MemoryStream()
        Dim po As New ProcessingObject() With {.InputStream = input, .OutputStream = output}

        ' With aSwapStreams False, only the summary and success flag change, and the same object
        ' comes back so the call can be chained.
        Assert.Same(po, po.SwapStreamsAndReturn("refused", False, False))
        Assert.Equal("refused", po.ProcessingSummary)
        Assert.False(po.WasPerformedFully)
        Assert.Same(input, po.InputStream)
        Assert.Same(output, po.OutputStream)

        ' The swap exchanges references, so the former output stream becomes the one the next step
        ' reads.
        po.SwapStreamsAndReturn("done", True, True)
        Assert.True(po.WasPerformedFully)
        Assert.Same(output, po.InputStream)
        Assert.Same(input, po.OutputStream)
    End Sub

    <Fact>
    Public Sub ConditionLogicNotation()
        Dim logic As New ConditionLogic()
        Assert.Equal("∨", logic.ToString())
        Assert.Equal("OR", logic.GroupDescription)

        logic.Negate = True
        logic.NegateGroupOperator = True
        logic.GroupOperator = ConditionLogicOperator.AND
        ' With both negations set, the AND symbol is expected between two negation marks, and the
        ' description reads NOT AND.
        Assert.Equal("¬∧¬", logic.ToString())
        Assert.Equal("NOT AND", logic.GroupDescription)

        logic.GroupOperator = CType(7, ConditionLogicOperator)
        ' For the operator cast from 7, the symbol is expected to drop out and leave only the two
        ' negation marks, while the description reads NOT XOR.
        Assert.Equal("¬¬", logic.ToString())
        Assert.Equal("NOT XOR", logic.GroupDescription)
    End Sub

    <Fact>
    Public Sub LayerInfoRegions()
        Dim info As New LayerInfo()
        Assert.Null(info.CurrentRegion)
        Assert.False(info.IsMulti)

        Dim one As New LayerRegion(), two As New LayerRegion()
        info.multiRegions = New List(Of LayerRegion) From {one}
        Assert.Same(one, info.CurrentRegion)
        ' A single region is current but does not count as multi.
        Assert.False(info.IsMulti)

        info.multiRegions.Add(two)
        info.multiIndex = 1
        Assert.Same(two, info.CurrentRegion)
        Assert.True(info.IsMulti)
        ' Two regions give a last index of 1, one less than the count.
        Assert.Equal(1, info.MultiLastIndex)

        info.multiIndex = 2
        ' An index past the end is expected to yield Nothing rather than throw.
        Assert.Null(info.CurrentRegion)
    End Sub

    <Fact>
    Public Sub ValueReturnsWhatWasAssigned()
        Dim v As New Value(Of Integer)()
        v.a = 42
        Assert.Equal(42, v.a)
    End Sub

End Class
