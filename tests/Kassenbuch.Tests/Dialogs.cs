using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Kassenbuch.Tests
{
    /// <summary>
    /// Answers the modal windows a job opens (message boxes, file and folder dialogs, the program's
    /// own dialogs), one step per window in the order they come, as a user would; a window no step
    /// is left for is cancelled. Mono's dialogs are forms, so a timer of the UI thread finds them.
    /// </summary>
    sealed class Dialogs : IDisposable
    {
        private readonly Queue<Action<Form>> steps;
        private readonly HashSet<Form> done = new HashSet<Form>();
        private readonly Timer timer = new Timer { Interval = 100 };
        public readonly List<string> Seen = new List<string>();

        public Dialogs(params Action<Form>[] steps)
        {
            this.steps = new Queue<Action<Form>>(steps);
            timer.Tick += Tick;
            timer.Start();
        }

        private void Tick(object sender, EventArgs e)
        {
            Form form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible && !done.Contains(f));
            if (form == null) return;
            done.Add(form);
            FieldInfo message = form.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
            Seen.Add(form.Text + ": " + (message != null ? message.GetValue(form) : string.Join(" ", All(form).OfType<Label>().Select(l => l.Text))));
            Action<Form> step = steps.Count > 0 ? steps.Dequeue() : Click("Cancel");
            form.BeginInvoke((Action)(() => step(form)));
        }

        public void Dispose()
        {
            timer.Dispose();
        }

        public static IEnumerable<Control> All(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                yield return c;
                foreach (Control d in All(c)) yield return d;
            }
        }

        /// <summary>Clicks the button with this text (Mono's message boxes: Yes, No, OK, Cancel).</summary>
        public static Action<Form> Click(string text)
        {
            return f =>
            {
                Button button = All(f).OfType<Button>().FirstOrDefault(b => b.Text.Replace("&", "") == text);
                if (button != null) button.PerformClick(); else f.Close();
            };
        }

        /// <summary>Types the file name into a file dialog and opens it.</summary>
        public static Action<Form> File(string path)
        {
            return f =>
            {
                All(f).OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                Click("Open")(f);
            };
        }

        /// <summary>Works on one of the program's own dialogs.</summary>
        public static Action<Form> On<T>(Action<T> action) where T : Form
        {
            return f => action((T)f);
        }

        public static T Get<T>(object owner, string field)
        {
            return (T)owner.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        public static void Call(object owner, string method, params object[] args)
        {
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
        }
    }
}
