using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.UI;

namespace BrireTia.SharperPhoto.Views
{
    /// <summary>
    /// Represents the image editor view
    /// </summary>
    internal interface IImageEditor
    {
        /// <summary>
        /// Occurs when the selected image changes
        /// </summary>
        event EventHandler SelectedImageChanged;

        /// <summary>
        /// Occurs when the image itema are edited on this editor
        /// </summary>
        event EventHandler ImageEdited;

        /// <summary>
        /// Occurs when an image is sent to an external editor
        /// </summary>
        event EventHandler<EditImageEventArgs> EditImage;

        /// <summary>
        /// Occurs when all image items are edited on the external editor
        /// </summary>
        event EventHandler EditAllImages;

        /// <summary>
        /// Occurs when an settings request is made
        /// </summary>
        event EventHandler ShowSettings;

        /// <summary>
        /// Occurs when reload request is made for a form
        /// </summary>
        event EventHandler Reload;

        /// <summary>
        /// Occurs when a save request is made for a file
        /// </summary>
        event EventHandler Save;

        /// <summary>
        /// Occurs when an exit request is made for a file
        /// </summary>
        event EventHandler Exit;

        /// <summary>
        /// Gets the selected image in the thumb list if any
        /// </summary>
        ImageItem SelectedImage { get; }

        /// <summary>
        /// Gets the display mode in the current editor
        /// </summary>
        PictureDisplayMode DisplayMode { get; }

        /// <summary>
        /// Gets or sets the selected image title.
        /// </summary>
        /// <value>The selected image title.</value>
        string SelectedImageTitle { get; set; }

        /// <summary>
        /// Gets or sets the selected image full path (title and extension).
        /// </summary>
        /// <value>The selected image filename.</value>
        string SelectedImageFullPath { get; set; }

        /// <summary>
        /// Gets or sets the editor status text
        /// </summary>
        string EditorStatusText { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether quick edit menu is collapsed.
        /// </summary>
        /// <value>
        /// <c>true</c> if quick edit collapsed; otherwise, <c>false</c>.
        /// </value>
        bool QuickEditCollapsed { get; set; }

        /// <summary>
        /// Initialize the view with a set of picture items
        /// </summary>
        /// <param name="images">The images.</param>
        void Initialize(List<ImageItem> images);

        /// <summary>
        /// Gets the image items in the thumb image list
        /// </summary>
        List<ImageItem> GetImageItems();

        /// <summary>
        /// Displays the image.
        /// </summary>
        /// <param name="bitmap">The bitmap.</param>
        void DisplayImage(Bitmap bitmap);

        /// <summary>
        /// Displays the source image.
        /// </summary>
        /// <param name="bitmap">The bitmap.</param>
        void DisplaySourceImage(Bitmap bitmap);

        /// <summary>
        /// Shows an image editor.
        /// </summary>
        /// <param name="owner">The owner.</param>
        void ShowEditor(IWin32Window owner);

        /// <summary>
        /// Sets the custom editors.
        /// </summary>
        /// <param name="customEditors">The custom editors.</param>
        void SetCustomEditors(IEnumerable<Editor> customEditors);

        /// <summary>
        /// Closes the editor.
        /// </summary>
        void CloseEditor();
    }
}
