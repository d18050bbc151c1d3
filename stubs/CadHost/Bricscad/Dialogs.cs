// Part of the CAD host's stand-in: where the host has a user to answer its windows, the stand-in answers them from
// lines of input (the host runner's typed lines, or a test's). Not part of the host's API: the runner and tests set
// Bricscad.ApplicationServices.Application.DialogDriver (e.g. to CadHost.Dialogs.Drive) and every modal window then
// shown (message boxes, file and folder dialogs, forms shown with ShowDialog or ShowModalDialog) is handed to it.
//
// Answers, one line each: a message box clicks the button of that caption (empty = its default button); a file dialog
// takes a path, a folder dialog a folder (empty or *cancel* = Cancel); a form takes name=value (fills the control and
// runs its Leave and Validated handlers, as tabbing out does; on a tab control it selects the tab by text, name or
// index), a control's or menu item's name (clicks it), ? (lists them) or an empty line (closes the form: Cancel).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Bricscad.EditorInput;

namespace CadHost
{
    public static class Dialogs
    {
        const BindingFlags AnyInstance = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
        [ThreadStatic] static Timer watch;
        static readonly HashSet<Form> handed = new HashSet<Form>();

        /// <summary>Starts watching this thread's windows: each modal form newly shown goes to the dialog driver once
        /// (the timer also fires inside modal loops).</summary>
        internal static void Watch()
        {
            if (watch != null) return;
            watch = new Timer { Interval = 100 };
            watch.Tick += (s, e) =>
            {
                var driver = Bricscad.ApplicationServices.Application.DialogDriver;
                if (driver == null) return;
                foreach (var f in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (!f.Visible || !f.Modal || !handed.Add(f)) continue;
                    EventHandler hidden = null;
                    hidden = (o, a) => { if (!f.Visible) { handed.Remove(f); f.VisibleChanged -= hidden; } };
                    f.VisibleChanged += hidden;
                    f.BeginInvoke(new Action(() => { if (f.Visible && !f.IsDisposed) driver(f); }));
                }
            };
            watch.Start();
        }

        /// <summary>A driver reading its answers with Editor.ReadAnswer (queued text, then the input reader) until the
        /// window closes.</summary>
        public static void Drive(Form form)
        {
            if (form.IsDisposed || !form.Visible) return;
            var line = Editor.ReadAnswer(Prompt(form));
            if (Answer(form, line) && !form.IsDisposed) form.BeginInvoke(new Action(() => Drive(form)));
        }

        /// <summary>What the window asks: a message box shows its text and buttons.</summary>
        public static string Prompt(Form form)
        {
            var common = Owner(form);
            if (IsMessageBox(form))
                return "Message \"" + Field(form, "msgbox_text") + "\" [" + string.Join("/", Buttons(form).Select(b => b.Text.Replace("&", ""))) + "]";
            if (common is FileDialog) return "File dialog " + form.Text + " (path)";
            if (common is FolderBrowserDialog) return "Folder dialog " + form.Text + " (folder)";
            return "Dialog " + form.Name + " (" + form.Text + ")";
        }

        /// <summary>Applies one answer line (null = end of input, taken as a cancel) to the window; true while the window
        /// stays open for more answers.</summary>
        public static bool Answer(Form form, string line)
        {
            bool cancel = string.IsNullOrEmpty(line) || string.Equals(line, Editor.CancelWord, StringComparison.OrdinalIgnoreCase);
            var common = Owner(form);
            if (IsMessageBox(form))
            {
                var buttons = Buttons(form).ToList();
                Button Named(string caption) => buttons.FirstOrDefault(b => string.Equals(b.Text.Replace("&", ""), caption, StringComparison.OrdinalIgnoreCase));
                var btn = line == "" ? null : line == null || line == Editor.CancelWord ? Named("Cancel") : Named(line);
                if (btn == null && !cancel) { Editor.Output.WriteLine("No button " + line + "."); return true; }
                if (btn == null)   // the default button: first, second or third
                {
                    var all = Field(form, "buttons") as Button[];
                    int i = ((int)(MessageBoxDefaultButton)Field(form, "msgbox_default")) >> 8;
                    btn = all != null && i < all.Length && all[i] != null ? all[i] : buttons.First();
                }
                btn.PerformClick();
                return false;
            }
            if (common is FileDialog || common is FolderBrowserDialog)
            {
                if (cancel) { form.DialogResult = DialogResult.Cancel; return false; }
                var path = Path.GetFullPath(line);
                if (common is FolderBrowserDialog fb) { fb.SelectedPath = path; form.DialogResult = DialogResult.OK; return false; }
                ((ComboBox)Field(common, "fileNameComboBox")).Text = path;
                ((Button)Field(common, "openSaveButton")).PerformClick();
                return Open(form);
            }
            if (cancel)
            {
                if (form.DialogResult == DialogResult.None) form.DialogResult = DialogResult.Cancel;
                form.Close();
                return false;
            }
            try
            {
                if (line == "?")
                {
                    foreach (var c in All(form))
                        Editor.Output.WriteLine("  " + c.Name + " " + c.GetType().Name + " \"" + c.Text + "\"" + (c.Enabled ? "" : " (disabled)"));
                    foreach (var m in MenuItems(form))
                        Editor.Output.WriteLine("  " + m.Name + " menu \"" + m.Text + "\"" + (m.Enabled ? "" : " (disabled)"));
                }
                else
                {
                    int eq = line.IndexOf('=');
                    var name = (eq < 0 ? line : line.Substring(0, eq)).Trim();
                    var c = All(form).FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                    var item = c == null && eq < 0 ? MenuItems(form).FirstOrDefault(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase)) : null;
                    if (item != null) item.PerformClick();
                    else if (c == null) Editor.Output.WriteLine("No control " + name + " on " + form.Name + ".");
                    else if (eq < 0) Click(c);
                    else SetValue(c, line.Substring(eq + 1));
                }
            }
            catch (Exception ex)
            {
                while (ex is TargetInvocationException && ex.InnerException != null) ex = ex.InnerException;
                Editor.Output.WriteLine("Dialog action failed: " + ex.Message);
            }
            return Open(form);
        }

