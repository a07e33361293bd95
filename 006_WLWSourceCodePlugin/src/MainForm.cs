/*
 * Turns pasted source code into an HTML fragment with syntax colouring and shows it in an embedded
 * browser. Almost every control event calls Preview, which reads the tab width and then calls
 * FormatCode. FormatCode picks a highlighter from the language list, runs the text through it, and
 * passes the result to FormatLines, which wraps each line in its own styled pre block. The whole
 * result is then optionally wrapped in a bordered box and kept in formattedCode, which callers
 * read through FormattedCode after Insert closes the dialog with OK. Load fills the controls from
 * saved settings, and FormClosing writes them back.
 */
using System;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Wilco.SyntaxHighlighting;

namespace WLWSourceCodePlugin
{
	public partial class MainForm : Form
	{
		/// <summary>
		/// One parser is built in the constructor and handed to every highlighter that
		/// GetHighlighter creates.
		/// </summary>
		private IParser htmlParser;
		/// <summary>
		/// Rebuilt on every FormatCode call from the current language index, and null when no
		/// language is selected.
		/// </summary>
		private HighlighterBase highlighter;

		/// <summary>
		/// Holds the last HTML that FormatCode produced. It stays null until a language is chosen,
		/// and it keeps its old value whenever no highlighter is found.
		/// </summary>
		private string formattedCode;
		/// <summary>
		/// Set only in Preview, when Tabs to Spaces is checked and the count parses. A later count
		/// that fails to parse leaves the previous value in place.
		/// </summary>
		private string spacesTab;

		public String FormattedCode
		{
			get { return formattedCode; }
		}

		public MainForm()
		{
			htmlParser = new HtmlParser();

			InitializeComponent();
		}

		private void PreviewButton_Click(object sender, EventArgs e)
		{
			Preview();
		}

