/*
 * Defines three Windows Live Writer plugins. Sharper Photo opens the image editor through
 * ImageEditorController and inserts nothing. Paste as JPG saves the clipboard bitmap as a JPEG in
 * a temp subfolder and inserts an img tag pointing at it. The pre-publish hook opens the same
 * editor before a post goes out and may ask whether to continue. Both editor plugins build their
 * PluginSettings in Initialize, so that call must come before any editor is opened.
 */
using System;
using System.Text;
using WindowsLive.Writer.Api;
using System.IO;
using System.Drawing.Imaging;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using BrireTia.SharperPhoto.UI;
using BrireTia.SharperPhoto.Controllers;
using System.Resources;
using BrireTia.SharperPhoto.Utils;

namespace BrireTia.SharperPhoto
{
    [WriterPlugin(
        "1034DE87-A951-4760-BE0E-59D209C8F19C",
        "Sharper Photo Plugin",
        Description = "Edit pictures inserted in the blog editor using your favorite picture editor \n\nhttp://www.plugin-publisher.example",
        HasEditableOptions = false,
        Name = "Sharper Photo",
        ImagePath = "icon.png",
        PublisherUrl = "http://www.plugin-publisher.example"
    )]
    [InsertableContentSource("Sharper Photo")]
    public class Plugin : ContentSource
    {
        /// <summary>
        /// Stays null until Initialize runs, and is then passed to every controller this plugin
        /// creates.
        /// </summary>
        private PluginSettings settings;

        public Plugin()
            : base()
        {
        }

        public override void Initialize(IProperties pluginOptions)
        {
            base.Initialize(pluginOptions);
            this.settings = new PluginSettings(pluginOptions);
        }

        /// <summary>
        /// Runs the editor modally inside a using block, so the form is disposed once the
        /// controller's Show returns.
        /// </summary>
        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string content)
        {
            using (var editorForm = new ImageEditorForm())
            {
                var ctrl = new ImageEditorController(editorForm, this.settings);
                ctrl.Show(dialogOwner, true);

                ctrl = null;
            }

            // Cancel is returned on every path, so the editor never inserts content into the post.
            return DialogResult.Cancel;
        }

    }

    [WriterPlugin(
        "D37E8514-9C1A-11DE-A55A-A79756D89593",
        "Paste as JPG",
        Description = "Paste the clipboard contents as a JPG image \n\nhttp://www.plugin-publisher.example",

        HasEditableOptions = false,
        Name = "Paste as JPG",
        ImagePath = "paste.png",
        PublisherUrl = "http://www.plugin-publisher.example"
    )]
    [InsertableContentSource("Paste as JPG")]
    public class PasteClipboardImagePlugin : ContentSource
    {
        public PasteClipboardImagePlugin()
            : base()
        {
        }

        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string content)
        {
            // Path.GetTempPath ends with a separator, so this gives the SJL folder inside the
            // user's temp directory.
            string outputDir = string.Format("{0}SJL\\",
                Path.GetTempPath());

            // Cleared first so that a failure, a non-image clipboard or a cancelled dialog all
            // leave the post unchanged.
            content = "";

            if (Clipboard.GetDataObject() != null)
            {
                try
                {
                    IDataObject imgObject = Clipboard.GetDataObject();

                    if (imgObject.GetDataPresent(DataFormats.Bitmap))
                    {
                        if (!System.IO.Directory.Exists(outputDir))
                        {
                            System.IO.Directory.CreateDirectory(outputDir);
                        }

                        string outputFileName = string.Empty;

                        using (var form = new FileNameForm())
                        {
                            // Passing true allows other clipboard formats to be converted to a
                            // bitmap. The image is shown in the dialog as a preview.
                            Image img = (Image)imgObject.GetData(DataFormats.Bitmap, true);
                            form.Picture.Image = img;

                            if (form.ShowDialog(dialogOwner) == DialogResult.OK)
                            {
                                outputFileName = form.FileName;

                                // An empty name becomes "Image" followed by the current tick
                                // count, which keeps repeated unnamed pastes apart.
                                if (string.IsNullOrEmpty(outputFileName))
                                {
                                    outputFileName = "Image" + DateTime.Now.Ticks.ToString();
                                }


                                // The folder string becomes the full file path, for example the
                                // name chart gives the SJL folder path plus chart.jpg.
                                outputDir += outputFileName + ".jpg";

                                img.Save(outputDir, ImageFormat.Jpeg);

                                content = string.Format("<img src=\"file://{0}\" alt=\"{1}\" />",
                                    outputDir,
                                    outputFileName);
                            }

                            // Disposed whether the user chose OK or not, because the image is not
                            // used after the dialog closes.
                            img.Dispose();
                        }
                    }
                    else
                    {
                        PluginDiagnostics
                            .DisplayError("Paste as JPG Error", "Sorry, your clipboard is not an image.");
                    }


                }
                catch (System.Exception ex)
                {
                    // Any failure while reading the clipboard, creating the folder or saving is
                    // shown with its full exception text, and content stays empty.
                    PluginDiagnostics
                        .DisplayError("Paste as JPG Error", ex.ToString());

                }
            }
            else
            {
                PluginDiagnostics
                    .DisplayError("Paste as JPG Error", "Sorry, your clipboard is empty.");
            }

            // OK is returned on every path, including after errors; the empty content then adds
            // nothing.
            return DialogResult.OK;
        }
    }

    [WriterPlugin(
        "706498AE-9C08-11DE-983C-872E56D89593",
        "Sharper Photo show before publish",
        Name = "Sharper Photo show before publish",
        PublisherUrl = "http://www.plugin-publisher.example",
        Description = "Launch Sharper Photo before the blog post is published \n\nhttp://www.plugin-publisher.example",
        ImagePath = "prepublish.png",
        HasEditableOptions = false
    )]
    public class PrePlublishPlugin : PublishNotificationHook
    {
        /// <summary>
        /// Built in Initialize and handed to the controller on each pre-publish run.
        /// </summary>
        private PluginSettings settings;

        public override void Initialize(IProperties pluginOptions)
        {
            base.Initialize(pluginOptions);
            this.settings = new PluginSettings(pluginOptions);
        }


        public override bool OnPrePublish(IWin32Window dialogOwner, IProperties properties, IPublishingContext publishingContext, bool publish)
        {
            // Defaults to true, so publishing goes on when Show returns zero or less.
            var result = true;

            using (var editorForm = new ImageEditorForm())
            {
                var ctrl = new ImageEditorController(editorForm, this.settings);

                var count = ctrl.Show(dialogOwner, false);

                // A confirmation is shown only when Show returns a positive count.
                if (count > 0)
                {
                    var builder = new StringBuilder();
                    builder.AppendLine("Publish Confirmation");
                    builder.AppendLine(string.Empty);
                    builder.Append("Continue Plublishing the Blog Post?");

                    // Yes keeps the result true; No makes the hook return false.
                    result = MessageBox.Show(builder.ToString(), "Sharper Photo", MessageBoxButtons.YesNo) == DialogResult.Yes;
                }

                ctrl = null;
            }

            return result;

        }

    }


}