        static bool Open(Form form) => !form.IsDisposed && form.Visible && (!form.Modal || form.DialogResult == DialogResult.None);

        static object Field(object o, string name)
        {
            for (var t = o.GetType(); t != null; t = t.BaseType)
            {
                var f = t.GetField(name, AnyInstance);
                if (f != null) return f.GetValue(o);
            }
            return null;
        }
        static bool IsMessageBox(Form f) => f.GetType().Name == "MessageBoxForm";
        static IEnumerable<Button> Buttons(Form f) => (Field(f, "buttons") as Button[])?.Where(b => b != null) ?? All(f).OfType<Button>();
        /// <summary>The common dialog (file, folder, ...) a window belongs to, or null.</summary>
        static CommonDialog Owner(Form f) => Field(f, "owner") as CommonDialog;

        /// <summary>The controls of a window, nested ones included.</summary>
        public static IEnumerable<Control> All(Control parent)
        {
            foreach (Control c in parent.Controls) { yield return c; foreach (var x in All(c)) yield return x; }
        }

        /// <summary>The menu items of the window's menu and tool strips (a name clicks them too).</summary>
        static IEnumerable<ToolStripItem> MenuItems(Form form)
        {
            IEnumerable<ToolStripItem> Tree(ToolStripItemCollection items) =>
                items.Cast<ToolStripItem>().SelectMany(i => new[] { i }.Concat(i is ToolStripDropDownItem d ? Tree(d.DropDownItems) : Enumerable.Empty<ToolStripItem>()));
            return All(form).OfType<ToolStrip>().SelectMany(t => Tree(t.Items));
        }

        static void Click(Control c)
        {
            if (!c.Visible || !c.Enabled) Editor.Output.WriteLine(c.Name + " is " + (c.Enabled ? "hidden" : "disabled") + ": a click does nothing.");
            if (c is Button b) b.PerformClick();
            else if (c is RadioButton r) r.PerformClick();
            else if (c is CheckBox cb) cb.Checked = !cb.Checked;
            else typeof(Control).GetMethod("OnClick", AnyInstance).Invoke(c, new object[] { EventArgs.Empty });
        }

        static void SetValue(Control c, string v)
        {
            bool on = v == "1" || v.Equals("true", StringComparison.OrdinalIgnoreCase);
            switch (c)
            {
                case CheckBox cb: cb.Checked = on; break;
                case RadioButton rb: rb.Checked = on; break;
                case NumericUpDown n: n.Value = decimal.Parse(v, CultureInfo.InvariantCulture); break;
                case ListBox lb: { int i = lb.FindStringExact(v); if (i < 0) throw new ArgumentException("no item " + v); lb.SelectedIndex = i; break; }
                case ComboBox co: { int i = co.FindStringExact(v); if (i >= 0) co.SelectedIndex = i; else co.Text = v; break; }
                case TabControl tc:
                    tc.SelectedTab = tc.TabPages.Cast<TabPage>().FirstOrDefault(p => string.Equals(p.Text, v, StringComparison.OrdinalIgnoreCase) || string.Equals(p.Name, v, StringComparison.OrdinalIgnoreCase))
                                     ?? tc.TabPages[int.Parse(v, CultureInfo.InvariantCulture)];
                    break;
                default: c.Text = v; break;
            }
            // as typing and then tabbing out: the control's Leave and Validated handlers run
            foreach (var m in new[] { "OnLeave", "OnValidated" })
                typeof(Control).GetMethod(m, AnyInstance).Invoke(c, new object[] { EventArgs.Empty });
        }
    }
}