		/// <summary>
		/// Insert reformats without going through Preview, so it uses the tab width stored by the
		/// last Preview; the OK result tells the caller to read FormattedCode.
		/// </summary>
		private void InsertButton_Click(object sender, EventArgs e)
		{
			FormatCode();
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		private void CANCELButton_Click(object sender, EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		/// <summary>
		/// The placeholders are the border colour, the box width in pixels taken exactly as typed,
		/// the background colour, and the per-line HTML from FormatLines.
		/// </summary>
		static string styleFormat = @"<pre style=""border: 1px solid {0};padding-bottom: 5px;width: {1}px;min-height: 40px;overflow: auto;background-color: {2};padding: 5px;"">{3}</pre>";
		/// <summary>
		/// The placeholders are the line background, the font size in px, and the line content;
		/// full width and zero margin make the stacked pre blocks read as one continuous block.
		/// </summary>
		static string styleAltLine = @"<pre style=""background-color: {0}; font-family: consolas,'Courier New',courier,monospace; font-size: {1}px; width: 100%; margin: 0em"">{2}</pre>";

        /// <summary>
        /// Splits only on '\n', so a trailing '\r' from Windows line endings stays inside each
        /// line's block. Each line is numbered first, then coloured: a selection colour takes
        /// priority over alternating colours, which take priority over the plain background.
        /// </summary>
        protected string FormatLines(string code)
        {
			StringBuilder formattedCode = new StringBuilder();

			string[] lines = code.Split('\n');

			for (int i = 0; i < lines.Length; i++)
			{
				if (EnableLineNumbersCheckBox.Checked)
				{
					lines[i] = String.Format("{0,3}: {1}", i + 1, lines[i]);
				}

                if (EnableSelectionCheckBox.Checked)
                {
					int selStart = -1, selEnd = -1;

					try
					{
						selStart = Int32.Parse(StartSelectionTextBox.Text);
						selEnd = Int32.Parse(EndSelectionTextBox.Text);
					}
					catch (Exception)
					{
					}

					// The range is 1-based and inclusive. If either box fails to parse, the end
					// stays -1 (a bad start skips parsing the end), so no line matches.
					if (i + 1 >= selStart && i + 1 <= selEnd)
					{
						// The font size is the list index plus 8 because the list runs from 8 to
						// 16 in steps of one, so index 2 gives 10px. Text typed into the combo is
						// ignored, and with no selection the size is 7.
						lines[i] = String.Format(styleAltLine, SelectionColorTextBox.Text, FontSizeCombo.SelectedIndex + 8, lines[i]);
					}
					else
					{
						if (AltLinesCheckBox.Checked)
						{
							// The index counts from zero, so the first, third and fifth lines get
							// colour 1.
							if (i % 2 == 0)
							{
								lines[i] = String.Format(styleAltLine, AltColor1TextBox.Text, FontSizeCombo.SelectedIndex + 8, lines[i]);
							}
							else
							{
								lines[i] = String.Format(styleAltLine, AltColor2TextBox.Text, FontSizeCombo.SelectedIndex + 8, lines[i]);
							}
						}
						else
						{
							// Without a box the background is white. With a box it matches the box
							// background, so the lines don't show against it.
							lines[i] = String.Format(styleAltLine, (EnableBoxCheckBox.Checked ? BackgroundColorTextBox.Text : "#FFFFFF"), FontSizeCombo.SelectedIndex + 8, lines[i]);
						}
					}
                }
                else if (AltLinesCheckBox.Checked)
                {
					if (i % 2 == 0)
					{
						lines[i] = String.Format(styleAltLine, AltColor1TextBox.Text, FontSizeCombo.SelectedIndex + 8, lines[i]);
					}
					else
					{
						lines[i] = String.Format(styleAltLine, AltColor2TextBox.Text, FontSizeCombo.SelectedIndex + 8, lines[i]);
					}
                }
				else
                {
					lines[i] = String.Format(styleAltLine, (EnableBoxCheckBox.Checked ? BackgroundColorTextBox.Text : "#FFFFFF"), FontSizeCombo.SelectedIndex + 8, lines[i]);
				}

				formattedCode.Append(lines[i]);
			}

			return formattedCode.ToString();
        }

		protected void FormatCode()
		{
			highlighter = GetHighlighter();

			String code = SourceCodeTextBox.Text;

			if (TabsToSpacesCheckBox.Checked)
			{
				// Tabs are replaced before highlighting, so the spacing survives into the HTML.
				code = SourceCodeTextBox.Text.Replace("\t", spacesTab);
			}
		
			// With no language selected nothing is formatted, and the previous result stays.
			if (highlighter != null)
			{
				if (EnableBoxCheckBox.Checked)
				{
					// The width text is inserted as typed, so a non-numeric value reaches the
					// style attribute unchanged.
					formattedCode = String.Format(styleFormat, 
						BorderColorTextBox.Text, 
						BoxWidthTextBox.Text, 
						BackgroundColorTextBox.Text, 
						FormatLines(highlighter.Parse(code)));
				}
                else
                {
					formattedCode = "<pre>" + FormatLines(highlighter.Parse(code)) + "</pre>";
				}
			}
		}

		protected void Preview()
		{
			if (TabsToSpacesCheckBox.Checked)
			{
				try
				{
					// A blank or non-numeric count throws here and is swallowed, which keeps the
					// earlier spacesTab.
					spacesTab = new string(' ', Int32.Parse(NumberOfSpacesTextBox.Text));
				}
				catch (Exception)
				{
				}
			}

			FormatCode();

			// Before any language has been chosen this assigns null, because formattedCode has not
			// been set yet.
			this.FormattedSourceCodeBrowser.DocumentText = formattedCode;
		}

		/// <summary>
		/// Only enables or disables the inputs. Formatting reads the checkboxes directly, so the
		/// values in disabled inputs stay in place but are not applied.
		/// </summary>
		protected void UpdateGUI()
		{
			NumberOfSpacesTextBox.Enabled = TabsToSpacesCheckBox.Checked;

			BorderColorButton.Enabled = EnableBoxCheckBox.Checked;
			BorderColorTextBox.Enabled = EnableBoxCheckBox.Checked;
			BackgroundColorButton.Enabled = EnableBoxCheckBox.Checked;
			BackgroundColorTextBox.Enabled = EnableBoxCheckBox.Checked;
			BoxWidthTextBox.Enabled = EnableBoxCheckBox.Checked;

			AltColor1Button.Enabled = AltLinesCheckBox.Checked;
			AltColor1TextBox.Enabled = AltLinesCheckBox.Checked;
			AltColor2Button.Enabled = AltLinesCheckBox.Checked;
			AltColor2TextBox.Enabled = AltLinesCheckBox.Checked;

			StartSelectionTextBox.Enabled = EnableSelectionCheckBox.Checked;
			EndSelectionTextBox.Enabled = EnableSelectionCheckBox.Checked;
			SelectionColorButton.Enabled = EnableSelectionCheckBox.Checked;
			SelectionColorTextBox.Enabled = EnableSelectionCheckBox.Checked;
		}

        /// <summary>
        /// The case numbers must follow the item order of LanguageCombo. Reordering either side
        /// pairs languages with the wrong highlighter, and any index outside 0–23 gives null.
        /// </summary>
        protected HighlighterBase GetHighlighter()
        {
            if (LanguageCombo.SelectedIndex != -1)
            {
				switch (LanguageCombo.SelectedIndex)
				{
					case 0:
						return new ASPXHighlighter(htmlParser);
					case 1:
						return new CHighlighter(htmlParser);
					case 2:
						return new CSharpHighlighter(htmlParser);
					case 3:
						return new CPPHighlighter(htmlParser);
					case 4:
						return new CobolHighlighter(htmlParser);
					case 5:
						return new ColdFusionHighlighter(htmlParser);
					case 6:
						return new CSSHighlighter(htmlParser);
					case 7:
						return new EiffelHighlighter(htmlParser);
					case 8:
						return new FortranHighlighter(htmlParser);
					case 9:
						return new HaskellHighlighter(htmlParser);
					case 10:
						return new JavaHighlighter(htmlParser);
					case 11:
						return new JavaScriptHighlighter(htmlParser);
					case 12:
						return new JScriptHighlighter(htmlParser);
					case 13:
						return new MercuryHighlighter(htmlParser);
					case 14:
						return new MSILHighlighter(htmlParser);
					case 15:
						return new PascalHighlighter(htmlParser);
					case 16:
						return new PerlHighlighter(htmlParser);
					case 17:
						return new PHPHighlighter(htmlParser);
					case 18:
						return new PythonHighlighter(htmlParser);
					case 19:
						return new RubyHighlighter(htmlParser);
					case 20:
						return new SQLHighlighter(htmlParser);
					case 21:
						return new VBHighlighter(htmlParser);
					case 22:
						return new VBSHighlighter(htmlParser);
					case 23:
						return new XMLHighlighter(htmlParser);					
				}
            }

			return null;
        }

		private void MainForm_Load(object sender, EventArgs e)
		{
			this.WindowState = Properties.Settings.Default.WindowState;
			if (this.WindowState == FormWindowState.Normal)
			{
				this.Size = Properties.Settings.Default.WindowSize;
			}

			this.BackgroundColorTextBox.BackColor = Properties.Settings.Default.CodeBackgroundColor;
			this.BorderColorTextBox.BackColor = Properties.Settings.Default.CodeBorderColor;
			this.SelectionColorTextBox.BackColor = Properties.Settings.Default.SelectionColor;

			// ToArgb puts alpha in the top byte. For opaque white that is FFFFFFFF, and dropping
			// the first two digits leaves "#FFFFFF".
			this.BackgroundColorTextBox.Text = "#" + String.Format("{0:X}", this.BackgroundColorTextBox.BackColor.ToArgb()).Substring(2);
			this.BorderColorTextBox.Text = "#" + String.Format("{0:X}", this.BorderColorTextBox.BackColor.ToArgb()).Substring(2);
			this.SelectionColorTextBox.Text = "#" + String.Format("{0:X}", this.SelectionColorTextBox.BackColor.ToArgb()).Substring(2);

			this.BoxWidthTextBox.Text = Properties.Settings.Default.BoxWidth;
			this.NumberOfSpacesTextBox.Text = Properties.Settings.Default.NumberOfSpacesPerTab;
			
			this.StartSelectionTextBox.Text = Properties.Settings.Default.SelectionStart;
			this.EndSelectionTextBox.Text = Properties.Settings.Default.SelectionEnd;

			this.AltColor1TextBox.BackColor = Properties.Settings.Default.Alt1Color;
			this.AltColor2TextBox.BackColor = Properties.Settings.Default.Alt2Color;

			this.AltColor1TextBox.Text = "#" + String.Format("{0:X}", AltColor1TextBox.BackColor.ToArgb()).Substring(2);
			this.AltColor2TextBox.Text = "#" + String.Format("{0:X}", AltColor2TextBox.BackColor.ToArgb()).Substring(2);

			// Each assignment fires SelectedIndexChanged and so Preview, which fills the preview
			// as the dialog opens.
			this.LanguageCombo.SelectedIndex = Properties.Settings.Default.SelectedLanguage;
			this.FontSizeCombo.SelectedIndex = Properties.Settings.Default.SelectedFontSize;

			// Called last so the enabled states match the checkboxes, which took their values from
			// settings during InitializeComponent.
			this.UpdateGUI();
		}

		private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			// The checkboxes are not written here because their data bindings already update the
			// settings whenever they change.
			Properties.Settings.Default.SelectedLanguage = this.LanguageCombo.SelectedIndex;
			Properties.Settings.Default.SelectedFontSize = this.FontSizeCombo.SelectedIndex;
			// A minimised window keeps the state and size saved before, so the dialog never opens
			// minimised.
			if (this.WindowState != FormWindowState.Minimized)
			{
				Properties.Settings.Default.WindowState = this.WindowState;
			
				Properties.Settings.Default.WindowSize = this.Size;
			}

			// The colours are saved from BackColor, not from the hex text, and Load rebuilds the
			// text from them.
			Properties.Settings.Default.CodeBackgroundColor = this.BackgroundColorTextBox.BackColor;
			Properties.Settings.Default.CodeBorderColor = this.BorderColorTextBox.BackColor;
			Properties.Settings.Default.BoxWidth = BoxWidthTextBox.Text;

			Properties.Settings.Default.Alt1Color = AltColor1TextBox.BackColor;
			Properties.Settings.Default.Alt2Color = AltColor2TextBox.BackColor;

			Properties.Settings.Default.NumberOfSpacesPerTab = NumberOfSpacesTextBox.Text;

			Properties.Settings.Default.SelectionColor = SelectionColorTextBox.BackColor;
			Properties.Settings.Default.SelectionStart = StartSelectionTextBox.Text;
			Properties.Settings.Default.SelectionEnd = EndSelectionTextBox.Text;

			// Without this call, the values changed above last only for this session.
			Properties.Settings.Default.Save();
		}

		private void LanguageCombo_SelectedIndexChanged(object sender, EventArgs e)
		{
			Preview();
		}

		private void BackgroundColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog colorForm = new ColorDialog();

			// The text box keeps the chosen colour twice: BackColor as a swatch, which is the
			// value saved on close, and Text as the hex string placed into the HTML.
			if (colorForm.ShowDialog() == DialogResult.OK)
			{
				BackgroundColorTextBox.BackColor = colorForm.Color;
				BackgroundColorTextBox.Text = "#" + String.Format("{0:X}", colorForm.Color.ToArgb()).Substring(2);

				Preview();
			}
		}

