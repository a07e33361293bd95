using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace CSharpPluginTests
{
    /// <summary>Answers modal forms from a timer on the test's own thread, and reads their controls.</summary>
    public static class Dialogs
    {
        /// <summary>Runs show, answering the first modal T it opens once T is the newest form shown (with that caption, if given); a failed answer cancels T and is rethrown.</summary>
        public static void Answer<T>(Action<T> answer, Action show, string caption = null) where T : Form
        {
            Exception failure = null;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                var form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible) as T;
                if (form != null && (caption == null || form.Text == caption))
                {
                    timer.Dispose();
                    try
                    {
                        answer(form);
                    }
                    catch (Exception ex)
                    {
                        failure = ex;
                        form.DialogResult = DialogResult.Cancel;
                    }
                }
            };
            timer.Start();
            show();
            timer.Dispose();
            if (failure != null)
            {
                throw new Exception("Answering " + typeof(T).Name + " failed", failure);
            }
        }

        /// <summary>A private field of a form or control, such as a designer's control.</summary>
        public static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }
    }
}
