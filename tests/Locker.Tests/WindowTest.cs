using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>Each test ends by closing the windows it opened.</summary>
public abstract class WindowTest : IDisposable
{
    public virtual void Dispose()
    {
        foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
        {
            form.Dispose();
        }
        // Closing the main window calls Application.Exit, whose quit message would end the next message box at once.
        Application.DoEvents();
    }

    /// <summary>Runs the action, answering each message box it shows; returns how many it showed.</summary>
    internal static int AnswerMessageBoxes(Action action)
    {
        int shown = 0;
        using (Timer timer = new Timer { Interval = 100 })
        {
            timer.Tick += delegate
            {
                foreach (Form box in Application.OpenForms.Cast<Form>().Where(form => form.Modal).ToList())
                {
                    shown++;
                    box.Close();
                }
            };
            timer.Start();
            action();
        }
        return shown;
    }
}
