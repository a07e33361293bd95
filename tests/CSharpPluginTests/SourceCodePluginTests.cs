/*
 * The tests fill the source-code plug-in's MainForm through its private controls and compare the
 * exact HTML it makes. OpenForm shows a form with font size index 4 and every formatting option
 * off, so each test turns on only what it checks. Line builds the pre element that each code line
 * becomes; only its background colour and text vary. FormatLines is private, so it is called
 * through reflection.
 */
using System.Reflection;
using System.Windows.Forms;
using WLWSourceCodePlugin;
using WriterHost;
using Xunit;

namespace CSharpPluginTests
{
    public class SourceCodePluginTests
    {
        private static void Check(MainForm form, string name, bool value)
        {
            Dialogs.Field<CheckBox>(form, name).Checked = value;
        }

        private static string Line(string color, string text)
        {
            // Every test selects font size index 4 and expects 12px in this fixed style.
            return "<pre style=\"background-color: " + color + "; font-family: consolas,'Courier New',courier,monospace; font-size: 12px; width: 100%; margin: 0em\">" + text + "</pre>";
        }

        private static MainForm OpenForm()
        {
            var form = new MainForm();
            form.Show();
            Dialogs.Field<ComboBox>(form, "FontSizeCombo").SelectedIndex = 4;
            foreach (var box in new[] { "EnableLineNumbersCheckBox", "EnableBoxCheckBox", "AltLinesCheckBox", "EnableSelectionCheckBox", "TabsToSpacesCheckBox" })
            {
                Check(form, box, false);
            }
            return form;
        }

        [Fact]
        public void InsertsFormattedCode()
        {
            var host = new PostEditorForm("");
            Dialogs.Answer<MainForm>(form =>
            {
                // Index 2 must be a language whose highlighter colours int and if as keywords,
                // with colour #0000FF.
                Dialogs.Field<ComboBox>(form, "LanguageCombo").SelectedIndex = 2;
                Dialogs.Field<ComboBox>(form, "FontSizeCombo").SelectedIndex = 4;
                Check(form, "EnableSelectionCheckBox", false);
                Check(form, "EnableLineNumbersCheckBox", true);
                Check(form, "EnableBoxCheckBox", true);
                Check(form, "AltLinesCheckBox", true);
                Check(form, "TabsToSpacesCheckBox", true);
                Dialogs.Field<TextBox>(form, "NumberOfSpacesTextBox").Text = "2";
                Dialogs.Field<TextBox>(form, "BorderColorTextBox").Text = "#123456";
                Dialogs.Field<TextBox>(form, "BoxWidthTextBox").Text = "640";
                Dialogs.Field<TextBox>(form, "AltColor1TextBox").Text = "#111111";
                Dialogs.Field<TextBox>(form, "AltColor2TextBox").Text = "#222222";
                Dialogs.Field<TextBox>(form, "SourceCodeTextBox").Text = "int a;\n\tif (a < 1) {}";
                Dialogs.Field<Button>(form, "InsertButton").PerformClick();
            }, () => host.InsertContent(new SourceCodePlugin()));

            // The outer pre takes its border colour and width from the box fields. Line numbers
            // are padded to three characters ("  1: "), and the lines alternate #111111 and
            // #222222. The tab becomes two spaces after the number, and "<" becomes "&lt;".
            Assert.Equal("<pre style=\"border: 1px solid #123456;padding-bottom: 5px;width: 640px;min-height: 40px;overflow: auto;background-color: #F5F5F5;padding: 5px;\">"
                + Line("#111111", "  1: <span style=\"color:#0000FF;\">int</span> a;")
                + Line("#222222", "  2:   <span style=\"color:#0000FF;\">if</span> (a &lt; <span>1</span>) {}") + "</pre>", host.PostHtml);
        }

        [Fact]
        public void SelectionRangeIsOneBasedAndInclusive()
        {
            using (var form = OpenForm())
            {
                MethodInfo formatLines = typeof(MainForm).GetMethod("FormatLines", BindingFlags.NonPublic | BindingFlags.Instance);
                Check(form, "EnableSelectionCheckBox", true);
                Dialogs.Field<TextBox>(form, "SelectionColorTextBox").Text = "#FFFF00";
                Dialogs.Field<TextBox>(form, "BackgroundColorTextBox").Text = "#EEEEEE";
                var start = Dialogs.Field<TextBox>(form, "StartSelectionTextBox");
                var end = Dialogs.Field<TextBox>(form, "EndSelectionTextBox");

                start.Text = "2";
                end.Text = "3";
                Assert.Equal(Line("#FFFFFF", "a") + Line("#FFFF00", "b") + Line("#FFFF00", "c") + Line("#FFFFFF", "d"), formatLines.Invoke(form, new object[] { "a\nb\nc\nd" }));

                Check(form, "EnableBoxCheckBox", true);
                start.Text = "x";
                // A start that isn't a number turns the selection off. With the box on, every line
                // takes BackgroundColor, #EEEEEE.
                Assert.Equal(Line("#EEEEEE", "a") + Line("#EEEEEE", "b"), formatLines.Invoke(form, new object[] { "a\nb" }));

                start.Text = "1";
                end.Text = "";
                // An empty end also turns the selection off, even with a valid start.
                Assert.Equal(Line("#EEEEEE", "a") + Line("#EEEEEE", "b"), formatLines.Invoke(form, new object[] { "a\nb" }));
            }
        }

        [Fact]
        public void TabsBecomeTheSetNumberOfSpaces()
        {
            using (var form = OpenForm())
            {
                Dialogs.Field<ComboBox>(form, "LanguageCombo").SelectedIndex = 16;
                Dialogs.Field<TextBox>(form, "SourceCodeTextBox").Text = "\tmy $x = 1 < 2;";
                Check(form, "TabsToSpacesCheckBox", true);
                Dialogs.Field<TextBox>(form, "NumberOfSpacesTextBox").Text = "3";
                // Index 16 yields no spans, only HTML encoding. With the box off, FormattedCode
                // wraps the lines in a bare pre, and the tab becomes three spaces.
                Assert.Equal("<pre>" + Line("#FFFFFF", "   my $x = 1 &lt; 2;") + "</pre>", form.FormattedCode);
            }
        }

        [Fact]
        public void SettingsAreSavedOnClosingAndReadOnTheNextLoad()
        {
            // Reset clears stored settings so that the values checked come only from this test.
            // Close must save them, and Reload re-reads storage so the next form sees the saved
            // values rather than ones still in memory.
            WLWSourceCodePlugin.Properties.Settings.Default.Reset();
            var form = OpenForm();
            Dialogs.Field<ComboBox>(form, "LanguageCombo").SelectedIndex = 18;
            Check(form, "EnableLineNumbersCheckBox", true);
            Dialogs.Field<TextBox>(form, "BoxWidthTextBox").Text = "321";
            form.Close();

            WLWSourceCodePlugin.Properties.Settings.Default.Reload();
            using (var next = new MainForm())
            {
                next.Show();
                Assert.Equal(18, Dialogs.Field<ComboBox>(next, "LanguageCombo").SelectedIndex);
                Assert.True(Dialogs.Field<CheckBox>(next, "EnableLineNumbersCheckBox").Checked);
                Assert.Equal("321", Dialogs.Field<TextBox>(next, "BoxWidthTextBox").Text);
            }
        }
    }
}
