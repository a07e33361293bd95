/*
 * Offers a source code formatter as insertable post content. CreateContent shows MainForm modally
 * and, on OK, puts its FormattedCode into the post; any other result leaves the content unchanged
 * and returns Cancel.
 */
using System.Windows.Forms;
using WindowsLive.Writer.Api;

namespace WLWSourceCodePlugin
{
    [WriterPlugin("3f2c8e4a-6b1d-4c7e-9a25-8d0e7b5f1c36", "Source Code Formatter",
        Description = "Formats source code as HTML and inserts it into the post.",
        HasEditableOptions = false)]
    [InsertableContentSource("Source Code")]
    public class SourceCodePlugin : ContentSource
    {
        public override DialogResult CreateContent(IWin32Window dialogOwner, ref string content)
        {
            using (var form = new MainForm())
            {
                if (form.ShowDialog(dialogOwner) == DialogResult.OK)
                {
                    content = form.FormattedCode;
                    return DialogResult.OK;
                }
            }

            return DialogResult.Cancel;
        }
    }
}
