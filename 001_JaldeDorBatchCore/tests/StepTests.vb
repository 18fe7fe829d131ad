''' <summary>
''' A step, its options and its editor, written as a plug-in writes them.
''' </summary>
<Serializable()> _
Public Class LevelOptions
    Inherits ProcessingStepOptionsBase

    Private _Level As Integer
    Public Property Level As Integer
        Get
            Return _Level
        End Get
        Set(value As Integer)
            _Level = value
            ' The event is raised after the value is stored, so handlers read the new value; with
            ' Silent True the value changes without notifying anyone.
            If Not Silent Then RaiseOptionsChanged(Me, "Level")
        End Set
    End Property

    Public Overrides Function Summary(Optional aShort As Boolean = True) As String
        ' aShort is ignored, so both forms give, for example, "Level 3".
        Return "Level " & _Level
    End Function
End Class

Public Class LevelOptionsUI
    Inherits UserControl
    Implements iOptionsUI

    ''' <summary>
    ''' Keeps the last options handed to Prepare, so a test can see which step's options the editor
    ''' is bound to.
    ''' </summary>
    Public Prepared As ProcessingStepOptionsBase

    Public Sub Prepare(ByRef aOptions As ProcessingStepOptionsBase) Implements iOptionsUI.Prepare
        Prepared = aOptions
    End Sub
End Class

Public Class LevelStep
    Inherits ProcessingStepBase

    Public Sub New()
        ' The options and editor types let the base class create both instances, while the texts
        ' supply the names and description that the tests read back.
        MyBase.New(GetType(LevelOptions), GetType(LevelOptionsUI), "test_level", "Level Step", "Sets a level.", ProcessingStepCategory.Misc, Color.Red)
    End Sub
End Class

Public Class StepTests

    ''' <summary>
    ''' Returns the live list, so names raised after this call still land in it; the handler stays
    ''' attached to the step.
    ''' </summary>
    Private Function Changes(aStep As iProcessingStep) As List(Of String)
        Dim names As New List(Of String)
        AddHandler aStep.OptionsChanged, Sub(s, n) names.Add(n)
        Return names
    End Function

    <Fact>
    Public Sub StepCreatesItsOptionsAndRaisesTheirChanges()
        Dim s As New LevelStep()
        Assert.Equal("Level Step", s.ShortName)
        Assert.Equal("Sets a level.", s.ShortDescription)
        Assert.True(s.HasOptions)
        Dim names = Changes(s)

        ' A change made on the options object created by the step must surface once through the
        ' step's own event, carrying the property name.
        CType(s.Options, LevelOptions).Level = 3

        Assert.Equal({"Level"}, names)
    End Sub

    <Fact>
    Public Sub VirtualizedStepHasNoOptions()
        ' CreateVirtualized is shared across all steps, so the Finally block restores it;
        ' otherwise later tests would build steps without options.
        ProcessingStepBase.CreateVirtualized = True
        Try
            Dim s As New LevelStep()
            Assert.Null(s.Options)
            ' HasOptions is expected to stay True even though no options instance was created.
            Assert.True(s.HasOptions)
        Finally
            ProcessingStepBase.CreateVirtualized = False
        End Try
    End Sub

    <Fact>
    Public Sub ReplacedOptionsNoLongerReachTheStep()
        Dim s As New LevelStep()
        Dim old = CType(s.Options, LevelOptions)
        Dim replacement As New LevelOptions()
        Dim names = Changes(s)

        ' After the replacement, changes on the old instance must reach no handler, and only the
        ' replacement's changes are reported.
        s.Options = replacement
        old.Level = 5
        Assert.Empty(names)
        replacement.Level = 6

        Assert.Same(replacement, s.Options)
        Assert.Equal({"Level"}, names)
    End Sub

    <Fact>
    Public Sub StepsOfOneEditorTypeShareTheEditor()
        Dim first As New LevelStep()
        Dim second As New LevelStep()

        ' Both steps are expected to hand out one editor instance, prepared with the options of
        ' whichever step asked last.
        Dim ui1 = first.OptionsUI
        Dim ui2 = second.OptionsUI

        Assert.Same(ui1, ui2)
        Assert.Same(second.Options, CType(ui2, LevelOptionsUI).Prepared)
    End Sub

End Class
