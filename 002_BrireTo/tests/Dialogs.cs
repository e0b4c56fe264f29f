using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

// The message boxes share one screen, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Answers the message boxes that a call opens with OK, one by one, and keeps each message. Under
/// Mono a message box is a form; the answers run from a timer, which ticks inside the boxes' loops.
/// </summary>
sealed class Dialogs : IDisposable
{
    public readonly List<string> Shown = new List<string>();
    private readonly Timer timer = new Timer { Interval = 50 };
    private Form lastForm;

    public Dialogs()
    {
        timer.Tick += Answer;
        timer.Start();
    }

    private void Answer(object sender, EventArgs e)
    {
        Form top = Application.OpenForms.Cast<Form>().LastOrDefault(form => form.Modal && form.Visible);
        if (top == null || top == lastForm) return;
        lastForm = top;
        FieldInfo message = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
        Shown.Add((string)message.GetValue(top));
        top.BeginInvoke(new Action(() => top.DialogResult = DialogResult.OK));
    }

    public void Dispose() { timer.Dispose(); }
}
