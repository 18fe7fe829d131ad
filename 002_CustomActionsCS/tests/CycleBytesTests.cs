/*
 * Tests drive the cycle bytes step only through its plug-in interfaces, running it over in-memory
 * streams. Processing adds the option value to every byte modulo 256, and the negated value undoes
 * it. A refused run reports a summary and writes nothing. One options panel is shared by all
 * instances and edits whichever step asked for it last. The listing instance carries the step's
 * identity but no options.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CustomActionsCS;
using JaldeDor.Batch.Core;
using Xunit;

public class CycleBytesTests
{
    /// <summary>
    /// The cast to the concrete options type is needed to reach Value.
    /// </summary>
    static iProcessingStep StepWithValue(short value)
    {
        iProcessingStep step = new aCycleBytes();
        ((aCycleBytesOptions)step.Options).Value = value;
        return step;
    }

    static ProcessingObject Run(iProcessingStep step, Stream input, MemoryStream output)
    {
        // The cast to iAction gives access to Process, whose returned object carries the flags and
        // summary that the tests check.
        return ((iAction)step).Process(new ProcessingObject { InputStream = input, OutputStream = output });
    }

    static byte[] Cycle(byte[] data, short value)
    {
        var output = new MemoryStream();
        // Asserting WasModified here stops a refused run from passing as a result.
        Assert.True(Run(StepWithValue(value), new MemoryStream(data), output).WasModified);
        return output.ToArray();
    }

    [Fact]
    public void MovesEveryByteWithWrapAroundAndBack()
    {
        // 250000 bytes cycle through 0 to 255 many times, so every value is shifted, including
        // those that wrap: 250 + 7 = 257 becomes 1.
        byte[] input = Enumerable.Range(0, 250000).Select(i => (byte)i).ToArray();

        byte[] moved = Cycle(input, 7);

        Assert.Equal(input.Select(b => (byte)((b + 7) % 256)), moved);
        // Shifting by -7 must restore the input: 1 - 7 = -6 wraps back to 250.
        Assert.Equal(input, Cycle(moved, -7));
    }

    [Fact]
    public void RefusesWithoutInputEmptyInputOrZeroValue()
    {
        // The three refusals are no input stream, a zero-length input and a value of 0.
        var cases = new[] { (StepWithValue(3), (Stream)null), (StepWithValue(3), new MemoryStream()), (StepWithValue(0), new MemoryStream(new byte[] { 1 })) };
        foreach (var (step, input) in cases)
        {
            var output = new MemoryStream();
            ProcessingObject result = Run(step, input, output);
            Assert.False(string.IsNullOrEmpty(result.ProcessingSummary));
            Assert.False(result.WasPerformedFully);
            Assert.Equal(0, output.Length);
        }
    }

    [Fact]
    public void SharedPanelShowsAndEditsTheAskingStepsValue()
    {
        iProcessingStep first = StepWithValue(4), second = StepWithValue(-9);
        var changed = new List<iProcessingStep>();
        first.OptionsChanged += (s, n) => changed.Add(s);
        second.OptionsChanged += (s, n) => changed.Add(s);

        // The panel shows the value of the step that requested it, here 4, and edits report that
        // step to OptionsChanged.
        UserControl panel = first.OptionsUI;
        NumericUpDown nud = panel.Controls.OfType<NumericUpDown>().Single();
        Assert.Equal(4, nud.Value);
        nud.Value = 12;
        Assert.Equal("Cycle bytes: 12", first.Options.Summary());
        Assert.Equal(new[] { first }, changed);

        // A second request returns the same control, now bound to the second step, so later edits
        // change only its value while the first keeps 12.
        Assert.Same(panel, second.OptionsUI);
        Assert.Equal(-9, nud.Value);
        nud.Value = 20;
        Assert.Equal("Cycle bytes: 12", first.Options.Summary());
        Assert.Equal("Cycle bytes: 20", second.Options.Summary());
        Assert.Equal(new[] { first, second }, changed);

        // With Silent set, edits no longer raise OptionsChanged, so the count stays at 2.
        second.Options.Silent = true;
        nud.Value = 21;
        Assert.Equal(2, changed.Count);
    }

    [Fact]
    public void VirtualInstanceListsTheStepWithoutOptions()
    {
        iProcessingStep listed = aCycleBytes.GetVirtualInstance(), step = new aCycleBytes();

        // The listing instance has no options but matches a real step's ID, group and type.
        Assert.Null(listed.Options);
        Assert.Equal(step.ID, listed.ID);
        Assert.Equal(ProcessingStepCategory.FileTools, listed.Group);
        Assert.Equal(ProcessingStepType.StreamAction, listed.Type);
    }
}
