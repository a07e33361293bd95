/*
 * Builds a 110-pixel-high tile for one ImageItem, with a zoomed picture filling the tile above a
 * centred title. A click on the tile, the picture or the title raises SelectionRequested. The tile
 * does not select itself: its owner decides and sets Selected, which repaints the background. The
 * context menu raises EditImage or EditAllImages with the tile as sender, so a handler can reach
 * TagItem.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BrireTia.SharperPhoto.Models;

namespace BrireTia.SharperPhoto.UI
{
    /// <summary>
    /// A thumbnail of one picture of the post in the editor's picture list, with its title and a
    /// menu to edit it or all pictures. A click asks the list to select it.
    /// </summary>
    public class SmallImageContainer : UserControl
    {
        private readonly PictureBox pictureBox = new PictureBox();
        private readonly Label labelTitle = new Label();
        private bool selected;

        /// <summary>
        /// Each event starts with an empty handler, so it can be raised without a null check even
        /// with no subscribers.
        /// </summary>
        public event EventHandler SelectionRequested = (sender, e) => { };

        public event EventHandler EditImage = (sender, e) => { };

        public event EventHandler EditAllImages = (sender, e) => { };

        public SmallImageContainer(ImageItem item)
        {
            // Only the item is stored here; BitmapImage and Title are set separately by the owner.
            this.TagItem = item;
            this.Height = 110;
            this.Padding = new Padding(4);
            this.BackColor = SystemColors.Window;
            this.pictureBox.Dock = DockStyle.Fill;
            this.pictureBox.SizeMode = PictureBoxSizeMode.Zoom;
            this.labelTitle.Dock = DockStyle.Bottom;
            this.labelTitle.TextAlign = ContentAlignment.MiddleCenter;
            // WinForms docks controls in reverse order of addition, so the label claims the bottom
            // strip first and the picture fills the rest.
            this.Controls.Add(this.pictureBox);
            this.Controls.Add(this.labelTitle);

            this.ContextMenuStrip = new ContextMenuStrip();
            this.ContextMenuStrip.Items.Add("Edit", null, (sender, e) => this.EditImage(this, EventArgs.Empty));
            this.ContextMenuStrip.Items.Add("Edit All", null, (sender, e) => this.EditAllImages(this, EventArgs.Empty));

            // Child controls receive their own clicks, so all three are wired to request
            // selection.
            this.Click += (sender, e) => this.RequestSelection();
            this.pictureBox.Click += (sender, e) => this.RequestSelection();
            this.labelTitle.Click += (sender, e) => this.RequestSelection();
        }

        public ImageItem TagItem { get; private set; }

        public Bitmap BitmapImage
        {
            get { return (Bitmap)this.pictureBox.Image; }
            set { this.pictureBox.Image = value; }
        }

        public string Title
        {
            get { return this.labelTitle.Text; }
            set { this.labelTitle.Text = value; }
        }

        public bool Selected
        {
            get
            {
                return this.selected;
            }

            set
            {
                this.selected = value;
                // The Highlight colour marks the selected tile; setting false restores the window
                // colour.
                this.BackColor = value ? SystemColors.Highlight : SystemColors.Window;
            }
        }

        public void RequestSelection()
        {
            this.SelectionRequested(this, EventArgs.Empty);
        }
    }
}
