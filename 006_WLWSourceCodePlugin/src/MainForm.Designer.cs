namespace WLWSourceCodePlugin
{
	partial class MainForm
	{
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.FormattedSourceCodeBrowser = new System.Windows.Forms.WebBrowser();
			this.LanguageCombo = new System.Windows.Forms.ComboBox();
			this.SourceCodeTextBox = new System.Windows.Forms.TextBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.groupBox4 = new System.Windows.Forms.GroupBox();
			this.label11 = new System.Windows.Forms.Label();
			this.SelectionColorTextBox = new System.Windows.Forms.TextBox();
			this.SelectionColorButton = new System.Windows.Forms.Button();
			this.EndSelectionTextBox = new System.Windows.Forms.TextBox();
			this.StartSelectionTextBox = new System.Windows.Forms.TextBox();
			this.label9 = new System.Windows.Forms.Label();
			this.label10 = new System.Windows.Forms.Label();
			this.groupBox3 = new System.Windows.Forms.GroupBox();
			this.AltColor1TextBox = new System.Windows.Forms.TextBox();
			this.label6 = new System.Windows.Forms.Label();
			this.AltColor1Button = new System.Windows.Forms.Button();
			this.AltColor2TextBox = new System.Windows.Forms.TextBox();
			this.AltColor2Button = new System.Windows.Forms.Button();
			this.label7 = new System.Windows.Forms.Label();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.BoxWidthTextBox = new System.Windows.Forms.TextBox();
			this.BackgroundColorTextBox = new System.Windows.Forms.TextBox();
			this.label2 = new System.Windows.Forms.Label();
			this.BackgroundColorButton = new System.Windows.Forms.Button();
			this.BorderColorTextBox = new System.Windows.Forms.TextBox();
			this.BorderColorButton = new System.Windows.Forms.Button();
			this.label3 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.NumberOfSpacesTextBox = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.FontSizeCombo = new System.Windows.Forms.ComboBox();
			this.label4 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
			this.PreviewButton = new System.Windows.Forms.Button();
			this.InsertButton = new System.Windows.Forms.Button();
			this.CANCELButton = new System.Windows.Forms.Button();
			this.splitContainer1 = new System.Windows.Forms.SplitContainer();
			this.EnableSelectionCheckBox = new System.Windows.Forms.CheckBox();
			this.AltLinesCheckBox = new System.Windows.Forms.CheckBox();
			this.EnableBoxCheckBox = new System.Windows.Forms.CheckBox();
			this.TabsToSpacesCheckBox = new System.Windows.Forms.CheckBox();
			this.EnableLineNumbersCheckBox = new System.Windows.Forms.CheckBox();
			this.panel1.SuspendLayout();
			this.groupBox4.SuspendLayout();
			this.groupBox3.SuspendLayout();
			this.groupBox2.SuspendLayout();
			this.groupBox1.SuspendLayout();
			this.flowLayoutPanel1.SuspendLayout();
			this.splitContainer1.Panel1.SuspendLayout();
			this.splitContainer1.Panel2.SuspendLayout();
			this.splitContainer1.SuspendLayout();
			this.SuspendLayout();
			// 
			// FormattedSourceCodeBrowser
			// 
			this.FormattedSourceCodeBrowser.Dock = System.Windows.Forms.DockStyle.Fill;
			this.FormattedSourceCodeBrowser.Location = new System.Drawing.Point(3, 3);
			this.FormattedSourceCodeBrowser.MinimumSize = new System.Drawing.Size(20, 20);
			this.FormattedSourceCodeBrowser.Name = "FormattedSourceCodeBrowser";
			this.FormattedSourceCodeBrowser.Size = new System.Drawing.Size(428, 419);
			this.FormattedSourceCodeBrowser.TabIndex = 0;
			// 
			// LanguageCombo
			// 
			this.LanguageCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.LanguageCombo.Items.AddRange(new object[] {
			"ASPX",
			"C",
			"C#",
			"C++",
			"COBOL",
			"Cold Fusion",
			"CSS",
			"Eiffel",
			"Fortran",
			"Haskell",
			"Java",
			"JavaScript",
			"JScript",
			"Mercury",
			"MSIL",
			"Pascal",
			"Perl             ",
			"PHP",
			"Python",
			"Ruby",
			"SQL   ",
			"Visual Basic",
			"Visual Basic Script",
			"XML"});
			this.LanguageCombo.Location = new System.Drawing.Point(6, 31);
			this.LanguageCombo.Name = "LanguageCombo";
			this.LanguageCombo.Size = new System.Drawing.Size(147, 21);
			this.LanguageCombo.TabIndex = 2;
			this.LanguageCombo.SelectedIndexChanged += new System.EventHandler(this.LanguageCombo_SelectedIndexChanged);
			// 
			// SourceCodeTextBox
			// 
			this.SourceCodeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.SourceCodeTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SourceCodeTextBox.Font = new System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.SourceCodeTextBox.Location = new System.Drawing.Point(3, 3);
			this.SourceCodeTextBox.Multiline = true;
			this.SourceCodeTextBox.Name = "SourceCodeTextBox";
			this.SourceCodeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			this.SourceCodeTextBox.Size = new System.Drawing.Size(437, 419);
			this.SourceCodeTextBox.TabIndex = 3;
			this.SourceCodeTextBox.WordWrap = false;
			this.SourceCodeTextBox.TextChanged += new System.EventHandler(this.SourceCodeTextBox_TextChanged);
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.groupBox4);
			this.panel1.Controls.Add(this.groupBox3);
			this.panel1.Controls.Add(this.groupBox2);
			this.panel1.Controls.Add(this.groupBox1);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Padding = new System.Windows.Forms.Padding(3);
			this.panel1.Size = new System.Drawing.Size(881, 105);
			this.panel1.TabIndex = 4;
			// 
			// groupBox4
			// 
			this.groupBox4.Controls.Add(this.label11);
			this.groupBox4.Controls.Add(this.SelectionColorTextBox);
			this.groupBox4.Controls.Add(this.SelectionColorButton);
			this.groupBox4.Controls.Add(this.EndSelectionTextBox);
			this.groupBox4.Controls.Add(this.EnableSelectionCheckBox);
			this.groupBox4.Controls.Add(this.StartSelectionTextBox);
			this.groupBox4.Controls.Add(this.label9);
			this.groupBox4.Controls.Add(this.label10);
			this.groupBox4.Dock = System.Windows.Forms.DockStyle.Left;
			this.groupBox4.Location = new System.Drawing.Point(729, 3);
			this.groupBox4.Name = "groupBox4";
			this.groupBox4.Size = new System.Drawing.Size(149, 99);
			this.groupBox4.TabIndex = 15;
			this.groupBox4.TabStop = false;
			this.groupBox4.Text = "Selection";
			// 
			// label11
			// 
			this.label11.AutoSize = true;
			this.label11.Location = new System.Drawing.Point(6, 73);
			this.label11.Name = "label11";
			this.label11.Size = new System.Drawing.Size(31, 13);
			this.label11.TabIndex = 18;
			this.label11.Text = "Color";
			// 
			// SelectionColorTextBox
			// 
			this.SelectionColorTextBox.Location = new System.Drawing.Point(43, 69);
			this.SelectionColorTextBox.Name = "SelectionColorTextBox";
			this.SelectionColorTextBox.ReadOnly = true;
			this.SelectionColorTextBox.Size = new System.Drawing.Size(75, 20);
			this.SelectionColorTextBox.TabIndex = 16;
			// 
			// SelectionColorButton
			// 
			this.SelectionColorButton.Location = new System.Drawing.Point(116, 68);
			this.SelectionColorButton.Name = "SelectionColorButton";
			this.SelectionColorButton.Size = new System.Drawing.Size(27, 22);
			this.SelectionColorButton.TabIndex = 17;
			this.SelectionColorButton.Text = "...";
			this.SelectionColorButton.UseVisualStyleBackColor = true;
			this.SelectionColorButton.Click += new System.EventHandler(this.SelectionColorButton_Click);
			// 
			// EndSelectionTextBox
			// 
			this.EndSelectionTextBox.Location = new System.Drawing.Point(77, 47);
			this.EndSelectionTextBox.Name = "EndSelectionTextBox";
			this.EndSelectionTextBox.Size = new System.Drawing.Size(66, 20);
			this.EndSelectionTextBox.TabIndex = 3;
			this.EndSelectionTextBox.TextChanged += new System.EventHandler(this.EndSelectionTextBox_TextChanged);
			// 
			// StartSelectionTextBox
			// 
			this.StartSelectionTextBox.Location = new System.Drawing.Point(6, 47);
			this.StartSelectionTextBox.Name = "StartSelectionTextBox";
			this.StartSelectionTextBox.Size = new System.Drawing.Size(65, 20);
			this.StartSelectionTextBox.TabIndex = 0;
			this.StartSelectionTextBox.TextChanged += new System.EventHandler(this.StartSelectionTextBox_TextChanged);
			// 
			// label9
			// 
			this.label9.AutoSize = true;
			this.label9.Location = new System.Drawing.Point(6, 31);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(52, 13);
			this.label9.TabIndex = 2;
			this.label9.Text = "Start Line";
			// 
			// label10
			// 
			this.label10.AutoSize = true;
			this.label10.Location = new System.Drawing.Point(77, 31);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(49, 13);
			this.label10.TabIndex = 4;
			this.label10.Text = "End Line";
			// 
			// groupBox3
			// 
			this.groupBox3.Controls.Add(this.AltColor1TextBox);
			this.groupBox3.Controls.Add(this.label6);
			this.groupBox3.Controls.Add(this.AltColor1Button);
			this.groupBox3.Controls.Add(this.AltColor2TextBox);
			this.groupBox3.Controls.Add(this.AltColor2Button);
			this.groupBox3.Controls.Add(this.label7);
			this.groupBox3.Controls.Add(this.AltLinesCheckBox);
			this.groupBox3.Dock = System.Windows.Forms.DockStyle.Left;
			this.groupBox3.Location = new System.Drawing.Point(542, 3);
			this.groupBox3.Name = "groupBox3";
			this.groupBox3.Size = new System.Drawing.Size(187, 99);
			this.groupBox3.TabIndex = 14;
			this.groupBox3.TabStop = false;
			this.groupBox3.Text = "Alternating Line Colors";
			// 
			// AltColor1TextBox
			// 
			this.AltColor1TextBox.Location = new System.Drawing.Point(52, 39);
			this.AltColor1TextBox.Name = "AltColor1TextBox";
			this.AltColor1TextBox.ReadOnly = true;
			this.AltColor1TextBox.Size = new System.Drawing.Size(100, 20);
			this.AltColor1TextBox.TabIndex = 11;
			// 
			// label6
			// 
			this.label6.AutoSize = true;
			this.label6.Location = new System.Drawing.Point(6, 42);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(40, 13);
			this.label6.TabIndex = 10;
			this.label6.Text = "Color 1";
			// 
			// AltColor1Button
			// 
			this.AltColor1Button.Location = new System.Drawing.Point(150, 38);
			this.AltColor1Button.Name = "AltColor1Button";
			this.AltColor1Button.Size = new System.Drawing.Size(27, 22);
			this.AltColor1Button.TabIndex = 12;
			this.AltColor1Button.Text = "...";
			this.AltColor1Button.UseVisualStyleBackColor = true;
			this.AltColor1Button.Click += new System.EventHandler(this.AltColor1Button_Click);
			// 
			// AltColor2TextBox
			// 
			this.AltColor2TextBox.Location = new System.Drawing.Point(52, 72);
			this.AltColor2TextBox.Name = "AltColor2TextBox";
			this.AltColor2TextBox.ReadOnly = true;
			this.AltColor2TextBox.Size = new System.Drawing.Size(100, 20);
			this.AltColor2TextBox.TabIndex = 14;
			// 
			// AltColor2Button
			// 
			this.AltColor2Button.Location = new System.Drawing.Point(150, 71);
			this.AltColor2Button.Name = "AltColor2Button";
			this.AltColor2Button.Size = new System.Drawing.Size(27, 22);
			this.AltColor2Button.TabIndex = 15;
			this.AltColor2Button.Text = "...";
			this.AltColor2Button.UseVisualStyleBackColor = true;
			this.AltColor2Button.Click += new System.EventHandler(this.AltColor2Button_Click);
			// 
			// label7
			// 
			this.label7.AutoSize = true;
			this.label7.Location = new System.Drawing.Point(6, 74);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(40, 13);
			this.label7.TabIndex = 13;
			this.label7.Text = "Color 2";
			// 
			// groupBox2
			// 
			this.groupBox2.Controls.Add(this.BoxWidthTextBox);
			this.groupBox2.Controls.Add(this.BackgroundColorTextBox);
			this.groupBox2.Controls.Add(this.EnableBoxCheckBox);
			this.groupBox2.Controls.Add(this.label2);
			this.groupBox2.Controls.Add(this.BackgroundColorButton);
			this.groupBox2.Controls.Add(this.BorderColorTextBox);
			this.groupBox2.Controls.Add(this.BorderColorButton);
			this.groupBox2.Controls.Add(this.label3);
			this.groupBox2.Controls.Add(this.label5);
			this.groupBox2.Dock = System.Windows.Forms.DockStyle.Left;
			this.groupBox2.Location = new System.Drawing.Point(297, 3);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(245, 99);
			this.groupBox2.TabIndex = 13;
			this.groupBox2.TabStop = false;
			this.groupBox2.Text = "Box";
			// 
			// BoxWidthTextBox
			// 
			this.BoxWidthTextBox.Location = new System.Drawing.Point(6, 71);
			this.BoxWidthTextBox.Name = "BoxWidthTextBox";
			this.BoxWidthTextBox.Size = new System.Drawing.Size(100, 20);
			this.BoxWidthTextBox.TabIndex = 12;
			this.BoxWidthTextBox.TextChanged += new System.EventHandler(this.BoxWidthTextBox_TextChanged);
			// 
			// BackgroundColorTextBox
			// 
			this.BackgroundColorTextBox.Location = new System.Drawing.Point(112, 32);
			this.BackgroundColorTextBox.Name = "BackgroundColorTextBox";
			this.BackgroundColorTextBox.ReadOnly = true;
			this.BackgroundColorTextBox.Size = new System.Drawing.Size(100, 20);
			this.BackgroundColorTextBox.TabIndex = 5;
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(109, 16);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(92, 13);
			this.label2.TabIndex = 4;
			this.label2.Text = "Background Color";
			// 
			// BackgroundColorButton
			// 
			this.BackgroundColorButton.Location = new System.Drawing.Point(210, 31);
			this.BackgroundColorButton.Name = "BackgroundColorButton";
			this.BackgroundColorButton.Size = new System.Drawing.Size(27, 22);
			this.BackgroundColorButton.TabIndex = 6;
			this.BackgroundColorButton.Text = "...";
			this.BackgroundColorButton.UseVisualStyleBackColor = true;
			this.BackgroundColorButton.Click += new System.EventHandler(this.BackgroundColorButton_Click);
			// 
			// BorderColorTextBox
			// 
			this.BorderColorTextBox.Location = new System.Drawing.Point(112, 71);
			this.BorderColorTextBox.Name = "BorderColorTextBox";
			this.BorderColorTextBox.ReadOnly = true;
			this.BorderColorTextBox.Size = new System.Drawing.Size(100, 20);
			this.BorderColorTextBox.TabIndex = 8;
			// 
			// BorderColorButton
			// 
			this.BorderColorButton.Location = new System.Drawing.Point(210, 70);
			this.BorderColorButton.Name = "BorderColorButton";
			this.BorderColorButton.Size = new System.Drawing.Size(27, 22);
			this.BorderColorButton.TabIndex = 9;
			this.BorderColorButton.Text = "...";
			this.BorderColorButton.UseVisualStyleBackColor = true;
			this.BorderColorButton.Click += new System.EventHandler(this.BorderColorButton_Click);
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(109, 55);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(65, 13);
			this.label3.TabIndex = 7;
			this.label3.Text = "Border Color";
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.Location = new System.Drawing.Point(3, 55);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(56, 13);
			this.label5.TabIndex = 13;
			this.label5.Text = "Box Width";
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.NumberOfSpacesTextBox);
			this.groupBox1.Controls.Add(this.TabsToSpacesCheckBox);
			this.groupBox1.Controls.Add(this.EnableLineNumbersCheckBox);
			this.groupBox1.Controls.Add(this.LanguageCombo);
			this.groupBox1.Controls.Add(this.label1);
			this.groupBox1.Controls.Add(this.FontSizeCombo);
			this.groupBox1.Controls.Add(this.label4);
			this.groupBox1.Controls.Add(this.label8);
			this.groupBox1.Dock = System.Windows.Forms.DockStyle.Left;
			this.groupBox1.Location = new System.Drawing.Point(3, 3);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(294, 99);
			this.groupBox1.TabIndex = 12;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "Settings";
			// 
			// NumberOfSpacesTextBox
			// 
			this.NumberOfSpacesTextBox.Location = new System.Drawing.Point(165, 71);
			this.NumberOfSpacesTextBox.Name = "NumberOfSpacesTextBox";
			this.NumberOfSpacesTextBox.Size = new System.Drawing.Size(100, 20);
			this.NumberOfSpacesTextBox.TabIndex = 14;
			this.NumberOfSpacesTextBox.TextChanged += new System.EventHandler(this.NumberOfSpacesTextBox_TextChanged);
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(6, 15);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(55, 13);
			this.label1.TabIndex = 3;
			this.label1.Text = "Language";
			// 
			// FontSizeCombo
			// 
			this.FontSizeCombo.FormattingEnabled = true;
			this.FontSizeCombo.Items.AddRange(new object[] {
			"8",
			"9",
			"10",
			"11",
			"12",
			"13",
			"14",
			"15",
			"16"});
			this.FontSizeCombo.Location = new System.Drawing.Point(6, 71);
			this.FontSizeCombo.Name = "FontSizeCombo";
			this.FontSizeCombo.Size = new System.Drawing.Size(51, 21);
			this.FontSizeCombo.TabIndex = 10;
			this.FontSizeCombo.SelectedIndexChanged += new System.EventHandler(this.FontSizeCombo_SelectedIndexChanged);
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(6, 55);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(51, 13);
			this.label4.TabIndex = 11;
			this.label4.Text = "Font Size";
			// 
			// label8
			// 
			this.label8.AutoSize = true;
			this.label8.Location = new System.Drawing.Point(162, 55);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(93, 13);
			this.label8.TabIndex = 15;
			this.label8.Text = "Number of spaces";
			// 
			// flowLayoutPanel1
			// 
			this.flowLayoutPanel1.Controls.Add(this.PreviewButton);
			this.flowLayoutPanel1.Controls.Add(this.InsertButton);
			this.flowLayoutPanel1.Controls.Add(this.CANCELButton);
			this.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.flowLayoutPanel1.Location = new System.Drawing.Point(0, 530);
			this.flowLayoutPanel1.Name = "flowLayoutPanel1";
			this.flowLayoutPanel1.Padding = new System.Windows.Forms.Padding(3);
			this.flowLayoutPanel1.Size = new System.Drawing.Size(881, 36);
			this.flowLayoutPanel1.TabIndex = 7;
			// 
			// PreviewButton
			// 
			this.PreviewButton.Location = new System.Drawing.Point(6, 6);
			this.PreviewButton.Name = "PreviewButton";
			this.PreviewButton.Size = new System.Drawing.Size(75, 23);
			this.PreviewButton.TabIndex = 0;
			this.PreviewButton.Text = "Preview";
			this.PreviewButton.UseVisualStyleBackColor = true;
			this.PreviewButton.Click += new System.EventHandler(this.PreviewButton_Click);
			// 
			// InsertButton
			// 
			this.InsertButton.Location = new System.Drawing.Point(87, 6);
			this.InsertButton.Name = "InsertButton";
			this.InsertButton.Size = new System.Drawing.Size(75, 23);
			this.InsertButton.TabIndex = 1;
			this.InsertButton.Text = "Insert";
			this.InsertButton.UseVisualStyleBackColor = true;
			this.InsertButton.Click += new System.EventHandler(this.InsertButton_Click);
			// 
			// CANCELButton
			// 
			this.CANCELButton.Location = new System.Drawing.Point(168, 6);
			this.CANCELButton.Name = "CANCELButton";
			this.CANCELButton.Size = new System.Drawing.Size(75, 23);
			this.CANCELButton.TabIndex = 2;
			this.CANCELButton.Text = "Cancel";
			this.CANCELButton.UseVisualStyleBackColor = true;
			this.CANCELButton.Click += new System.EventHandler(this.CANCELButton_Click);
			// 
			// splitContainer1
			// 
			this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.splitContainer1.Location = new System.Drawing.Point(0, 105);
			this.splitContainer1.Name = "splitContainer1";
			this.splitContainer1.Panel1.Controls.Add(this.SourceCodeTextBox);
			this.splitContainer1.Panel1.Padding = new System.Windows.Forms.Padding(3);
			this.splitContainer1.Panel2.Controls.Add(this.FormattedSourceCodeBrowser);
			this.splitContainer1.Panel2.Padding = new System.Windows.Forms.Padding(3);
			this.splitContainer1.Size = new System.Drawing.Size(881, 425);
			this.splitContainer1.SplitterDistance = 443;
			this.splitContainer1.TabIndex = 8;
			// 
			// EnableSelectionCheckBox
			// 
			this.EnableSelectionCheckBox.AutoSize = true;
			this.EnableSelectionCheckBox.Checked = global::WLWSourceCodePlugin.Properties.Settings.Default.EnableSelection;
			this.EnableSelectionCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::WLWSourceCodePlugin.Properties.Settings.Default, "EnableSelection", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.EnableSelectionCheckBox.Location = new System.Drawing.Point(6, 14);
			this.EnableSelectionCheckBox.Name = "EnableSelectionCheckBox";
			this.EnableSelectionCheckBox.Size = new System.Drawing.Size(103, 17);
			this.EnableSelectionCheckBox.TabIndex = 1;
			this.EnableSelectionCheckBox.Text = "EnableSelection";
			this.EnableSelectionCheckBox.UseVisualStyleBackColor = true;
			this.EnableSelectionCheckBox.CheckedChanged += new System.EventHandler(this.EnableSelectionCheckBox_CheckedChanged);
			// 
			// AltLinesCheckBox
			// 
			this.AltLinesCheckBox.AutoSize = true;
			this.AltLinesCheckBox.Checked = global::WLWSourceCodePlugin.Properties.Settings.Default.EnableAlternatingLine;
			this.AltLinesCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::WLWSourceCodePlugin.Properties.Settings.Default, "EnableAlternatingLine", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.AltLinesCheckBox.Location = new System.Drawing.Point(9, 16);
			this.AltLinesCheckBox.Name = "AltLinesCheckBox";
			this.AltLinesCheckBox.Size = new System.Drawing.Size(104, 17);
			this.AltLinesCheckBox.TabIndex = 0;
			this.AltLinesCheckBox.Text = "Alternating Lines";
			this.AltLinesCheckBox.UseVisualStyleBackColor = true;
			this.AltLinesCheckBox.CheckedChanged += new System.EventHandler(this.AltLinesCheckBox_CheckedChanged);
			// 
			// EnableBoxCheckBox
			// 
			this.EnableBoxCheckBox.AutoSize = true;
			this.EnableBoxCheckBox.Checked = global::WLWSourceCodePlugin.Properties.Settings.Default.EnableBox;
			this.EnableBoxCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::WLWSourceCodePlugin.Properties.Settings.Default, "EnableBox", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.EnableBoxCheckBox.Location = new System.Drawing.Point(6, 31);
			this.EnableBoxCheckBox.Name = "EnableBoxCheckBox";
			this.EnableBoxCheckBox.Size = new System.Drawing.Size(80, 17);
			this.EnableBoxCheckBox.TabIndex = 14;
			this.EnableBoxCheckBox.Text = "Enable Box";
			this.EnableBoxCheckBox.UseVisualStyleBackColor = true;
			this.EnableBoxCheckBox.CheckedChanged += new System.EventHandler(this.EnableBoxCheckBox_CheckedChanged);
			// 
			// TabsToSpacesCheckBox
			// 
			this.TabsToSpacesCheckBox.AutoSize = true;
			this.TabsToSpacesCheckBox.Checked = global::WLWSourceCodePlugin.Properties.Settings.Default.EnableTabsToSpaces;
			this.TabsToSpacesCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::WLWSourceCodePlugin.Properties.Settings.Default, "EnableTabsToSpaces", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.TabsToSpacesCheckBox.Location = new System.Drawing.Point(165, 32);
			this.TabsToSpacesCheckBox.Name = "TabsToSpacesCheckBox";
			this.TabsToSpacesCheckBox.Size = new System.Drawing.Size(101, 17);
			this.TabsToSpacesCheckBox.TabIndex = 13;
			this.TabsToSpacesCheckBox.Text = "Tabs to Spaces";
			this.TabsToSpacesCheckBox.UseVisualStyleBackColor = true;
			this.TabsToSpacesCheckBox.CheckedChanged += new System.EventHandler(this.TabsToSpacesCheckBox_CheckedChanged);
			// 
			// EnableLineNumbersCheckBox
			// 
			this.EnableLineNumbersCheckBox.AutoSize = true;
			this.EnableLineNumbersCheckBox.Checked = global::WLWSourceCodePlugin.Properties.Settings.Default.EnableLineNumbers;
			this.EnableLineNumbersCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::WLWSourceCodePlugin.Properties.Settings.Default, "EnableLineNumbers", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.EnableLineNumbersCheckBox.Location = new System.Drawing.Point(65, 74);
			this.EnableLineNumbersCheckBox.Name = "EnableLineNumbersCheckBox";
			this.EnableLineNumbersCheckBox.Size = new System.Drawing.Size(91, 17);
			this.EnableLineNumbersCheckBox.TabIndex = 12;
			this.EnableLineNumbersCheckBox.Text = "Line Numbers";
			this.EnableLineNumbersCheckBox.UseVisualStyleBackColor = true;
			this.EnableLineNumbersCheckBox.CheckedChanged += new System.EventHandler(this.EnableLineNumbersCheckBox_CheckedChanged);
			// 
			// MainForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(881, 566);
			this.Controls.Add(this.splitContainer1);
			this.Controls.Add(this.flowLayoutPanel1);
			this.Controls.Add(this.panel1);
			this.MinimizeBox = false;
			this.Name = "MainForm";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Source Code Formatter by John Sample";
			this.Load += new System.EventHandler(this.MainForm_Load);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
			this.panel1.ResumeLayout(false);
			this.groupBox4.ResumeLayout(false);
			this.groupBox4.PerformLayout();
			this.groupBox3.ResumeLayout(false);
			this.groupBox3.PerformLayout();
			this.groupBox2.ResumeLayout(false);
			this.groupBox2.PerformLayout();
			this.groupBox1.ResumeLayout(false);
			this.groupBox1.PerformLayout();
			this.flowLayoutPanel1.ResumeLayout(false);
			this.splitContainer1.Panel1.ResumeLayout(false);
			this.splitContainer1.Panel1.PerformLayout();
			this.splitContainer1.Panel2.ResumeLayout(false);
			this.splitContainer1.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		private System.Windows.Forms.WebBrowser FormattedSourceCodeBrowser;
		private System.Windows.Forms.ComboBox LanguageCombo;
		private System.Windows.Forms.TextBox SourceCodeTextBox;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
		private System.Windows.Forms.SplitContainer splitContainer1;
		private System.Windows.Forms.Button PreviewButton;
		private System.Windows.Forms.Button InsertButton;
		private System.Windows.Forms.Button CANCELButton;
		private System.Windows.Forms.TextBox BackgroundColorTextBox;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button BackgroundColorButton;
		private System.Windows.Forms.Button BorderColorButton;
		private System.Windows.Forms.TextBox BorderColorTextBox;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.ComboBox FontSizeCombo;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.TextBox BoxWidthTextBox;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.CheckBox EnableBoxCheckBox;
		private System.Windows.Forms.CheckBox EnableLineNumbersCheckBox;
		private System.Windows.Forms.GroupBox groupBox3;
		private System.Windows.Forms.CheckBox AltLinesCheckBox;
		private System.Windows.Forms.TextBox AltColor1TextBox;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Button AltColor1Button;
		private System.Windows.Forms.TextBox AltColor2TextBox;
		private System.Windows.Forms.Button AltColor2Button;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.CheckBox TabsToSpacesCheckBox;
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.TextBox NumberOfSpacesTextBox;
		private System.Windows.Forms.GroupBox groupBox4;
		private System.Windows.Forms.TextBox SelectionColorTextBox;
		private System.Windows.Forms.Button SelectionColorButton;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.TextBox EndSelectionTextBox;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.CheckBox EnableSelectionCheckBox;
		private System.Windows.Forms.TextBox StartSelectionTextBox;
		private System.Windows.Forms.Label label11;
	}
}
