/*
 * These tests drive the SharperPhoto plug-in and its helpers through the stub host. EditPost
 * builds a post with a JPG linked to a larger original and a PNG, opens the editor through
 * InsertContent, and lets the test's callback act on the ImageEditorForm. It then checks that the
 * post's HTML is unchanged, so edits must land in the picture files and not in the markup. The
 * other tests call the settings, paste, pre-publish hook, extractor and size-formatting code
 * directly. All pictures share one temp folder and are rewritten by every test that makes them,
 * which only works because the assembly turns off test parallelization.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using BrireTia.SharperPhoto;
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.UI;
using BrireTia.SharperPhoto.Utils;
using WriterHost;
using Xunit;

namespace CSharpPluginTests
{
    public class SharperPhotoTests
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "SharperPhotoTests");

        public SharperPhotoTests()
        {
            Directory.CreateDirectory(folder);
        }

        private string Picture(string name, int width, int height, ImageFormat format)
        {
            string file = Path.Combine(folder, name);
            // The seed of 1 gives the same pixels for the same size on every run, so a picture's
            // file size is repeatable. One random pixel per third column gives a JPEG some detail
            // to compress.
            var random = new Random(1);
            using (var bitmap = new Bitmap(width, height))
            {
                for (int x = 0; x < width; x += 3)
                {
                    bitmap.SetPixel(x, random.Next(height), Color.FromArgb(random.Next(256), random.Next(256), random.Next(256)));
                }
                bitmap.Save(file, format);
            }
            return file;
        }

        private static List<SmallImageContainer> Thumbnails(ImageEditorForm form)
        {
            // The panel's child order is reversed; ListsThePostsPicturesWithTheirSizes expects the
            // result in post order, JPG then PNG.
            return Dialogs.Field<Panel>(form, "panelImageList").Controls.Cast<SmallImageContainer>().Reverse().ToList();
        }

        private static Plugin Editor(HostProperties options)
        {
            var plugin = new Plugin();
            plugin.Initialize(options);
            return plugin;
        }

        /// <summary>Opens the editor on a post with a JPG linked to its original and a PNG, and answers it.</summary>
        private void EditPost(HostProperties options, Action<ImageEditorForm> answer, out string jpg, out string png)
        {
            jpg = Picture("photo.jpg", 400, 300, ImageFormat.Jpeg);
            png = Picture("chart.png", 60, 40, ImageFormat.Png);
            string original = Picture("photo-original.jpg", 800, 600, ImageFormat.Jpeg);
            using (var host = new PostEditorForm(string.Format("<p><a href=\"{0}\"><img src=\"{1}\" /></a><img src=\"{2}\"></p>", original, jpg, png)))
            {
                host.Show();
                var plugin = Editor(options);
                Dialogs.Answer(answer, () => host.InsertContent(plugin));
                // The same format string is compared after the editor closes, so the editor must
                // not rewrite the post's HTML.
                Assert.Equal(string.Format("<p><a href=\"{0}\"><img src=\"{1}\" /></a><img src=\"{2}\"></p>", original, jpg, png), host.PostHtml);
            }
        }

        [Fact]
        public void ListsThePostsPicturesWithTheirSizes()
        {
            string jpg, png;
            var titles = new List<string>();
            string total = null;
            EditPost(new HostProperties(), form =>
            {
                titles.AddRange(Thumbnails(form).Select(t => t.Title));
                total = Dialogs.Field<Label>(form, "labelTotalSize").Text;
                Dialogs.Field<TabControl>(form, "tabMainPictureControl").SelectedIndex = 1;
                // Tab 1 shows the source picture. An 800x600 size proves the editor loaded the
                // linked original rather than the 400x300 JPG in the post.
                Assert.Equal(new Size(800, 600), Dialogs.Field<PictureBox>(form, "pictureBoxSoucePicture").Image.Size);
                form.CloseEditor();
            }, out jpg, out png);

            long jpgSize = new FileInfo(jpg).Length, pngSize = new FileInfo(png).Length;
            Assert.Equal(new[] { TextUtil.GetFormattedFileSize(jpgSize), TextUtil.GetFormattedFileSize(pngSize) }, titles);
            Assert.Equal("Total Size: " + TextUtil.GetFormattedFileSize(jpgSize + pngSize), total);
        }

        [Fact]
        public void LowerQualityIsSavedAsASmallerJpeg()
        {
            string jpg, png, status = null;
            long before = 0;
            EditPost(new HostProperties(), form =>
            {
                // The size is read inside the callback because saving overwrites the JPG.
                before = new FileInfo(form.SelectedImageFullPath).Length;
                Dialogs.Field<NumericUpDown>(Dialogs.Field<PictureQualityEditor>(form, "editingControl"), "numericUpDown1").Value = 30;
                // The status is read right after quality 30 is set. Its "new size" must already
                // equal the size the file has after Save and Close, so the preview size and the
                // saved size must agree.
                status = form.EditorStatusText;
                Dialogs.Field<ToolStripButton>(form, "toolStripButtonSaveAndClose").PerformClick();
            }, out jpg, out png);

            long after = new FileInfo(jpg).Length;
            Assert.True(after < before, after + " < " + before);
            Assert.Equal("File size: " + TextUtil.GetFormattedFileSize(before) + "    New size at quality 30: " + TextUtil.GetFormattedFileSize(after), status);
        }

        [Fact]
        public void EditStartsTheConfiguredEditorWithThePicturesPath()
        {
            string script = Path.Combine(folder, "editor.sh"), output = Path.Combine(folder, "editor.out");
            // The old output is deleted so that a file left by an earlier run can't satisfy the
            // wait below. The script echoes its arguments into that file, and it needs sh and
            // chmod.
            File.Delete(output);
            File.WriteAllText(script, "#!/bin/sh\necho \"$@\" > " + output + "\n");
            System.Diagnostics.Process.Start("chmod", "+x " + script).WaitForExit();
            var options = new HostProperties();
            // With FIRST_TIME_PLUGING false and DEFAULT_EDITOR set to the script, the Edit button
            // should start the script directly.
            options.SetBoolean("FIRST_TIME_PLUGING", false);
            options.SetString("DEFAULT_EDITOR", script);

            string jpg, png;
            EditPost(options, form =>
            {
                Dialogs.Field<ToolStripButton>(form, "toolStripButtonEdit").PerformClick();
                form.CloseEditor();
            }, out jpg, out png);

            // The editor runs as a separate process, so the test polls up to 100 times at 100 ms,
            // about 10 seconds. If the file never appears, ReadAllText throws.
            for (int i = 0; i < 100 && !File.Exists(output); i++)
            {
                Thread.Sleep(100);
            }
            // Trim drops echo's newline. The file must then hold exactly the selected picture's
            // path, the JPG that comes first in the post.
            Assert.Equal(jpg, File.ReadAllText(output).Trim());
        }

        [Fact]
        public void CustomEditorsSurviveASaveAndNewSettings()
        {
            var options = new HostProperties();
            // One PluginSettings saves and a second one reads the same options. The editors must
            // therefore be stored in the IProperties, keep their order, and be saved as name and
            // location pairs.
            Assert.True(new PluginSettings(options).SaveCustomEditors(new[] { new Editor("/usr/bin/gimp", "Gimp"), new Editor("/usr/bin/display", "Display") }));

            var editors = new PluginSettings(options).CustomEditors;
            Assert.Equal(new[] { "Gimp:/usr/bin/gimp", "Display:/usr/bin/display" }, editors.Select(e => e.Name + ":" + e.Location));
        }

        [Fact]
        public void PasteAsJpgReportsAClipboardWithoutAPicture()
        {
            // The clipboard holds only text. The plug-in must show a box captioned "Paste as JPG
            // Error", which the test accepts, and CreateContent still returns OK with the content
            // emptied.
            Clipboard.SetText("just text");
            string content = "unchanged";
            bool reported = false;
            Dialogs.Answer<Form>(box =>
            {
                reported = true;
                box.AcceptButton.PerformClick();
            }, () => Assert.Equal(DialogResult.OK, new PasteClipboardImagePlugin().CreateContent(null, ref content)), "Paste as JPG Error");
            Assert.True(reported);
            Assert.Equal("", content);
        }

        [Fact]
        public void PrePublishHookLetsAPostWithoutPicturesPublish()
        {
            using (var host = new PostEditorForm("<p>no pictures <img src=\"http://example.invalid/remote.jpg\"></p>"))
            {
                host.Show();
                // Publish returns null when a hook stops it, so this fails if the hook refuses a
                // post whose only picture is remote.
                Assert.StartsWith("<p>no pictures", host.Publish());
            }
        }

        [Fact]
        public void ImageExtractorTakesLocalPicturesAndTheirLinkedOriginals()
        {
            string small = Picture("small.png", 10, 10, ImageFormat.Png), original = Picture("original.png", 20, 20, ImageFormat.Png);
            var items = new ImageExtractor().ExtractImageFiles(string.Format(
                "<a href=\"{0}\"><img src=\"{1}\"></a> <img src=\"http://example.invalid/a.png\"> <a href=\"{2}\"><img src=\"{1}\"></a>",
                original, small, Path.Combine(folder, "missing.png")));

            // The remote http picture is skipped, while the small file appears twice, once for
            // each local img. The second link's original doesn't exist, so its SourceFilePath is
            // null.
            Assert.Equal(new[] { small, small }, items.Select(i => i.FilePath));
            Assert.Equal(new[] { original, null }, items.Select(i => i.SourceFilePath));
            Assert.Equal(new[] { "png", "png" }, items.Select(i => i.FileExtension));
        }

        [Fact]
        public void FileSizesAreShownInKilobytesBelowOneMegabyte()
        {
            // 1536 bytes is 1.5 × 1024, which gives "1.5 KB". 1023 × 1024 bytes is just under a
            // megabyte, so it stays in KB. 5 × 512 × 1024 = 2,621,440 bytes, which is 2.5 MB.
            Assert.Equal("1.5 KB", TextUtil.GetFormattedFileSize(1536));
            Assert.Equal("1,023.0 KB", TextUtil.GetFormattedFileSize(1023 * 1024));
            Assert.Equal("2.5 MB", TextUtil.GetFormattedFileSize(5 * 512 * 1024));
        }
    }
}
