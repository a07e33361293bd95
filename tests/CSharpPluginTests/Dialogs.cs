using System;
using System.Linq;
using System.Windows.Forms;

namespace CSharpPluginTests
{
    /// <summary>Answers the next modal form of a type, from a timer on the test's own thread.</summary>
    public static class Dialogs
    {
        public static void Answer<T>(Action<T> answer) where T : Form
        {
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                var form = Application.OpenForms.OfType<T>().LastOrDefault(f => f.Visible);
                if (form != null)
                {
                    timer.Dispose();
                    answer(form);
                }
            };
            timer.Start();
        }
    }
}
