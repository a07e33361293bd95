/*
 * Loads the local pictures of the open post, hands them to an IImageEditor view and then acts on
 * the view's events. Show subscribes the handlers and opens the view; each handler reads the
 * view's selected item or item list and writes back the display and the status text. Quality
 * changes live only in memory on each ImageItem, as ModifiedBitMapImage and ModifiedBitMapSize,
 * until Save encodes the originals again and overwrites their files. The settings object is shared
 * with SettingsForm and supplies the default editor, the custom editor list and the quick-edit
 * panel state.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.UI;
using BrireTia.SharperPhoto.Utils;
using BrireTia.SharperPhoto.Views;
using WindowsLive.Writer.Api;

namespace BrireTia.SharperPhoto.Controllers
{
    /// <summary>
    /// Fills the picture editor view with the local pictures of the open post and carries out what
    /// the view asks for: showing, re-encoding, external editing, settings, saving.
    /// </summary>
    class ImageEditorController
    {
        private readonly IImageEditor view;
        private readonly PluginSettings settings;
        /// <summary>
        /// One saver serves both preview encoding and saving, so both go through the same JPEG
        /// encoder.
        /// </summary>
        private readonly BitMapSaver imageSaver = new BitMapSaver();

        public ImageEditorController(IImageEditor view, PluginSettings settings)
        {
            this.view = view;
            this.settings = settings;
        }

        /// <summary>
        /// Shows the editor modally with the post's pictures and returns their number. With no
        /// pictures nothing opens and 0 is returned; the user is told so only when tellWhenEmpty.
        /// </summary>
        public int Show(IWin32Window owner, bool tellWhenEmpty)
        {
            // A default editor is picked only once. The flag is then cleared, so later runs keep
            // whatever editor the user has set.
            if (this.settings.FirstTimePlugginUse)
            {
                this.settings.DefaultEditorPath = SettingsForm.GetFirstAvailableEditor();
                this.settings.FirstTimePlugginUse = false;
            }

            List<ImageItem> images = ReadPostImages();
            // This check comes before any subscription, so no handlers are attached when the
            // editor never opens.
            if (images.Count == 0)
            {
                if (tellWhenEmpty)
                {
                    MessageBox.Show(owner, "The post has no local pictures to edit.", "Sharper Photo");
                }

                return 0;
            }

            // The handlers are attached before Initialize and ShowEditor, so any event the view
            // raises while filling or showing reaches this controller.
            this.view.SelectedImageChanged += this.view_SelectedImageChanged;
            this.view.ImageEdited += this.view_ImageEdited;
            this.view.EditImage += this.view_EditImage;
            this.view.EditAllImages += this.view_EditAllImages;
            this.view.ShowSettings += this.view_ShowSettings;
            this.view.Reload += this.view_Reload;
            this.view.Save += this.view_Save;
            this.view.Exit += this.view_Exit;

            // The panel state is restored before Initialize; view_Exit copies it back into
            // settings.
            this.view.QuickEditCollapsed = this.settings.QuickEditCollapsed;
            this.view.Initialize(images);
            this.view.SetCustomEditors(this.settings.CustomEditors);
            this.view.ShowEditor(owner);
            // ShowEditor is modal, so this count is returned after the editor has closed.
            return images.Count;
        }

        private static List<ImageItem> ReadPostImages()
        {
            // Reads the post text and extracts the local picture files from it. Both Show and
            // Reload use this.
            return new ImageExtractor().ExtractImageFiles(new BlogPostTextExtractor().ExtractText());
        }

        private static string StatusText(ImageItem item)
        {
            string status = "File size: " + TextUtil.GetFormattedFileSize(item.FileSize);
            // The new-size part appears only while a re-encoded preview exists. For example, it
            // reads "New size at quality 70: " followed by the formatted byte count.
            if (item.ModifiedBitMapImage != null)
            {
                status += string.Format("    New size at quality {0}: {1}", item.Quality, TextUtil.GetFormattedFileSize(item.ModifiedBitMapSize));
            }

            return status;
        }

        private void view_SelectedImageChanged(object sender, EventArgs e)
        {
            ImageItem item = this.view.SelectedImage;
            // A null selection leaves the panel unchanged.
            if (item == null)
            {
                return;
            }

            this.view.SelectedImageTitle = item.FileName;
            this.view.SelectedImageFullPath = item.FilePath;
            this.view.EditorStatusText = StatusText(item);
            // In source mode the picture is read from SourceFilePath only if that file still
            // exists; otherwise null goes to the view. In other modes the preview takes precedence
            // over the original.
            if (this.view.DisplayMode == PictureDisplayMode.SourcePicture)
            {
                this.view.DisplaySourceImage(File.Exists(item.SourceFilePath) ? ImageExtractor.ReadBitMap(item.SourceFilePath) : null);
            }
            else
            {
                this.view.DisplayImage(item.ModifiedBitMapImage ?? item.BitMapImage);
            }
        }

        /// <summary>
        /// Re-encodes the selected JPEG at its quality; quality 100 is the picture as it is.
        /// </summary>
        private void view_ImageEdited(object sender, EventArgs e)
        {
            ImageItem item = this.view.SelectedImage;
            if (item == null)
            {
                return;
            }

            // At quality 100 the preview is dropped instead of encoded, so Save skips this item
            // and leaves its file untouched.
            if (item.Quality == 100)
            {
                item.ModifiedBitMapImage = null;
                item.ModifiedBitMapSize = 0;
            }
            else
            {
                // Encoding always starts from the original BitMapImage, never from an earlier
                // preview. Going from 70 down to 40 and back to 70 therefore gives the same result
                // as going straight to 70.
                byte[] jpeg = this.imageSaver.EncodeJpeg(item.BitMapImage, item.Quality);
                // The memory stream is left open because a GDI+ Bitmap needs its source stream for
                // as long as the Bitmap lives.
                item.ModifiedBitMapImage = new Bitmap(new MemoryStream(jpeg));
                item.ModifiedBitMapSize = jpeg.Length;
            }

            this.view.DisplayImage(item.ModifiedBitMapImage ?? item.BitMapImage);
            this.view.EditorStatusText = StatusText(item);
        }

        private void view_EditImage(object sender, EditImageEventArgs e)
        {
            ImageItem item = this.view.SelectedImage;
            if (item != null)
            {
                // An empty or null editor path in the event args falls back to the default editor
                // from settings.
                this.StartEditor(string.IsNullOrEmpty(e.EditorPath) ? this.settings.DefaultEditorPath : e.EditorPath, new[] { item.FilePath });
            }
        }

        private void view_EditAllImages(object sender, EventArgs e)
        {
            // All pictures go to the default editor in a single process.
            this.StartEditor(this.settings.DefaultEditorPath, this.view.GetImageItems().Select(item => item.FilePath));
        }

        private void StartEditor(string editorPath, IEnumerable<string> picturePaths)
        {
            try
            {
                // Each path is wrapped in double quotes and the paths are joined with spaces, so a
                // path containing spaces stays one argument, e.g. "C:\a b.jpg" "C:\c.jpg".
                string arguments = string.Join(" ", picturePaths.Select(path => "\"" + path + "\"").ToArray());
                // With UseShellExecute set to false, editorPath must name an executable. Start
                // failures, such as a missing file, are caught and shown as an error rather than
                // thrown.
                Process.Start(new ProcessStartInfo(editorPath, arguments) { UseShellExecute = false });
            }
            catch (Exception ex)
            {
                PluginDiagnostics.DisplayError("Sharper Photo", "The picture editor \"" + editorPath + "\" could not be started: " + ex.Message);
            }
        }

        private void view_ShowSettings(object sender, EventArgs e)
        {
            using (var form = new SettingsForm(this.settings))
            {
                // SettingsForm edits the same settings object, so the possibly changed custom
                // editor list is pushed to the view after the form closes.
                form.ShowDialog(this.view as IWin32Window);
            }

            this.view.SetCustomEditors(this.settings.CustomEditors);
        }

        private void view_Reload(object sender, EventArgs e)
        {
            // Reload builds new items from the post text, so any quality previews not yet saved
            // are discarded.
            this.view.Initialize(ReadPostImages());
            this.view.SetCustomEditors(this.settings.CustomEditors);
        }

        /// <summary>
        /// Writes each picture whose quality was changed over its file at that quality, then closes.
        /// </summary>
        private void view_Save(object sender, EventArgs e)
        {
            // Only items with a preview are written. The original bitmap is encoded again at the
            // item's quality rather than the preview bitmap being saved.
            foreach (ImageItem item in this.view.GetImageItems().Where(item => item.ModifiedBitMapImage != null))
            {
                this.imageSaver.SaveJpeg(item.BitMapImage, item.FilePath, item.Quality);
            }

            this.view.CloseEditor();
        }

        private void view_Exit(object sender, EventArgs e)
        {
            // Exit only records the quick-edit panel state in settings.
            this.settings.QuickEditCollapsed = this.view.QuickEditCollapsed;
        }
    }
}
