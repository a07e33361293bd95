/*
 * Hosts a supplied editing control above a picture box in a horizontal split, under a header whose
 * icon and label toggle the upper editing area. Callers create the control, call Initialize to
 * dock their editor into the upper panel, and reach the picture box, title, status text and
 * collapse state through properties.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace BrireTia.SharperPhoto.UI
{
    /// <summary>
    /// A control that serves as a container to embed PictureEditorControl
    /// within it. It contains a picturebox and other related editing info.
    /// </summary>
    public partial class PictureEditorContainer : UserControl
    {
        public PictureEditorContainer()
        {
            InitializeComponent();
            // Image 0 is also the icon Collapse_Click shows while the edit area is collapsed.
            pictureBoxCollapse.Image = this.imageListIcon.Images[0];
        }

        public string Title
        {
            set { this.labelImageTitle.Text = value; }
            get { return this.labelImageTitle.Text; }
        }

        public string EditorStatusText
        {
            set { this.labelEditorStatus.Text = value; }
            get { return this.labelEditorStatus.Text; }
        }

        /// <summary>
        /// A null control is ignored; each call adds one more filled control to the same panel.
        /// </summary>
        public void Initialize(UserControl pictureEditingControl)
        {
            if (pictureEditingControl != null)
            {
                pictureEditingControl.Dock = DockStyle.Fill;
                this.panelEditorContainer.Controls.Add(pictureEditingControl);
            }
        }

        public PictureBox PictureEditingBox
        {
            get
            {
                return this.MainPictureBox;
            }
        }

        public bool EditAreaCollapsed
        {
            get
            {
                return this.splitContainerPic.Panel1Collapsed;
            }

            // Setting this changes only the split; the header icon is updated by Collapse_Click
            // alone.
            set
            {
                this.splitContainerPic.Panel1Collapsed = value;
            }
        }

        private void Collapse_Click(object sender, EventArgs e)
        {
            // The state flips first, so the icon is chosen from the new state.
            this.splitContainerPic.Panel1Collapsed = !this.splitContainerPic.Panel1Collapsed;

            if (this.splitContainerPic.Panel1Collapsed)
            {
                pictureBoxCollapse.Image = this.imageListIcon.Images[0];
            }
            else
            {
                pictureBoxCollapse.Image = this.imageListIcon.Images[1];
            }
        }
    }
}
