using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Forms.Tests
{
    /// <summary>
    /// Drives a program's form through its controls under Mono's Windows Forms: the engine
    /// stand-in gets a folder of its own, and a notepad.exe on PATH keeps what it is shown.
    /// </summary>
    public abstract class FormDriver : IDisposable
    {
        private const BindingFlags Hidden = BindingFlags.NonPublic | BindingFlags.Instance;
        protected readonly string Dir = Path.Combine(Path.GetTempPath(), "forms-" + Guid.NewGuid().ToString("N"));
        protected Form Form;

        protected FormDriver()
        {
            Directory.CreateDirectory(Dir);
            Environment.SetEnvironmentVariable("TEXTRACT_DIR", Dir);
            Environment.SetEnvironmentVariable("TEXTRACT_SCREEN", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "screen.txt"));
            string notepad = Path.Combine(Dir, "notepad.exe");
            File.WriteAllText(notepad, "#!/bin/sh\ncp \"$1\" \"$0.shown.tmp\" && mv \"$0.shown.tmp\" \"$0.shown\"\n");
            System.Diagnostics.Process.Start("chmod", "+x " + notepad).WaitForExit();
            Environment.SetEnvironmentVariable("PATH", Dir + ":" + Environment.GetEnvironmentVariable("PATH"));
        }

        public void Dispose()
        {
            if (Form != null && !Form.IsDisposed)
            {
                Answer(() => Form.Dispose());
            }
            Directory.Delete(Dir, true);
        }

        protected T Get<T>(string name) where T : Control
        {
            return (T)Form.Controls.Find(name, true).Single();
        }

        protected void Click(string button)
        {
            Get<Button>(button).PerformClick();
        }

        /// <summary>
        /// Runs action while a timer answers each modal window: a message box is closed and its
        /// text kept; a file dialog is given the file pick and its Open button is pressed.
        /// </summary>
        protected static List<string> Answer(Action action, string pick = null)
        {
            List<string> messages = new List<string>();
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 50 };
            timer.Tick += delegate
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToArray())
                {
                    FieldInfo text = form.GetType().GetField("msgbox_text", Hidden);
                    FileDialog dialog = form.GetType().GetField("owner", Hidden)?.GetValue(form) as FileDialog;
                    if (text != null)
                    {
                        messages.Add((string)text.GetValue(form));
                        form.Close();
                    }
                    else if (dialog != null)
                    {
                        ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog)).Text = pick;
                        ((Button)typeof(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog)).PerformClick();
                    }
                }
            };
            timer.Start();
            try
            {
                action();
            }
            finally
            {
                timer.Stop();
            }
            return messages;
        }

        /// <summary>
        /// What notepad.exe was last given to show; WinExec does not wait for it.
        /// </summary>
        protected string Shown()
        {
            string shown = Path.Combine(Dir, "notepad.exe.shown");
            for (int i = 0; i < 100 && !File.Exists(shown); i++)
            {
                Thread.Sleep(50);
            }
            string text = File.ReadAllText(shown);
            File.Delete(shown);
            return text;
        }
    }
}
