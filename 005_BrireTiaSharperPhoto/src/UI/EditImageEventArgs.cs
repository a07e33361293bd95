/*
 * Event data carrying one editor path, fixed at construction; the shared Empty instance holds an
 * empty string.
 */
using System;

namespace BrireTia.SharperPhoto.UI
{
    public class EditImageEventArgs:EventArgs
    {
        public string EditorPath { get; private set; }

        public static readonly EditImageEventArgs Empty = new EditImageEventArgs(string.Empty);

        public EditImageEventArgs(string path)
        {
            this.EditorPath = path;
        }

    }
}
