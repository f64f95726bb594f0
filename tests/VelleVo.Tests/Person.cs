using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace VelleVo.Tests
{
    /// <summary>
    /// Acts on the modal forms the code opens, as a person would. Each message box is read (its text kept in
    /// Messages) and answered: with the next of Answers when one is queued, else Yes where the box asks, else OK.
    /// A file dialog gets the next of FilesToOpen typed in (or is cancelled). The acts queued with On(form type)
    /// are done one at a time on that form while no box is open over it.
    /// </summary>
    internal sealed class Person : IDisposable
    {
        public readonly List<string> Messages = new List<string>();
        public readonly Queue<string> Answers = new Queue<string>();
        public readonly Queue<string> FilesToOpen = new Queue<string>();
        private readonly List<KeyValuePair<string, Action<Form>>> acts = new List<KeyValuePair<string, Action<Form>>>();
        // Mono does not fire a timer again while its tick runs: the boxes opened during an act are answered by the other timer.
        private readonly Timer boxes = new Timer { Interval = 50 };
        private readonly Timer watch = new Timer { Interval = 50 };
        private readonly DateTime started = DateTime.Now;
        private bool busy;
        public bool TimedOut;

        public Person()
        {
            boxes.Tick += Answer;
            boxes.Start();
            watch.Tick += Act;
            watch.Start();
        }

        /// <summary>Queues an act on the form of that type, done once the form shows.</summary>
        public Person On(string formType, Action<Form> act)
        {
            acts.Add(new KeyValuePair<string, Action<Form>>(formType, act));
            return this;
        }

        private void Answer(object sender, EventArgs e)
        {
            List<Form> open = Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList();
            if ((DateTime.Now - started).TotalSeconds > 90)
            {
                TimedOut = true;
                foreach (Form f in open) f.Close();
                return;
            }
            foreach (Form f in open)
            {
                switch (f.GetType().Name)
                {
                    case "MessageBoxForm":
                        AnswerBox(f);
                        return;
                    case "DialogForm":
                        AnswerFileDialog(f);
                        return;
                }
            }
        }

        private void Act(object sender, EventArgs e)
        {
            List<Form> open = Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList();
            if (busy || acts.Count == 0 || TimedOut) return;
            Form top = open.LastOrDefault();
            if (top == null || top.GetType().Name != acts[0].Key || !Shown(top)) return;
            Action<Form> next = acts[0].Value;
            acts.RemoveAt(0);
            busy = true;
            try { next(top); }
            finally { busy = false; }
        }

        /// <summary>Whether the form has loaded and shown (Mono keeps this in the form's shown_raised).</summary>
        private static bool Shown(Form f)
        {
            FieldInfo shown = typeof(Form).GetField("shown_raised", BindingFlags.NonPublic | BindingFlags.Instance);
            return shown == null || (bool)shown.GetValue(f);
        }

        private void AnswerBox(Form box)
        {
            FieldInfo text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
            Messages.Add((string)text.GetValue(box));
            List<Button> buttons = box.Controls.OfType<Button>().ToList();
            string wanted = Answers.Count > 0 ? Answers.Dequeue() : buttons.Any(b => Caption(b) == "Yes") ? "Yes" : "OK";
            Button press = buttons.FirstOrDefault(b => Caption(b) == wanted);
            if (press != null) press.PerformClick(); else box.Close();
        }

        private static string Caption(Button b) { return b.Text.Replace("&", ""); }

        private void AnswerFileDialog(Form dialog)
        {
            List<Button> buttons = dialog.Controls.OfType<Button>().ToList();
            if (FilesToOpen.Count == 0)
            {
                buttons.First(b => b.Text == "Cancel").PerformClick();
                return;
            }
            dialog.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = FilesToOpen.Dequeue();
            buttons.First(b => b.Text == "Open" || b.Text == "Save").PerformClick();
        }

        /// <summary>Lets the form's queued events run, as they would between a person's acts.</summary>
        public static void Settle()
        {
            for (int i = 0; i < 5; i++) Application.DoEvents();
        }

        public static T Find<T>(Control form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }

        public void Dispose()
        {
            watch.Stop();
            watch.Dispose();
            boxes.Stop();
            boxes.Dispose();
            Assert.False(TimedOut, "A form was left open: " + string.Join(" | ", Messages));
        }
    }
}
