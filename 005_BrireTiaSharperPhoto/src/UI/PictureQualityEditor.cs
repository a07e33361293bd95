/*
 * Lets the user set the JPEG quality of the current ImageItem with a track bar and a numeric box,
 * both ranging 0 to 100 and kept in step. The host passes each selected image to SetEditingPicture
 * and registers a callback that runs after every quality change the user makes. Non-JPEG images
 * disable the control.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.Utils;

namespace BrireTia.SharperPhoto.UI
{
    public partial class PictureQualityEditor : UserControl
    {
        Dictionary<ImageItem, int> imageState;
        ImageItem currentImage;

        private MethodInvoker finishEditing;

        BitMapSaver imageSaver;

        /// <summary>
        /// True while code, not the user, changes the controls, so those programmatic updates do
        /// not write a quality or fire the callback.
        /// </summary>
        bool ignoreQualityChange = true;

        public PictureQualityEditor()
            : base()
        {
            InitializeComponent();
            this.imageSaver = new BitMapSaver();

            this.imageState = new Dictionary<ImageItem, int>();
        }


        public void SetPictureEditedCallback(MethodInvoker e)
        {
            this.finishEditing = e;
        }

        public void SetEditingPicture(ImageItem imageItem)
        {
            // FileExtension must be non-null and is compared without a leading dot, so "JPG"
            // passes but ".jpg" does not.
            if (imageItem.FileExtension.Equals("jpg", StringComparison.OrdinalIgnoreCase) ||
                imageItem.FileExtension.Equals("jpeg", StringComparison.OrdinalIgnoreCase) 
                ) {
                
                this.Enabled = true;

                if (!this.imageState.ContainsKey(imageItem))
                {
                    this.imageState.Add(imageItem, 100);
                }

                this.currentImage = imageItem;
                this.SetQalityControlValue(imageItem.Quality);
            }
            else
            {
                this.currentImage = null;
                this.Enabled = false;
                this.SetQalityControlValue(100);
            }
        }

        private void SetQalityControlValue(int value)
        {
            // Setting the numeric box moves the track bar, whose handler sees this flag and skips
            // the write. For example, a quality of 75 shows as 75 without firing the callback, and
            // 150 shows as 100.
            ignoreQualityChange = true;

            if (value >= 0 && value <= 100)
            {
                 numericUpDown1.Value = value;
            }
            else
            {
                numericUpDown1.Value = new decimal(100);

            }
            ignoreQualityChange = false;

        }

        /// <summary>
        /// A user drag updates the image quality and fires the callback. Copying the value back to
        /// the numeric box does not loop, because the box raises ValueChanged only when its value
        /// changes.
        /// </summary>
        private void trackBar1_ValueChanged(object sender, EventArgs e)
        {
            if (this.currentImage!= null && !ignoreQualityChange)
            {
                this.currentImage.Quality = trackBar1.Value;
                this.ImageEdited();
            }
            numericUpDown1.Value = trackBar1.Value;
        }

        private void numericUpDown1_ValueChanged(object sender, EventArgs e)
        {
            // Typing in the numeric box moves the track bar, and the track bar handler then
            // records the quality.
            if (trackBar1.Value != (int)numericUpDown1.Value)
            {
                trackBar1.Value = (int)numericUpDown1.Value;
            }
        }

        private void buttonReset_Click(object sender, EventArgs e)
        {
            // The control update is suppressed by the flag, so the quality is written and the
            // callback fired explicitly below.
            SetQalityControlValue(100);
            if (this.currentImage != null)
            {
                this.currentImage.Quality = 100;
                this.ImageEdited();
            }
        }

        private void ImageEdited()
        {
            if (this.finishEditing != null)
            {
                this.finishEditing();
            }
        }

    }
}
