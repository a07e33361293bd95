// A small stand-in for the WLWPluginBase helper library, which can't be had here: the one lookup
// that part 005 calls. Instead of walking native child windows it walks the managed controls under
// the handle for the first one whose type name ends in PostEditorMainControl.
using System;
using System.Windows.Forms;

namespace WLWPluginBase.Win32
{
    public static class Win32EnumWindows
    {
        public static Control getPostEditorMainControlFromHandleRecursive(IntPtr handle)
        {
            return Find(Control.FromHandle(handle));
        }

        private static Control Find(Control control)
        {
            if (control == null || control.GetType().Name.EndsWith("PostEditorMainControl", StringComparison.OrdinalIgnoreCase))
            {
                return control;
            }

            foreach (Control child in control.Controls)
            {
                Control found = Find(child);
                if (found != null)
                {
                    return found;
                }
            }

            return null;
        }
    }
}
