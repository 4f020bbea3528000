/*
 * Closes message boxes during a test: a Windows Forms timer ticks every 50 ms while the modal box
 * pumps messages, finds each box by its runtime class name, reads its text from a private field by
 * reflection and closes it. Test parallelization is turned off for the whole assembly.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Funcion.Tests
{
    /// <summary>Closes each message box that the code opens on the test's thread and keeps its text.</summary>
    sealed class Dialogos : IDisposable
    {
        public readonly List<string> Textos = new List<string>();
        private readonly Timer timer = new Timer { Interval = 50 };

        public Dialogos()
        {
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToList())
                {
                    Textos.Add((string)f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    f.Close();
                }
            };
            timer.Start();
        }

        public void Dispose() { timer.Dispose(); }
    }
}
