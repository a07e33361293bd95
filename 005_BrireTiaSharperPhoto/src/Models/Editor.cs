/*
 * Plain serializable data holder for an editor entry: a location and a name, set together by the
 * two-argument constructor or one at a time, plus an optional Icon.
 */
using System;
using System.Drawing;

namespace BrireTia.SharperPhoto.Models
{
    [Serializable()]
    public class Editor
    {
        public Editor()
        {
        }

        public Editor(string location, string name)
        {
            this.Location = location;
            this.Name = name;
        }

        public string Location { get; set; }

        public string Name { get; set; }

        public Icon Icon { get; set; }
    }
}
