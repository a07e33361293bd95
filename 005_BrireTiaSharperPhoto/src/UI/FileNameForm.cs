/*
 * Builds a fixed-layout dialog with a bordered, zoomed picture preview above a file-name box and
 * OK/Cancel buttons. Picture is exposed for the caller to fill, and FileName reads and writes the
 * text box.
 */
using System.Drawing;
using System.Windows.Forms;

namespace BrireTia.SharperPhoto.UI
{
    /// <summary>
    /// Shows the clipboard picture that Paste as JPG is about to save and asks for its file name.
    /// </summary>
    public class FileNameForm : Form
    {
        private readonly TextBox textBoxFileName = new TextBox();

        public FileNameForm()
        {
            this.Text = "Paste as JPG";
            this.ClientSize = new Size(400, 330);
            // Zoom fits the whole picture inside the 376 by 240 box while keeping its aspect
            // ratio.
            this.Picture = new PictureBox { Location = new Point(12, 12), Size = new Size(376, 240), SizeMode = PictureBoxSizeMode.Zoom, BorderStyle = BorderStyle.FixedSingle };
            var label = new Label { Text = "File name:", Location = new Point(12, 265), AutoSize = true };
            this.textBoxFileName.SetBounds(80, 262, 308, 20);
            var buttonOK = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(232, 295) };
            var buttonCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(313, 295) };
            // Enter and Escape close the dialog with OK or Cancel through the buttons'
            // DialogResult values.
            this.AcceptButton = buttonOK;
            this.CancelButton = buttonCancel;
            this.Controls.AddRange(new Control[] { this.Picture, label, this.textBoxFileName, buttonOK, buttonCancel });
        }

        public PictureBox Picture { get; private set; }

        public string FileName
        {
            // The value is trimmed on read, so "  shot  " gives "shot" and a blank box gives an
            // empty string.
            get { return this.textBoxFileName.Text.Trim(); }
            set { this.textBoxFileName.Text = value; }
        }
    }
}
