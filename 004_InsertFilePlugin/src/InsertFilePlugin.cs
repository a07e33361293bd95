using System.Windows.Forms;

using WindowsLive.Writer.Api;
using System.IO;

namespace InsertFilePlugin
{
    [InsertableContentSource("File Attachment")]
    [WriterPlugin("8eb9d37f-1541-4f29-b6f4-1eea890d4876"
     , "Insert File Plugin"
     , ImagePath = "images.file.png"
     , HasEditableOptions = false

     , PublisherUrl = "http://www.publisher.example/"
     , Description = "Insert a file to include in your blog post."
    )]
	public class InsertFilePlugin : SmartContentSource
	{
        /// <summary>
        /// Holds the dialog of the latest CreateContent call; its fields are stored in the smart
        /// content itself, which GeneratePublishHtml reads.
        /// </summary>
        private InsertFileForm fileForm;

        /// <summary>
        /// Popuates new Smart Content object with appropriate content. To display user interface, use the owner object to show a custom dialog.
        /// </summary>
        public override DialogResult CreateContent(IWin32Window dialogOwner, ISmartContent newContent)
        {
            // A new form each time; its values go into this content, so each attachment keeps its own.
            using (fileForm = new InsertFileForm())
            {
                // The form is shown without dialogOwner, so it is not parented to the editor window.
                if (fileForm.ShowDialog() == DialogResult.OK)
                {
                    newContent.Properties.SetString("path", fileForm.textFile.Text);
                    newContent.Properties.SetString("caption", fileForm.textLinkCaption.Text);
                    newContent.Properties.SetString("prefix", fileForm.textLinkPrefix.Text);
                    newContent.Properties.SetBoolean("newWindow", fileForm.checkNewWindow.Checked);
                    return DialogResult.OK;
                }
                else
                {
                    // Any result other than OK, such as closing the dialog, is reported to the editor
                    // as Cancel.
                    return DialogResult.Cancel;
                }
            }
        }

        /// <summary>
        /// Creates the default editor for the Smart Content object.
        /// </summary>
        public override SmartContentEditor CreateEditor(ISmartContentEditorSite editorSite)
        {
            return new SmartContentEditor();
        }

        /// <summary>
        /// Generate the HTML for publishing. Note that for the plugin to work properly on all blogging systems,
        /// your PublishHtml should be limited to a single block-level HTML element such as a P, TABLE, or DIV.
        /// Example: return "<p><strong>Hello World</strong></p>";
        /// 
        /// Please refer to the API documentation for an example using publishingContext and IFileCollection.
        /// </summary>
        public override string GeneratePublishHtml(ISmartContent content, IPublishingContext publishingContext)
        {
            string publishHtml = string.Empty;

            // Get the file path
            string path = content.Properties.GetString("path", string.Empty);

            // Get the filename
            string filename = Path.GetFileName(path);

            // Get the link caption
            string caption = content.Properties.GetString("caption", string.Empty);

            // Get the link prefix
            string prefix = content.Properties.GetString("prefix", string.Empty);

            // Get the window setting
            string target;
            // A checked box makes the link open in a new window; otherwise it opens in the same
            // one.
            if (content.Properties.GetBoolean("newWindow", false))
            {
                target = "_blank";
            }
            else
            {
                target = "_self";
            }

            // Add the file
            content.Files.Add(filename, path);

            // Get the URI
            string uri = content.Files.GetUri(content.Files.Filenames[0]).ToString();

            // Generate the html
            publishHtml = string.Format("<p><div>{0}<a href=\"{1}\" target=\"{2}\">{3}</a></div></p>", prefix, uri, target, caption);

            // The markup is wrapped in a single block element for publishing.
            return publishHtml;

        }
	}
}
