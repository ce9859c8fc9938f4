using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Osadka.Tests
{
    // Answers the modal boxes (InputBox, MsgBox) that a click opens, as a user would: each box in
    // turn gets the next reply in its text box and is confirmed. Returns the boxes' captions.
    internal static class Dialogs
    {
        internal static List<string> Answer(Action click, params string[] replies)
        {
            var captions = new List<string>();
            var answered = new HashSet<Form>();
            var queue = new Queue<string>(replies);
            using (var timer = new Timer { Interval = 20 })
            {
                timer.Tick += (sender, e) =>
                {
                    foreach (Form box in Application.OpenForms.Cast<Form>().Where(form => form.Modal && answered.Add(form)).ToList())
                    {
                        captions.Add(box.Text);
                        TextBox text = box.Controls.OfType<TextBox>().FirstOrDefault();
                        if (text != null)
                        {
                            text.Text = queue.Dequeue();
                        }
                        box.DialogResult = DialogResult.OK;
                    }
                };
                timer.Start();
                click();
            }
            return captions;
        }
    }
}
