/*
 * Builds a settings dialog that edits a PluginSettings object in place. One tab picks the default
 * picture editor, either from executables found at fixed install paths or from a path the user
 * types. Another tab holds a grid of 15 rows for extra editors. The constructor creates the
 * controls, adds the blank rows, merges detected editors with the saved custom editors into the
 * combo box, and selects the radio button and path that match the stored default. On OK, the
 * default editor is validated and written first; only then are the grid rows saved through
 * SaveCustomEditors and the form closed.
 */
using BrireTia.SharperPhoto.Models;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace BrireTia.SharperPhoto.UI
{
    internal class SettingsForm : Form
    {
        private IContainer components;
        private TabControl tabControlSettings;
        private TabPage tabPage1;
        private Button buttonOK;
        private Button buttonCancel;
        private GroupBox groupBox1;
        private RadioButton radioButtonCustomEditor;
        private RadioButton radioButtonAvailableEditors;
        private TextBox textBoxCustomEditor;
        private ComboBox comboBoxAvailableEditors;
        private TabPage tabPage2;
        private GroupBox groupBox2;
        private DataGridView dataGridViewEditors;
        private Panel panelGridContainer;
        private OpenFileDialog openFileDialog;
        private Button buttonBrowse;
        private TextBox textBoxAvailableEditor;
        private Label labelTarget;
        /// <summary>
        /// The grid columns' DisplayIndex values serve as the cell index whenever rows are read or
        /// written.
        /// </summary>
        private DataGridViewTextBoxColumn EditorName;
        private DataGridViewTextBoxColumn Path;
        private DataGridViewButtonColumn ColumnBrowse;
        /// <summary>
        /// This holds the caller's settings object itself, so the constructor and the save methods
        /// write straight into it.
        /// </summary>
        private PluginSettings settings;

        /// <summary>
        /// The designer container is disposed only when called from Dispose rather than a
        /// finalizer; Form then releases its own controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The combo box shows each editor's Name and returns its Location as SelectedValue. The
        /// grid columns bind Name and Location the same way. The constructor and SaveDefaultEditor
        /// rely on this mapping.
        /// </summary>
        private void InitializeComponent()
        {
            this.tabControlSettings = new System.Windows.Forms.TabControl();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.textBoxAvailableEditor = new System.Windows.Forms.TextBox();
            this.buttonBrowse = new System.Windows.Forms.Button();
            this.comboBoxAvailableEditors = new System.Windows.Forms.ComboBox();
            this.textBoxCustomEditor = new System.Windows.Forms.TextBox();
            this.radioButtonCustomEditor = new System.Windows.Forms.RadioButton();
            this.radioButtonAvailableEditors = new System.Windows.Forms.RadioButton();
            this.labelTarget = new System.Windows.Forms.Label();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.panelGridContainer = new System.Windows.Forms.Panel();
            this.dataGridViewEditors = new System.Windows.Forms.DataGridView();
            this.buttonOK = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.EditorName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Path = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnBrowse = new System.Windows.Forms.DataGridViewButtonColumn();
            this.tabControlSettings.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.panelGridContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridViewEditors)).BeginInit();
            this.SuspendLayout();
            // 
            // tabControlSettings
            // 
            this.tabControlSettings.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControlSettings.Controls.Add(this.tabPage1);
            this.tabControlSettings.Controls.Add(this.tabPage2);
            this.tabControlSettings.Location = new System.Drawing.Point(11, 11);
            this.tabControlSettings.Margin = new System.Windows.Forms.Padding(2);
            this.tabControlSettings.Name = "tabControlSettings";
            this.tabControlSettings.Padding = new System.Drawing.Point(6, 6);
            this.tabControlSettings.SelectedIndex = 0;
            this.tabControlSettings.Size = new System.Drawing.Size(469, 452);
            this.tabControlSettings.TabIndex = 0;
            // 
            // tabPage1
            // 
            this.tabPage1.Controls.Add(this.groupBox1);
            this.tabPage1.Location = new System.Drawing.Point(4, 28);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3, 6, 3, 3);
            this.tabPage1.Size = new System.Drawing.Size(461, 420);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "Default Picture Editor";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.textBoxAvailableEditor);
            this.groupBox1.Controls.Add(this.buttonBrowse);
            this.groupBox1.Controls.Add(this.comboBoxAvailableEditors);
            this.groupBox1.Controls.Add(this.textBoxCustomEditor);
            this.groupBox1.Controls.Add(this.radioButtonCustomEditor);
            this.groupBox1.Controls.Add(this.radioButtonAvailableEditors);
            this.groupBox1.Controls.Add(this.labelTarget);
            this.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox1.Location = new System.Drawing.Point(3, 6);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(455, 411);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Configure Default Picture Editor";
            // 
            // textBoxAvailableEditor
            // 
            this.textBoxAvailableEditor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textBoxAvailableEditor.BackColor = System.Drawing.SystemColors.Window;
            this.textBoxAvailableEditor.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBoxAvailableEditor.ForeColor = System.Drawing.SystemColors.GrayText;
            this.textBoxAvailableEditor.Location = new System.Drawing.Point(83, 79);
            this.textBoxAvailableEditor.Multiline = true;
            this.textBoxAvailableEditor.Name = "textBoxAvailableEditor";
            this.textBoxAvailableEditor.ReadOnly = true;
            this.textBoxAvailableEditor.Size = new System.Drawing.Size(364, 40);
            this.textBoxAvailableEditor.TabIndex = 5;
            this.textBoxAvailableEditor.TabStop = false;
            // 
            // buttonBrowse
            // 
            this.buttonBrowse.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonBrowse.Location = new System.Drawing.Point(372, 174);
            this.buttonBrowse.Name = "buttonBrowse";
            this.buttonBrowse.Size = new System.Drawing.Size(75, 23);
            this.buttonBrowse.TabIndex = 4;
            this.buttonBrowse.Text = "Browse ...";
            this.buttonBrowse.UseVisualStyleBackColor = true;
            this.buttonBrowse.Click += new System.EventHandler(this.buttonBrowse_Click);
            // 
            // comboBoxAvailableEditors
            // 
            this.comboBoxAvailableEditors.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.comboBoxAvailableEditors.DisplayMember = "Name";
            this.comboBoxAvailableEditors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxAvailableEditors.FormattingEnabled = true;
            this.comboBoxAvailableEditors.Location = new System.Drawing.Point(39, 51);
            this.comboBoxAvailableEditors.Name = "comboBoxAvailableEditors";
            this.comboBoxAvailableEditors.Size = new System.Drawing.Size(409, 21);
            this.comboBoxAvailableEditors.TabIndex = 3;
            this.comboBoxAvailableEditors.ValueMember = "Location";
            this.comboBoxAvailableEditors.SelectedIndexChanged += new System.EventHandler(this.comboBoxAvailableEditors_SelectedIndexChanged);
            // 
            // textBoxCustomEditor
            // 
            this.textBoxCustomEditor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textBoxCustomEditor.Location = new System.Drawing.Point(35, 148);
            this.textBoxCustomEditor.Name = "textBoxCustomEditor";
            this.textBoxCustomEditor.Size = new System.Drawing.Size(412, 20);
            this.textBoxCustomEditor.TabIndex = 2;
            // 
            // radioButtonCustomEditor
            // 
            this.radioButtonCustomEditor.AutoSize = true;
            this.radioButtonCustomEditor.Location = new System.Drawing.Point(16, 125);
            this.radioButtonCustomEditor.Name = "radioButtonCustomEditor";
            this.radioButtonCustomEditor.Size = new System.Drawing.Size(146, 17);
            this.radioButtonCustomEditor.TabIndex = 1;
            this.radioButtonCustomEditor.TabStop = true;
            this.radioButtonCustomEditor.Text = "Use my specified program";
            this.radioButtonCustomEditor.UseVisualStyleBackColor = true;
            this.radioButtonCustomEditor.CheckedChanged += new System.EventHandler(this.radioButtonEditor_CheckedChanged);
            // 
            // radioButtonAvailableEditors
            // 
            this.radioButtonAvailableEditors.AutoSize = true;
            this.radioButtonAvailableEditors.Location = new System.Drawing.Point(16, 28);
            this.radioButtonAvailableEditors.Name = "radioButtonAvailableEditors";
            this.radioButtonAvailableEditors.Size = new System.Drawing.Size(147, 17);
            this.radioButtonAvailableEditors.TabIndex = 0;
            this.radioButtonAvailableEditors.TabStop = true;
            this.radioButtonAvailableEditors.Text = "Use the selected Program";
            this.radioButtonAvailableEditors.UseVisualStyleBackColor = true;
            this.radioButtonAvailableEditors.CheckedChanged += new System.EventHandler(this.radioButtonEditor_CheckedChanged);
            // 
            // labelTarget
            // 
            this.labelTarget.AutoSize = true;
            this.labelTarget.ForeColor = System.Drawing.SystemColors.GrayText;
            this.labelTarget.Location = new System.Drawing.Point(36, 79);
            this.labelTarget.Name = "labelTarget";
            this.labelTarget.Size = new System.Drawing.Size(41, 13);
            this.labelTarget.TabIndex = 6;
            this.labelTarget.Text = "Target:";
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.groupBox2);
            this.tabPage2.Location = new System.Drawing.Point(4, 28);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3, 6, 3, 3);
            this.tabPage2.Size = new System.Drawing.Size(461, 420);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "Other Editors";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.panelGridContainer);
            this.groupBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.groupBox2.Location = new System.Drawing.Point(3, 6);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Padding = new System.Windows.Forms.Padding(6);
            this.groupBox2.Size = new System.Drawing.Size(455, 411);
            this.groupBox2.TabIndex = 0;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Configure Other Editors";
            // 
            // panelGridContainer
            // 
            this.panelGridContainer.BackColor = System.Drawing.Color.DarkGray;
            this.panelGridContainer.Controls.Add(this.dataGridViewEditors);
            this.panelGridContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelGridContainer.Location = new System.Drawing.Point(6, 19);
            this.panelGridContainer.Name = "panelGridContainer";
            this.panelGridContainer.Padding = new System.Windows.Forms.Padding(1);
            this.panelGridContainer.Size = new System.Drawing.Size(443, 386);
            this.panelGridContainer.TabIndex = 1;
            // 
            // dataGridViewEditors
            // 
            this.dataGridViewEditors.AllowUserToAddRows = false;
            this.dataGridViewEditors.AllowUserToDeleteRows = false;
            this.dataGridViewEditors.AllowUserToResizeRows = false;
            this.dataGridViewEditors.BackgroundColor = System.Drawing.SystemColors.Window;
            this.dataGridViewEditors.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dataGridViewEditors.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            this.dataGridViewEditors.ColumnHeadersHeight = 26;
            this.dataGridViewEditors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dataGridViewEditors.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.EditorName,
            this.Path,
            this.ColumnBrowse});
            this.dataGridViewEditors.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataGridViewEditors.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
            this.dataGridViewEditors.Location = new System.Drawing.Point(1, 1);
            this.dataGridViewEditors.Name = "dataGridViewEditors";
            this.dataGridViewEditors.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            this.dataGridViewEditors.RowHeadersVisible = false;
            this.dataGridViewEditors.RowHeadersWidth = 30;
            this.dataGridViewEditors.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dataGridViewEditors.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal;
            this.dataGridViewEditors.Size = new System.Drawing.Size(441, 384);
            this.dataGridViewEditors.TabIndex = 0;
            this.dataGridViewEditors.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dataGridViewEditors_CellContentClick);
            // 
            // buttonOK
            // 
            this.buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonOK.Location = new System.Drawing.Point(325, 470);
            this.buttonOK.Name = "buttonOK";
            this.buttonOK.Size = new System.Drawing.Size(75, 23);
            this.buttonOK.TabIndex = 1;
            this.buttonOK.Text = "OK";
            this.buttonOK.UseVisualStyleBackColor = true;
            this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
            // 
            // buttonCancel
            // 
            this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.buttonCancel.Location = new System.Drawing.Point(406, 470);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(75, 23);
            this.buttonCancel.TabIndex = 2;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            // 
            // openFileDialog
            // 
            this.openFileDialog.DefaultExt = "exe";
            this.openFileDialog.Filter = "Applications|*.exe|All files|*.*";
            // 
            // EditorName
            // 
            this.EditorName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.EditorName.DataPropertyName = "Name";
            this.EditorName.HeaderText = "Name";
            this.EditorName.Name = "EditorName";
            this.EditorName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.EditorName.Width = 157;
            // 
            // Path
            // 
            this.Path.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Path.DataPropertyName = "Location";
            this.Path.HeaderText = "Location";
            this.Path.MinimumWidth = 100;
            this.Path.Name = "Path";
            this.Path.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // ColumnBrowse
            // 
            this.ColumnBrowse.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader;
            this.ColumnBrowse.HeaderText = "Find ... ";
            this.ColumnBrowse.Name = "ColumnBrowse";
            this.ColumnBrowse.Text = "Find ... ";
            this.ColumnBrowse.UseColumnTextForButtonValue = true;
            this.ColumnBrowse.Width = 48;
            // 
            // SettingsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(493, 505);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonOK);
            this.Controls.Add(this.tabControlSettings);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "SettingsForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Settings";
            this.tabControlSettings.ResumeLayout(false);
            this.tabPage1.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabPage2.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.panelGridContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dataGridViewEditors)).EndInit();
            this.ResumeLayout(false);

        }

        public SettingsForm(PluginSettings settings)
        {
            if (settings == null)
            {
                throw new ArgumentNullException("settings");
            }

            this.settings = settings;

            InitializeComponent();

            // Users cannot add rows to the grid, so these 15 blank rows are the only slots
            // LoadCustomEditors can fill.
            for (int i = 1; i <= 15; i++)
            {
                this.dataGridViewEditors.Rows.Add();
            }

            var editors = GetAvailableEditors();
            // count holds the number of editors detected on disk, so the list is re-sorted only
            // when saved custom editors were appended below.
            var count = editors.Count;

            foreach (var editor in settings.CustomEditors)
            {
                // Merging uses an exact, case-sensitive Location match: a saved editor at an
                // already detected path is skipped, and one at any other path is appended.
                if (!editors.Exists(e => e.Location.Equals(editor.Location)))
                {
                    editors.Add(editor);
                }
            }
            if (count != editors.Count)
            {
                editors.Sort((a, b) => a.Name.CompareTo(b.Name));
            }
            this.comboBoxAvailableEditors.DataSource = new BindingSource(editors, null);
            // Setting Checked raises radioButtonEditor_CheckedChanged, which enables or locks the
            // combo box, the custom path box and Browse to match the mode.
            this.radioButtonCustomEditor.Checked = settings.UseCustomEditor;
            this.radioButtonAvailableEditors.Checked = !settings.UseCustomEditor;
            if (settings.UseCustomEditor)
            {
                this.textBoxCustomEditor.Text = settings.DefaultEditorPath;
            }
            else
            {
                // A stored path counts as listed only on an exact, case-sensitive match, and
                // selecting by value then shows that editor in the combo box.
                if (editors.Exists(editor => editor.Location.Equals(settings.DefaultEditorPath)))
                {
                    this.comboBoxAvailableEditors.SelectedValue = settings.DefaultEditorPath;
                }
                else
                {
                    this.radioButtonCustomEditor.Checked = true;
                    // If the stored path is unlisted but still exists, the dialog switches to
                    // custom mode and writes UseCustomEditor = true into settings during
                    // construction. That change stays even if the dialog is later cancelled.
                    if (File.Exists(settings.DefaultEditorPath))
                    {
                        this.radioButtonCustomEditor.Checked = true;
                        settings.UseCustomEditor = true;
                        this.textBoxCustomEditor.Text = settings.DefaultEditorPath;
                    }
                    else if (editors.Count > 0)
                    {
                        // In this case only the target box shows the first listed editor's path;
                        // the combo selection stays as binding left it.
                        this.textBoxAvailableEditor.Text = editors[0].Location;
                    }
                }
            }

            this.LoadCustomEditors();
        }

        /// <summary>
        /// Copies saved custom editors into the grid in saved order. The loop stops at the last
        /// existing row, so with 20 saved editors only the first 15 appear.
        /// </summary>
        private void LoadCustomEditors()
        {
            for (int i = 0; i < settings.CustomEditors.Count; i++)
            {
                if (i >= this.dataGridViewEditors.Rows.Count)
                {
                    break;
                }
                this.dataGridViewEditors[ this.EditorName.DisplayIndex, i].Value = settings.CustomEditors[i].Name;
                this.dataGridViewEditors[ this.Path.DisplayIndex, i].Value = settings.CustomEditors[i].Location;
            }
        }

        /// <summary>
        /// Keys are full executable paths checked with File.Exists, and values are display names.
        /// Several keys share one name, so two detected editors can show the same name with
        /// different locations.
        /// </summary>
        private static Dictionary<string, string> commonEditors = new Dictionary<string, string>() 
        { 
            { @"C:\Windows\System32\mspaint.exe", "Microsoft Paint" },
            { @"C:\Program Files\Paint.NET\PaintDotNet.exe", "Paint.Net" },
            { @"C:\Program Files\Google\Picasa3\Picasa3.exe", "Picasa 3" },
            { @"C:\Program Files\IrfanView\i_view32.exe", "IrfanView" },
            { @"C:\Program Files\PhotoScape\PhotoScape.exe", "PhotoScape" },
            { @"C:\Program Files\FastStone Image Viewer\FSViewer.exe", "FastStone Image Viewer" },
            { @"C:\Program Files\VCW VicMan's Photo Editor\vcwphoto.exe", "VCW VicMan's Photo Editor" },
            { @"C:\Program Files\Adobe\Photoshop 7.0\Photoshop.exe", "Photoshop 7.0" },
            { @"C:\Program Files\GIMP-2.0\bin\gimp-2.4.exe", "Gimp" },
            { @"C:\Program Files\GIMP-2.0\bin\gimp-2.5.exe", "Gimp" },
            { @"C:\Program Files\GIMP-2.0\bin\gimp-2.6.exe", "Gimp" },
            { @"C:\Program Files\GIMP-2.0\bin\gimp-2.7.exe", "Gimp" },
            { @"C:\Program Files\GIMP-2.0\bin\gimp-2.8.exe", "Gimp" },
            { @"C:\Program Files (x86)\Paint.NET\PaintDotNet.exe", "Paint.Net" },
            { @"C:\Program Files (x86)\Google\Picasa3\Picasa3.exe", "Picasa 3" },
            { @"C:\Program Files (x86)\IrfanView\i_view32.exe", "IrfanView" },
            { @"C:\Program Files (x86)\PhotoScape\PhotoScape.exe", "PhotoScape" },
            { @"C:\Program Files (x86)\FastStone Image Viewer\FSViewer.exe", "FastStone Image Viewer" },
            { @"C:\Program Files (x86)\VCW VicMan's Photo Editor\vcwphoto.exe", "VCW VicMan's Photo Editor" },
            { @"C:\Program Files (x86)\Adobe\Photoshop 7.0\Photoshop.exe", "Photoshop 7.0" },
            { @"C:\Program Files (x86)\GIMP-2.0\bin\gimp-2.4.exe", "Gimp" },
            { @"C:\Program Files (x86)\GIMP-2.0\bin\gimp-2.5.exe", "Gimp" },
            { @"C:\Program Files (x86)\GIMP-2.0\bin\gimp-2.6.exe", "Gimp" },
            { @"C:\Program Files (x86)\GIMP-2.0\bin\gimp-2.7.exe", "Gimp" },
            { @"C:\Program Files (x86)\GIMP-2.0\bin\gimp-2.8.exe", "Gimp" },
        };

        /// <summary>
        /// Returns the first table path whose file exists, in the dictionary's enumeration order,
        /// or String.Empty when none exists. It stops at the first hit and does not sort.
        /// </summary>
        public static string GetFirstAvailableEditor()
        {
            string result = String.Empty;

            foreach (var editorInfo in commonEditors)
            {
                if (File.Exists(editorInfo.Key))
                {
                    result = editorInfo.Key;
                    break;
                }
            }

            return result;
        }

        /// <summary>
        /// Builds an Editor for each table path present on disk and sorts them by Name with
        /// string.CompareTo. If no path exists, the list is empty.
        /// </summary>
        public static List<Editor> GetAvailableEditors()
        {
            var result = new List<Editor>();
            Editor editor;
 
            foreach (var editorInfo in commonEditors)
            {
                if (File.Exists(editorInfo.Key))
                {
                    editor = new Editor(editorInfo.Key, editorInfo.Value);
                    result.Add(editor);
                }
            }

            result.Sort((a, b) => a.Name.CompareTo(b.Name));
            return result;
        }

        /// <summary>
        /// Only an OK result replaces the typed path; dismissing the file dialog keeps the existing
        /// text.
        /// </summary>
        private void buttonBrowse_Click(object sender, EventArgs e)
        {
            if (this.openFileDialog.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
            {
                this.textBoxCustomEditor.Text = this.openFileDialog.FileName;
            }
        }

        /// <summary>
        /// Branches on which radio button raised the event. The available-editors branch enables
        /// the combo box, makes the custom path read-only and disables Browse. Any other sender
        /// does the reverse and moves the caret to the start of the path.
        /// </summary>
        private void radioButtonEditor_CheckedChanged(object sender, EventArgs e)
        {
            if (sender == this.radioButtonAvailableEditors)
            {
                this.comboBoxAvailableEditors.Enabled = true;
                this.textBoxAvailableEditor.Enabled = true;
                this.textBoxCustomEditor.ReadOnly = true;
                this.buttonBrowse.Enabled = false;
                this.comboBoxAvailableEditors.Focus();
            }
            else
            {
                this.comboBoxAvailableEditors.Enabled = false;
                this.textBoxCustomEditor.ReadOnly = false;
                this.buttonBrowse.Enabled = true;
                this.textBoxCustomEditor.SelectionStart = 0;
                this.textBoxCustomEditor.Focus();
            }
        }

        private void comboBoxAvailableEditors_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Mirrors the selected editor's Location, the combo's ValueMember, into the read-only
            // target box.
            this.textBoxAvailableEditor.Text = this.comboBoxAvailableEditors.SelectedValue.ToString();
        }
        
        private void buttonOK_Click(object sender, EventArgs e)
        {
            this.SaveSettingsAndClose();
        }

        /// <summary>
        /// The order matters: the grid is saved and the form closed only after the default editor
        /// passes validation. A bad custom path leaves the dialog open with grid edits unsaved.
        /// </summary>
        private void SaveSettingsAndClose()
        {
            if (this.SaveDefaultEditor())
            {
                this.SaveOtherEditors();
                this.Close();
            }
        }

        /// <summary>
        /// Returns false only in custom mode when the typed path does not exist. In that case the
        /// first tab is brought forward, a message is shown, and settings are left unchanged. In
        /// list mode, a null SelectedValue keeps the old DefaultEditorPath but still clears
        /// UseCustomEditor.
        /// </summary>
        private bool SaveDefaultEditor()
        {
            bool result = true;
            if (this.radioButtonAvailableEditors.Checked)
            {
                this.settings.UseCustomEditor = false;
                if (this.comboBoxAvailableEditors.SelectedValue != null)
                {
                    this.settings.DefaultEditorPath = this.comboBoxAvailableEditors.SelectedValue.ToString();
                }
            }
            else if (!File.Exists(this.textBoxCustomEditor.Text))
            {
                result = false;
                if (this.tabControlSettings.SelectedIndex != 0)
                {
                    this.tabControlSettings.SelectedIndex = 0;
                }
                MessageBox.Show("The specified custom picture editor does not exist.");
            }
            else
            {
                this.settings.UseCustomEditor = true;
                this.settings.DefaultEditorPath = this.textBoxCustomEditor.Text;
            }

            return result;
        }

        private void SaveOtherEditors()
        {
            // This commits any in-progress cell edit and moves off the current cell, so a value
            // still being typed is in the cell before the rows are read.
            this.dataGridViewEditors.EndEdit();
            this.dataGridViewEditors.CurrentCell = null;
            var editors = new List<Editor>(this.dataGridViewEditors.Rows.Count);
            string editorName;
            FileInfo fi;

            foreach (DataGridViewRow row in this.dataGridViewEditors.Rows)
            {
                // A row is kept only if its trimmed Location exists on disk and has not already
                // been collected. An empty name falls back to the file name with its extension, so
                // a blank name beside tool.exe is saved as "tool.exe". The Find button, by
                // contrast, strips the extension.
                string location = row.Cells[Path.DisplayIndex].FormattedValue.ToString().Trim();
                if (!editors.Exists(editor => editor.Location.Equals(location)))
                {
                    if (File.Exists(location))
                    {
                        editorName = row.Cells[this.EditorName.DisplayIndex].FormattedValue.ToString().Trim();
                        if (editorName.Length == 0)
                        {
                            fi = new FileInfo(location);
                            editorName = fi.Name;
                        }
                        editors.Add(new Editor(location, editorName));
                    }
                }
            }
            // Saving in name order means LoadCustomEditors later refills the grid alphabetically
            // rather than in the row order the user entered.
            editors.Sort((a, b) => a.Name.CompareTo(b.Name));

            this.settings.SaveCustomEditors(editors.ToArray());
        }

        /// <summary>
        /// Ends an active edit before removing the current row, and never removes the last
        /// remaining row.
        /// </summary>
        private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (this.dataGridViewEditors.CurrentRow != null && this.dataGridViewEditors.Rows.Count > 1)
            {
                if (this.dataGridViewEditors.CurrentCell != null && this.dataGridViewEditors.CurrentCell.IsInEditMode)
                {
                    this.dataGridViewEditors.EndEdit();
                }
                this.dataGridViewEditors.Rows.RemoveAt(this.dataGridViewEditors.CurrentRow.Index);
            }
        }

        /// <summary>
        /// Acts only on clicks in the button column of a data row; header clicks have RowIndex -1.
        /// A chosen file sets the row's Location and a name without ".exe". For example, Editor.exe
        /// gives "Editor", while a file named just ".exe" keeps its name because the length must
        /// exceed four.
        /// </summary>
        private void dataGridViewEditors_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == this.ColumnBrowse.Index)
            {
                if (e.RowIndex >= 0)
                {
                    if (this.openFileDialog.ShowDialog() == DialogResult.OK)
                    {
                        this.dataGridViewEditors[this.Path.DisplayIndex, e.RowIndex].Value = this.openFileDialog.FileName;
                        // Any exception while deriving the name is swallowed, leaving the Location
                        // already written and the name cell unchanged.
                        try
                        {
                            var fi = new FileInfo(this.openFileDialog.FileName);
                            if (fi != null)
                            {
                                string editorName = fi.Name;
                                if (editorName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) && editorName.Length > 4)
                                {
                                    editorName = editorName.Substring(0, editorName.Length - 4);
                                }
                                this.dataGridViewEditors[this.EditorName.DisplayIndex, e.RowIndex].Value = editorName;
                            }
                        }
                        catch 
                        {
                        }
                    }
                }
            }
        }
    }
}
