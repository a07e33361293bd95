using System.Reflection;
using System.Windows.Forms;
using WLWSourceCodePlugin;
using WriterHost;
using Xunit;

namespace CSharpPluginTests
{
    public class SourceCodePluginTests
    {
        private static T Get<T>(MainForm form, string name)
        {
            return (T)typeof(MainForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        private static void Check(MainForm form, string name, bool value)
        {
            Get<CheckBox>(form, name).Checked = value;
        }

        private static string Line(string color, string text)
        {
            return "<pre style=\"background-color: " + color + "; font-family: consolas,'Courier New',courier,monospace; font-size: 12px; width: 100%; margin: 0em\">" + text + "</pre>";
        }

        private static MainForm OpenForm()
        {
            var form = new MainForm();
            form.Show();
            Get<ComboBox>(form, "FontSizeCombo").SelectedIndex = 4;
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
                Get<ComboBox>(form, "LanguageCombo").SelectedIndex = 2;
                Get<ComboBox>(form, "FontSizeCombo").SelectedIndex = 4;
                Check(form, "EnableSelectionCheckBox", false);
                Check(form, "EnableLineNumbersCheckBox", true);
                Check(form, "EnableBoxCheckBox", true);
                Check(form, "AltLinesCheckBox", true);
                Check(form, "TabsToSpacesCheckBox", true);
                Get<TextBox>(form, "NumberOfSpacesTextBox").Text = "2";
                Get<TextBox>(form, "BorderColorTextBox").Text = "#123456";
                Get<TextBox>(form, "BoxWidthTextBox").Text = "640";
                Get<TextBox>(form, "AltColor1TextBox").Text = "#111111";
                Get<TextBox>(form, "AltColor2TextBox").Text = "#222222";
                Get<TextBox>(form, "SourceCodeTextBox").Text = "int a;\n\tif (a < 1) {}";
                Get<Button>(form, "InsertButton").PerformClick();
            }, () => host.InsertContent(new SourceCodePlugin()));

            string html = host.PostHtml;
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
                Get<TextBox>(form, "SelectionColorTextBox").Text = "#FFFF00";
                Get<TextBox>(form, "BackgroundColorTextBox").Text = "#EEEEEE";
                var start = Get<TextBox>(form, "StartSelectionTextBox");
                var end = Get<TextBox>(form, "EndSelectionTextBox");

                start.Text = "2";
                end.Text = "3";
                Assert.Equal(Line("#FFFFFF", "a") + Line("#FFFF00", "b") + Line("#FFFF00", "c") + Line("#FFFFFF", "d"), formatLines.Invoke(form, new object[] { "a\nb\nc\nd" }));

                Check(form, "EnableBoxCheckBox", true);
                start.Text = "x";
                Assert.Equal(Line("#EEEEEE", "a") + Line("#EEEEEE", "b"), formatLines.Invoke(form, new object[] { "a\nb" }));

                start.Text = "1";
                end.Text = "";
                Assert.Equal(Line("#EEEEEE", "a") + Line("#EEEEEE", "b"), formatLines.Invoke(form, new object[] { "a\nb" }));
            }
        }

        [Fact]
        public void TabsBecomeTheSetNumberOfSpaces()
        {
            using (var form = OpenForm())
            {
                Get<ComboBox>(form, "LanguageCombo").SelectedIndex = 16;
                Get<TextBox>(form, "SourceCodeTextBox").Text = "\tmy $x = 1 < 2;";
                Check(form, "TabsToSpacesCheckBox", true);
                Get<TextBox>(form, "NumberOfSpacesTextBox").Text = "3";
                Assert.Equal("<pre>" + Line("#FFFFFF", "   my $x = 1 &lt; 2;") + "</pre>", form.FormattedCode);
            }
        }

        [Fact]
        public void SettingsAreSavedOnClosingAndReadOnTheNextLoad()
        {
            WLWSourceCodePlugin.Properties.Settings.Default.Reset();
            var form = OpenForm();
            Get<ComboBox>(form, "LanguageCombo").SelectedIndex = 18;
            Check(form, "EnableLineNumbersCheckBox", true);
            Get<TextBox>(form, "BoxWidthTextBox").Text = "321";
            form.Close();

            WLWSourceCodePlugin.Properties.Settings.Default.Reload();
            using (var next = new MainForm())
            {
                next.Show();
                Assert.Equal(18, Get<ComboBox>(next, "LanguageCombo").SelectedIndex);
                Assert.True(Get<CheckBox>(next, "EnableLineNumbersCheckBox").Checked);
                Assert.Equal("321", Get<TextBox>(next, "BoxWidthTextBox").Text);
            }
        }
    }
}
