/*
 * The tests drive the insert-file plug-in's dialog with Dialogs.Answer, fill in its fields and
 * click OK, then check the HTML made at publish. The first test goes through the host form. The
 * second calls CreateContent and GeneratePublishHtml directly on separate SmartContent objects, to
 * show that each attachment publishes from its own stored values.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using InsertFilePlugin;
using WriterHost;
using Xunit;

namespace CSharpPluginTests
{
    public class InsertFilePluginTests
    {
        [Theory]
        [InlineData(true, "_blank")]
        [InlineData(false, "_self")]
        public void PublishesLinkToTheCopiedFile(bool newWindow, string target)
        {
            string file = Path.Combine(Path.GetTempPath(), "attachment.txt");
            File.WriteAllText(file, "attached");
            var host = new PostEditorForm("<p>post</p>");
            Dialogs.Answer<InsertFileForm>(form =>
            {
                form.textFile.Text = file;
                form.textLinkCaption.Text = "CAPTION";
                form.textLinkPrefix.Text = "PREFIX";
                form.checkNewWindow.Checked = newWindow;
                form.buttonOK.PerformClick();
            }, () => host.InsertContent(new InsertFilePlugin.InsertFilePlugin()));
            string html = host.Publish();

            // The post's own HTML must come first, then the link in a div inside a p, with an
            // optional trailing newline. Group 1 captures the file URI; for example, newWindow
            // true must give target "_blank".
            var match = System.Text.RegularExpressions.Regex.Match(html, "^<p>post</p><p><div>PREFIX<a href=\"(file:[^\"]+)\" target=\"" + target + "\">CAPTION</a></div></p>\r?\n?$");
            Assert.True(match.Success, html);
            string copy = new System.Uri(match.Groups[1].Value).LocalPath;
            // The link must point to a copy in the SmartContent folder rather than the original
            // temp file, and the copy must hold the same text.
            Assert.NotEqual(file, copy);
            Assert.Equal("attached", File.ReadAllText(copy));
        }

        [Fact]
        public void EachAttachmentPublishesItsOwnValuesAfterARestart()
        {
            var plugin = new InsertFilePlugin.InsertFilePlugin();
            var contents = new[] { "first", "second" }.Select(name =>
            {
                string file = Path.Combine(Path.GetTempPath(), name + ".txt");
                File.WriteAllText(file, name);
                var content = new SmartContent();
                Dialogs.Answer<InsertFileForm>(form =>
                {
                    form.textFile.Text = file;
                    form.textLinkCaption.Text = name;
                    form.buttonOK.PerformClick();
                }, () => plugin.CreateContent(null, content));
                return content;
            }).ToList();

            // A new plug-in, as after the editor restarts, publishes each attachment from its own content.
            var restarted = new InsertFilePlugin.InsertFilePlugin();
            string[] html = contents.Select(c => restarted.GeneratePublishHtml(c, new PublishingContext())).ToArray();
            // The target is matched loosely because this test never sets checkNewWindow.
            Assert.Matches("/first.txt\" target=\"_(self|blank)\">first</a>", html[0]);
            Assert.Matches("/second.txt\" target=\"_(self|blank)\">second</a>", html[1]);
        }
    }
}