		private void BorderColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog colorForm = new ColorDialog();

			if (colorForm.ShowDialog() == DialogResult.OK)
			{
				BorderColorTextBox.BackColor = colorForm.Color;
				BorderColorTextBox.Text = "#" + String.Format("{0:X}", colorForm.Color.ToArgb()).Substring(2);

				Preview();
			}
		}

		private void FontSizeCombo_SelectedIndexChanged(object sender, EventArgs e)
		{
			Preview();
		}

		/// <summary>
		/// Each keystroke rehighlights the whole text and reloads the browser.
		/// </summary>
		private void SourceCodeTextBox_TextChanged(object sender, EventArgs e)
		{
			Preview();
		}

		private void BoxWidthTextBox_TextChanged(object sender, EventArgs e)
		{
			Preview();
		}

		/// <summary>
		/// UpdateGUI runs first so the box inputs are enabled or disabled before the preview is
		/// rebuilt.
		/// </summary>
		private void EnableBoxCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			UpdateGUI();
			Preview();
		}

		private void AltColor1Button_Click(object sender, EventArgs e)
		{
			ColorDialog colorForm = new ColorDialog();

			if (colorForm.ShowDialog() == DialogResult.OK)
			{
				AltColor1TextBox.BackColor = colorForm.Color;
				AltColor1TextBox.Text = "#" + String.Format("{0:X}", colorForm.Color.ToArgb()).Substring(2);

				Preview();
			}
		}

		private void AltColor2Button_Click(object sender, EventArgs e)
		{
			ColorDialog colorForm = new ColorDialog();

			if (colorForm.ShowDialog() == DialogResult.OK)
			{
				AltColor2TextBox.BackColor = colorForm.Color;
				AltColor2TextBox.Text = "#" + String.Format("{0:X}", colorForm.Color.ToArgb()).Substring(2);

				Preview();
			}
		}

		private void AltLinesCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			UpdateGUI();
			Preview();
		}

		private void EnableLineNumbersCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			Preview();
		}

		private void TabsToSpacesCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			UpdateGUI();
			Preview();
		}

		/// <summary>
		/// A partly typed count that doesn't parse leaves the previous tab width in effect for this
		/// preview.
		/// </summary>
		private void NumberOfSpacesTextBox_TextChanged(object sender, EventArgs e)
		{
			Preview();
		}

		private void SelectionColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog colorForm = new ColorDialog();

			if (colorForm.ShowDialog() == DialogResult.OK)
			{
				SelectionColorTextBox.BackColor = colorForm.Color;
				SelectionColorTextBox.Text = "#" + String.Format("{0:X}", colorForm.Color.ToArgb()).Substring(2);

				Preview();
			}
		}

		private void EnableSelectionCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			UpdateGUI();
			Preview();
		}

		/// <summary>
		/// A half-typed number fails to parse in FormatLines, which leaves the selection empty
		/// until the text becomes valid.
		/// </summary>
		private void StartSelectionTextBox_TextChanged(object sender, EventArgs e)
		{
			Preview();
		}

		private void EndSelectionTextBox_TextChanged(object sender, EventArgs e)
		{
			Preview();
		}
	}
}
