// Stand-in for the application that loads step plug-ins: it lists the Cycle Bytes step, creates
// it, takes its value or shows its options panel, runs it over a file and reports the result.
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using JaldeDor.Batch.Core;
using CustomActionsCS;

static class CycleBytesHost
{
    [STAThread]
    static int Main(string[] args)
    {
        // INPUT and OUTPUT are required, and exit code 2 signals wrong usage.
        if (args.Length < 2)
        {
            Console.Error.WriteLine("usage: CycleBytesHost INPUT OUTPUT [VALUE]");
            return 2;
        }

        iProcessingStep listed = aCycleBytes.GetVirtualInstance();
        // The readable category name comes from the CategoryAttribute on the enum member named by
        // Group.
        string category = typeof(ProcessingStepCategory).GetField(listed.Group.ToString()).GetCustomAttribute<CategoryAttribute>().Category;
        Console.WriteLine("{0} [{1}]: {2}", listed.Name, category, listed.Description);

        iProcessingStep step = new aCycleBytes();
        // Each options change prints the new summary, for example "Cycle bytes: 12" while the
        // panel is edited.
        step.OptionsChanged += (sender, name) => Console.WriteLine(sender.Options.Summary());

        // With a VALUE argument the panel is skipped, and short.Parse throws on text outside the
        // short range.
        if (args.Length > 2)
            ((aCycleBytesOptions)step.Options).Value = short.Parse(args[2]);
        else
        {
            Form window = new Form { Text = step.Name };
            UserControl panel = step.OptionsUI;
            panel.Dock = DockStyle.Fill;
            window.Controls.Add(panel);
            // Application.Run blocks until the window closes, so the value chosen in the panel is
            // set before processing.
            Application.Run(window);
        }

        ProcessingObject result;
        // File.Create truncates an existing output, so a refused run leaves an empty file, and
        // both streams are closed before the result is read.
        using (Stream input = File.OpenRead(args[0]))
        using (Stream output = File.Create(args[1]))
            result = ((iAction)step).Process(new ProcessingObject { InputStream = input, OutputStream = output });

        // A refusal exits with 1 and a modified file with 0.
        if (!result.WasModified)
        {
            Console.WriteLine("Refused: {0} (performed fully: {1})", result.ProcessingSummary, result.WasPerformedFully);
            return 1;
        }
        Console.WriteLine("Wrote {0}", args[1]);
        return 0;
    }
}
