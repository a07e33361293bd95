/*
 * Builds a fixed-size dialog by hand at fixed pixel positions: three labelled text boxes, a Browse
 * button that fills the file box from an open-file dialog, a new-window check box and OK/Cancel
 * buttons. Because nothing is docked or anchored, moving one control means adjusting the ones
 * beside it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace InsertFilePlugin
{
    /// <summary>
    /// Asks for the file to attach and how its link reads; InsertFilePlugin reads the fields after OK.
    /// </summary>
    public class InsertFileForm : Form
    {
        public TextBox textFile = new TextBox();
        public TextBox textLinkCaption = new TextBox();
        public TextBox textLinkPrefix = new TextBox();
        public CheckBox checkNewWindow = new CheckBox();
        public Button buttonBrowse = new Button();
        public Button buttonOK = new Button();
        public Button buttonCancel = new Button();

        public InsertFileForm()
        {
            this.Text = "Insert File";
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.ClientSize = new Size(420, 160);
            // Rows sit 30 pixels apart (12, 42, 72). AddRow places each label at x 12 and each box
            // at x 100 with a width of 305.
            this.AddRow("File:", this.textFile, 12);
            this.AddRow("Link caption:", this.textLinkCaption, 42);
            this.AddRow("Link prefix:", this.textLinkPrefix, 72);
            // This must come after AddRow, which sets the width to 305. The file box then ends at
            // x 320 (100 + 220), which leaves room for Browse at x 330 on the same row.
            this.textFile.Width = 220;

            this.buttonBrowse.Text = "Browse...";
            this.buttonBrowse.Location = new Point(330, 10);
            this.buttonBrowse.Click += new EventHandler(this.buttonBrowse_Click);

            this.checkNewWindow.Text = "Open in a new window";
            this.checkNewWindow.Location = new Point(100, 100);
            this.checkNewWindow.AutoSize = true;

            this.buttonOK.Text = "OK";
            // A button's DialogResult closes the modal dialog with that result without a click
            // handler. AcceptButton and CancelButton map Enter and Escape to these two buttons.
            this.buttonOK.DialogResult = DialogResult.OK;
            this.buttonOK.Location = new Point(250, 128);
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.DialogResult = DialogResult.Cancel;
            this.buttonCancel.Location = new Point(335, 128);
            this.AcceptButton = this.buttonOK;
            this.CancelButton = this.buttonCancel;

            // The text boxes and their labels were already added by AddRow, so only the remaining
            // controls are added here.
            this.Controls.AddRange(new Control[] { this.buttonBrowse, this.checkNewWindow, this.buttonOK, this.buttonCancel });
        }

        private void AddRow(string caption, TextBox box, int top)
        {
            // The label sits 3 pixels below the box's top so its text lines up with the text
            // inside the box.
            this.Controls.Add(new Label { Text = caption, Location = new Point(12, top + 3), AutoSize = true });
            box.Location = new Point(100, top);
            box.Width = 305;
            this.Controls.Add(box);
        }

        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            using (var dialog = new OpenFileDialog())
            {
                // Cancelling the file dialog leaves the current path untouched. The using block
                // disposes the dialog either way.
                if (dialog.ShowDialog(this) == DialogResult.OK)
                {
                    this.textFile.Text = dialog.FileName;
                }
            }
        }
    }
}
