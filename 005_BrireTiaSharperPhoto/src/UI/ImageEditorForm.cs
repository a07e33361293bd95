/*
 * Shows a list of image items as thumbnails on the left and the selected picture on the right, in
 * an embedded tab and a source tab. It does no image work itself: toolbar clicks, thumbnail
 * selection, context-menu picks, tab switches and quality edits all become events that outside
 * code handles, and that code pushes bitmaps and text back through the public members. Initialize
 * fills the list and selects a thumbnail, which sets SelectedContainer and raises
 * SelectedImageChanged. SetCustomEditors fills the "Edit Using" submenus of the thumbnails present
 * at that moment. CloseEditor empties the list before closing, and every close raises Exit.
 */
namespace BrireTia.SharperPhoto.UI {
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using BrireTia.SharperPhoto.Views;
    using System.Collections.Generic;
    using BrireTia.SharperPhoto.Models;
    using BrireTia.SharperPhoto.Utils;

    public class ImageEditorForm : Form, IImageEditor {
        private System.ComponentModel.IContainer components;
        private StatusStrip statusStrip;
        private SplitContainer mainSplitContainer;
        private TableLayoutPanel tableLayoutPanelListPictures;
        private Panel panelImageList;
        private FlowLayoutPanel flowLayoutPanelPicTop;
        private Label label1;
        private TableLayoutPanel tableLayoutPanelTotals;
        private Label labelTotalSize;
        private ImageList imageListButtons;
        private Panel mainPanel;
        private ToolStrip toolStripButtons;
        private ToolStripButton toolStripButtonSaveAndClose;
        private ToolStripButton toolStripButtonEdit;
        private ToolStripButton toolStripButtonRefresh;
        private ToolStripButton toolStripButtonSettings;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton toolStripButtonClose;
        private TableLayoutPanel mainTableLayout;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripButton toolStripButtonAbout;
        private TabControl tabMainPictureControl;
        private TabPage tabPageEmbeddedPicture;
        private TabPage tabPageSourcePicture;
        private PictureBox pictureBoxSoucePicture;
        private ToolStripStatusLabel toolStripStatusImagePath;

        /// <summary>
        /// Thumbnail currently highlighted; null until the first selection, and SelectedImage reads
        /// the item from its TagItem.
        /// </summary>
        private SmallImageContainer SelectedContainer;
        private PictureEditorContainer editorContainer;
        private PictureQualityEditor editingControl;

        /// <summary>
        /// Used both as menu text and as a marker: the last item of a context menu counts as the
        /// custom-editor submenu only if its text matches this string ordinally.
        /// </summary>
        private readonly string editUsingText = "Edit Using";
        #region Event Handlers
        /// <summary>
        /// Each event starts with an empty handler, so the Raise methods can invoke it without a
        /// null check even when nothing has subscribed.
        /// </summary>
        public event EventHandler SelectedImageChanged = new EventHandler((a, b) => { });
        
        public event EventHandler ImageEdited = new EventHandler((a, b) => { });
        
        public event EventHandler<EditImageEventArgs> EditImage = new EventHandler<EditImageEventArgs>((a, b) => { });
        
        public event EventHandler EditAllImages = new EventHandler((a, b) => { });

        public event EventHandler ShowSettings = new EventHandler((a, b) => { });
            
        public event EventHandler Reload = new EventHandler((a, b) => { });

        public event EventHandler Save = new EventHandler((a, b) => { });
        
        public event EventHandler Exit = new EventHandler((a, b) => { });
        #endregion

        /// <summary>
        /// Replaced by reference in Initialize; GetImageItems hands back that same list.
        /// </summary>
        private List<ImageItem> items = new List<ImageItem>();
        
        /// <summary>
        /// InitializeComponent must run first, because the tab page, status label and source
        /// picture box used below are created there.
        /// </summary>
        public ImageEditorForm() {
            this.InitializeComponent();
            this.SelectedImageFullPath = string.Empty;
            this.DisplayMode = PictureDisplayMode.EmbeddedPicture;
            // Picture box where the currently selected picture is placed in a larger format for editing.
            this.editorContainer = new PictureEditorContainer();
            this.editingControl = new PictureQualityEditor();
            // The quality editor calls this back after a change, and the form turns that into its
            // ImageEdited event.
            this.editingControl.SetPictureEditedCallback(new MethodInvoker(this.RaiseImageEditedEvent));
            this.editorContainer.Initialize(this.editingControl);
            this.editorContainer.Dock = DockStyle.Fill;
            tabPageEmbeddedPicture.Controls.Add(this.editorContainer);
            
            // Menu layout: "Edit" raises EditImage with no editor path, then a separator, then an
            // empty "Edit Using" item that UpdateContextMenuStrip later fills as the last item.
            this.editorContainer.PictureEditingBox.ContextMenuStrip = new ContextMenuStrip();
            this.editorContainer.PictureEditingBox.ContextMenuStrip.Items.Add("Edit", null, this.EditPictureBoxClick);
            this.editorContainer.PictureEditingBox.ContextMenuStrip.Items.Add(new ToolStripSeparator());
            this.editorContainer.PictureEditingBox.ContextMenuStrip.Items.Add(this.editUsingText);
            
            // Both tabs share one menu instance, so rebuilding the editing box's menu also updates
            // the source tab's menu.
            this.pictureBoxSoucePicture.ContextMenuStrip = this.editorContainer.PictureEditingBox.ContextMenuStrip;
        }

        protected override void Dispose(bool disposing) {
            if (disposing && this.components != null) {
                this.components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: the form holds a two-row table (toolbar, then a padded panel) plus
        /// the status strip. The panel holds a split container whose fixed left panel stacks a
        /// caption, the scrolling thumbnail list and the total-size label, and whose right panel
        /// holds the two picture tabs.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ImageEditorForm));
            this.statusStrip = new StatusStrip();
            this.toolStripStatusImagePath = new ToolStripStatusLabel();
            this.mainSplitContainer = new SplitContainer();
            this.tableLayoutPanelListPictures = new TableLayoutPanel();
            this.panelImageList = new Panel();
            this.flowLayoutPanelPicTop = new FlowLayoutPanel();
            this.label1 = new Label();
            this.tableLayoutPanelTotals = new TableLayoutPanel();
            this.labelTotalSize = new Label();
            this.tabMainPictureControl = new TabControl();
            this.tabPageEmbeddedPicture = new TabPage();
            this.tabPageSourcePicture = new TabPage();
            this.pictureBoxSoucePicture = new PictureBox();
            this.imageListButtons = new ImageList(this.components);
            this.mainPanel = new Panel();
            this.toolStripButtons = new ToolStrip();
            this.toolStripButtonSaveAndClose = new ToolStripButton();
            this.toolStripButtonEdit = new ToolStripButton();
            this.toolStripButtonRefresh = new ToolStripButton();
            this.toolStripSeparator1 = new ToolStripSeparator();
            this.toolStripButtonSettings = new ToolStripButton();
            this.toolStripSeparator2 = new ToolStripSeparator();
            this.toolStripButtonClose = new ToolStripButton();
            this.toolStripButtonAbout = new ToolStripButton();
            this.mainTableLayout = new TableLayoutPanel();
            this.statusStrip.SuspendLayout();
            this.mainSplitContainer.Panel1.SuspendLayout();
            this.mainSplitContainer.Panel2.SuspendLayout();
            this.mainSplitContainer.SuspendLayout();
            this.tableLayoutPanelListPictures.SuspendLayout();
            this.flowLayoutPanelPicTop.SuspendLayout();
            this.tableLayoutPanelTotals.SuspendLayout();
            this.tabMainPictureControl.SuspendLayout();
            this.tabPageSourcePicture.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.pictureBoxSoucePicture).BeginInit();
            this.mainPanel.SuspendLayout();
            this.toolStripButtons.SuspendLayout();
            this.mainTableLayout.SuspendLayout();
            this.SuspendLayout();

            // statusStrip
            this.statusStrip.Items.AddRange(new ToolStripItem[] { this.toolStripStatusImagePath });
            this.statusStrip.Location = new Point(0, 606);
            this.statusStrip.Name = "statusStrip";
            this.statusStrip.Size = new Size(842, 22);
            this.statusStrip.TabIndex = 0;
            this.statusStrip.Text = "statusStrip1";

            // toolStripStatusImagePath
            this.toolStripStatusImagePath.ForeColor = SystemColors.InactiveCaptionText;
            this.toolStripStatusImagePath.Name = "toolStripStatusImagePath";
            this.toolStripStatusImagePath.Size = new Size(83, 17);
            this.toolStripStatusImagePath.Text = "FullImagePath";

            // mainSplitContainer
            this.mainSplitContainer.BackColor = SystemColors.Control;
            this.mainSplitContainer.Dock = DockStyle.Fill;
            this.mainSplitContainer.FixedPanel = FixedPanel.Panel1;
            this.mainSplitContainer.Location = new Point(8, 8);
            this.mainSplitContainer.Margin = new Padding(0);
            this.mainSplitContainer.Name = "mainSplitContainer";
            this.mainSplitContainer.Panel1.BackColor = SystemColors.Control;
            this.mainSplitContainer.Panel1.Controls.Add(this.tableLayoutPanelListPictures);
            this.mainSplitContainer.Panel1MinSize = 100;
            this.mainSplitContainer.Panel2.BackColor = SystemColors.Control;
            this.mainSplitContainer.Panel2.Controls.Add(this.tabMainPictureControl);
            this.mainSplitContainer.Panel2MinSize = 50;
            this.mainSplitContainer.Size = new Size(826, 539);
            this.mainSplitContainer.SplitterDistance = 192;
            this.mainSplitContainer.SplitterWidth = 8;
            this.mainSplitContainer.TabIndex = 1;

            // tableLayoutPanelListPictures
            this.tableLayoutPanelListPictures.BackColor = Color.Silver;
            this.tableLayoutPanelListPictures.ColumnCount = 1;
            this.tableLayoutPanelListPictures.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.tableLayoutPanelListPictures.Controls.Add(this.panelImageList, 0, 1);
            this.tableLayoutPanelListPictures.Controls.Add(this.flowLayoutPanelPicTop, 0, 0);
            this.tableLayoutPanelListPictures.Controls.Add(this.tableLayoutPanelTotals, 0, 2);
            this.tableLayoutPanelListPictures.Dock = DockStyle.Fill;
            this.tableLayoutPanelListPictures.Location = new Point(0, 0);
            this.tableLayoutPanelListPictures.Margin = new Padding(0);
            this.tableLayoutPanelListPictures.Name = "tableLayoutPanelListPictures";
            this.tableLayoutPanelListPictures.Padding = new Padding(1);
            this.tableLayoutPanelListPictures.RowCount = 3;
            this.tableLayoutPanelListPictures.RowStyles.Add(new RowStyle());
            this.tableLayoutPanelListPictures.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            this.tableLayoutPanelListPictures.RowStyles.Add(new RowStyle());
            this.tableLayoutPanelListPictures.Size = new Size(192, 539);
            this.tableLayoutPanelListPictures.TabIndex = 0;

            // panelImageList
            this.panelImageList.AutoScroll = true;
            this.panelImageList.AutoScrollMinSize = new Size(1, 0);
            this.panelImageList.BackColor = SystemColors.Window;
            this.panelImageList.Dock = DockStyle.Fill;
            this.panelImageList.Location = new Point(1, 31);
            this.panelImageList.Margin = new Padding(0);
            this.panelImageList.Name = "panelImageList";
            this.panelImageList.Padding = new Padding(2);
            this.panelImageList.Size = new Size(190, 481);
            this.panelImageList.TabIndex = 0;

            // flowLayoutPanelPicTop
            this.flowLayoutPanelPicTop.AutoSize = true;
            this.flowLayoutPanelPicTop.BackColor = Color.AliceBlue;
            this.flowLayoutPanelPicTop.Controls.Add(this.label1);
            this.flowLayoutPanelPicTop.Dock = DockStyle.Fill;
            this.flowLayoutPanelPicTop.Location = new Point(1, 1);
            this.flowLayoutPanelPicTop.Margin = new Padding(0, 0, 0, 1);
            this.flowLayoutPanelPicTop.Name = "flowLayoutPanelPicTop";
            this.flowLayoutPanelPicTop.Padding = new Padding(5, 8, 5, 8);
            this.flowLayoutPanelPicTop.Size = new Size(190, 29);
            this.flowLayoutPanelPicTop.TabIndex = 1;

            // label1
            this.label1.AutoSize = true;
            this.label1.Location = new Point(8, 8);
            this.label1.Name = "label1";
            this.label1.Size = new Size(76, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "Select Picture:";

            // tableLayoutPanelTotals
            this.tableLayoutPanelTotals.AutoSize = true;
            this.tableLayoutPanelTotals.BackColor = Color.AliceBlue;
            this.tableLayoutPanelTotals.ColumnCount = 1;
            this.tableLayoutPanelTotals.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.tableLayoutPanelTotals.Controls.Add(this.labelTotalSize, 0, 0);
            this.tableLayoutPanelTotals.Dock = DockStyle.Fill;
            this.tableLayoutPanelTotals.Location = new Point(1, 513);
            this.tableLayoutPanelTotals.Margin = new Padding(0, 1, 0, 0);
            this.tableLayoutPanelTotals.Name = "tableLayoutPanelTotals";
            this.tableLayoutPanelTotals.Padding = new Padding(3);
            this.tableLayoutPanelTotals.RowCount = 1;
            this.tableLayoutPanelTotals.RowStyles.Add(new RowStyle());
            this.tableLayoutPanelTotals.RowStyles.Add(new RowStyle(SizeType.Absolute, 19f));
            this.tableLayoutPanelTotals.Size = new Size(190, 25);
            this.tableLayoutPanelTotals.TabIndex = 2;

            // labelTotalSize
            this.labelTotalSize.AutoSize = true;
            this.labelTotalSize.Location = new Point(6, 6);
            this.labelTotalSize.Margin = new Padding(3);
            this.labelTotalSize.Name = "labelTotalSize";
            this.labelTotalSize.Size = new Size(57, 13);
            this.labelTotalSize.TabIndex = 0;
            this.labelTotalSize.Text = "Total Size:";

            // tabMainPictureControl
            this.tabMainPictureControl.Controls.Add(this.tabPageEmbeddedPicture);
            this.tabMainPictureControl.Controls.Add(this.tabPageSourcePicture);
            this.tabMainPictureControl.Dock = DockStyle.Fill;
            this.tabMainPictureControl.Location = new Point(0, 0);
            this.tabMainPictureControl.Name = "tabMainPictureControl";
            this.tabMainPictureControl.Padding = new Point(6, 6);
            this.tabMainPictureControl.SelectedIndex = 0;
            this.tabMainPictureControl.Size = new Size(626, 539);
            this.tabMainPictureControl.SizeMode = TabSizeMode.FillToRight;
            this.tabMainPictureControl.TabIndex = 2;
            this.tabMainPictureControl.SelectedIndexChanged += new EventHandler(this.tabMainPictureControl_SelectedIndexChanged);

            // tabPageEmbeddedPicture
            this.tabPageEmbeddedPicture.ImageIndex = 0;
            this.tabPageEmbeddedPicture.Location = new Point(4, 28);
            this.tabPageEmbeddedPicture.Name = "tabPageEmbeddedPicture";
            this.tabPageEmbeddedPicture.Padding = new Padding(3);
            this.tabPageEmbeddedPicture.Size = new Size(618, 507);
            this.tabPageEmbeddedPicture.TabIndex = 0;
            this.tabPageEmbeddedPicture.Text = "Embedded Picture";
            this.tabPageEmbeddedPicture.UseVisualStyleBackColor = true;

            // tabPageSourcePicture
            this.tabPageSourcePicture.Controls.Add(this.pictureBoxSoucePicture);
            this.tabPageSourcePicture.ImageIndex = 0;
            this.tabPageSourcePicture.Location = new Point(4, 28);
            this.tabPageSourcePicture.Name = "tabPageSourcePicture";
            this.tabPageSourcePicture.Padding = new Padding(3);
            this.tabPageSourcePicture.Size = new Size(618, 507);
            this.tabPageSourcePicture.TabIndex = 1;
            this.tabPageSourcePicture.Text = "Source Picture";
            this.tabPageSourcePicture.UseVisualStyleBackColor = true;

            // pictureBoxSoucePicture
            this.pictureBoxSoucePicture.Dock = DockStyle.Fill;
            this.pictureBoxSoucePicture.Location = new Point(3, 3);
            this.pictureBoxSoucePicture.Name = "pictureBoxSoucePicture";
            this.pictureBoxSoucePicture.Size = new Size(612, 501);
            this.pictureBoxSoucePicture.SizeMode = PictureBoxSizeMode.CenterImage;
            this.pictureBoxSoucePicture.TabIndex = 0;
            this.pictureBoxSoucePicture.TabStop = false;

            // imageListButtons
            this.imageListButtons.ImageStream = (ImageListStreamer)resources.GetObject("imageListButtons.ImageStream");
            this.imageListButtons.TransparentColor = Color.Transparent;
            this.imageListButtons.Images.SetKeyName(0, "writer.ico");

            // mainPanel
            this.mainPanel.Controls.Add(this.mainSplitContainer);
            this.mainPanel.Dock = DockStyle.Fill;
            this.mainPanel.Location = new Point(0, 51);
            this.mainPanel.Margin = new Padding(0);
            this.mainPanel.Name = "mainPanel";
            this.mainPanel.Padding = new Padding(8);
            this.mainPanel.Size = new Size(842, 555);
            this.mainPanel.TabIndex = 2;

            // toolStripButtons
            this.toolStripButtons.GripStyle = ToolStripGripStyle.Hidden;
            this.toolStripButtons.Items.AddRange(new ToolStripItem[] {
                this.toolStripButtonSaveAndClose,
                this.toolStripButtonEdit,
                this.toolStripButtonRefresh,
                this.toolStripSeparator1,
                this.toolStripButtonSettings,
                this.toolStripSeparator2,
                this.toolStripButtonClose,
                this.toolStripButtonAbout });
            this.toolStripButtons.Location = new Point(0, 0);
            this.toolStripButtons.Name = "toolStripButtons";
            this.toolStripButtons.Padding = new Padding(8, 4, 8, 4);
            this.toolStripButtons.Size = new Size(842, 51);
            this.toolStripButtons.Stretch = true;
            this.toolStripButtons.TabIndex = 3;
            this.toolStripButtons.TabStop = true;
            this.toolStripButtons.Text = "toolStrip1";

            // toolStripButtonSaveAndClose
            this.toolStripButtonSaveAndClose.AutoSize = false;
            this.toolStripButtonSaveAndClose.Image = (Image)resources.GetObject("toolStripButtonSaveAndClose.Image");
            this.toolStripButtonSaveAndClose.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonSaveAndClose.Name = "toolStripButtonSaveAndClose";
            this.toolStripButtonSaveAndClose.Size = new Size(90, 40);
            this.toolStripButtonSaveAndClose.Text = "Save and Close";
            this.toolStripButtonSaveAndClose.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonSaveAndClose.Click += new EventHandler(this.toolStripButtonSaveAndClose_Click);

            // toolStripButtonEdit
            this.toolStripButtonEdit.AutoSize = false;
            this.toolStripButtonEdit.Image = (Image)resources.GetObject("toolStripButtonEdit.Image");
            this.toolStripButtonEdit.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonEdit.Name = "toolStripButtonEdit";
            this.toolStripButtonEdit.Size = new Size(60, 40);
            this.toolStripButtonEdit.Text = "Edit";
            this.toolStripButtonEdit.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonEdit.Click += new EventHandler(this.toolStripButtonEdit_Click);

            // toolStripButtonRefresh
            this.toolStripButtonRefresh.AutoSize = false;
            this.toolStripButtonRefresh.Image = (Image)resources.GetObject("toolStripButtonRefresh.Image");
            this.toolStripButtonRefresh.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonRefresh.Name = "toolStripButtonRefresh";
            this.toolStripButtonRefresh.Size = new Size(60, 40);
            this.toolStripButtonRefresh.Text = "Refresh";
            this.toolStripButtonRefresh.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonRefresh.Click += new EventHandler(this.toolStripButtonRefresh_Click);

            // toolStripSeparator1
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new Size(6, 43);

            // toolStripButtonSettings
            this.toolStripButtonSettings.AutoSize = false;
            this.toolStripButtonSettings.Image = (Image)resources.GetObject("toolStripButtonSettings.Image");
            this.toolStripButtonSettings.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonSettings.Name = "toolStripButtonSettings";
            this.toolStripButtonSettings.Size = new Size(60, 40);
            this.toolStripButtonSettings.Text = "Settings";
            this.toolStripButtonSettings.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonSettings.Click += new EventHandler(this.toolStripButtonSettings_Click);

            // toolStripSeparator2
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new Size(6, 43);

            // toolStripButtonClose
            this.toolStripButtonClose.AutoSize = false;
            this.toolStripButtonClose.Image = (Image)resources.GetObject("toolStripButtonClose.Image");
            this.toolStripButtonClose.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonClose.Name = "toolStripButtonClose";
            this.toolStripButtonClose.Size = new Size(60, 40);
            this.toolStripButtonClose.Text = "Close";
            this.toolStripButtonClose.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonClose.Click += new EventHandler(this.toolStripButtonClose_Click);

            // toolStripButtonAbout
            this.toolStripButtonAbout.Alignment = ToolStripItemAlignment.Right;
            this.toolStripButtonAbout.AutoSize = false;
            this.toolStripButtonAbout.Image = (Image)resources.GetObject("toolStripButtonAbout.Image");
            this.toolStripButtonAbout.ImageTransparentColor = Color.Magenta;
            this.toolStripButtonAbout.Name = "toolStripButtonAbout";
            this.toolStripButtonAbout.Size = new Size(60, 40);
            this.toolStripButtonAbout.Text = "About";
            this.toolStripButtonAbout.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolStripButtonAbout.Click += new EventHandler(this.toolStripButtonAbout_Click);

            // mainTableLayout
            this.mainTableLayout.BackColor = Color.Transparent;
            this.mainTableLayout.ColumnCount = 1;
            this.mainTableLayout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.mainTableLayout.Controls.Add(this.toolStripButtons, 0, 0);
            this.mainTableLayout.Controls.Add(this.mainPanel, 0, 1);
            this.mainTableLayout.Dock = DockStyle.Fill;
            this.mainTableLayout.Location = new Point(0, 0);
            this.mainTableLayout.Margin = new Padding(0);
            this.mainTableLayout.Name = "mainTableLayout";
            this.mainTableLayout.RowCount = 2;
            this.mainTableLayout.RowStyles.Add(new RowStyle());
            this.mainTableLayout.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            this.mainTableLayout.Size = new Size(842, 606);
            this.mainTableLayout.TabIndex = 4;

            // ImageEditorForm
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = SystemColors.Control;
            this.ClientSize = new Size(842, 628);
            this.Controls.Add(this.mainTableLayout);
            this.Controls.Add(this.statusStrip);
            this.MinimizeBox = false;
            this.Name = "ImageEditorForm";
            this.ShowInTaskbar = false;
            this.SizeGripStyle = SizeGripStyle.Show;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Sharper Photo";
            this.statusStrip.ResumeLayout(false);
            this.statusStrip.PerformLayout();
            this.mainSplitContainer.Panel1.ResumeLayout(false);
            this.mainSplitContainer.Panel2.ResumeLayout(false);
            this.mainSplitContainer.ResumeLayout(false);
            this.tableLayoutPanelListPictures.ResumeLayout(false);
            this.tableLayoutPanelListPictures.PerformLayout();
            this.flowLayoutPanelPicTop.ResumeLayout(false);
            this.flowLayoutPanelPicTop.PerformLayout();
            this.tableLayoutPanelTotals.ResumeLayout(false);
            this.tableLayoutPanelTotals.PerformLayout();
            this.tabMainPictureControl.ResumeLayout(false);
            this.tabPageSourcePicture.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.pictureBoxSoucePicture).EndInit();
            this.mainPanel.ResumeLayout(false);
            this.toolStripButtons.ResumeLayout(false);
            this.toolStripButtons.PerformLayout();
            this.mainTableLayout.ResumeLayout(false);
            this.mainTableLayout.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// Returns null when no thumbnail has been selected yet.
        /// </summary>
        public ImageItem SelectedImage {
            get {
                ImageItem imageTag = null;
                if (this.SelectedContainer != null) {
                    imageTag = this.SelectedContainer.TagItem;
                }
                return imageTag;
            }
        }
        
        /// <summary>
        /// Starts as EmbeddedPicture in the constructor; after that only the tab-change handler
        /// sets it.
        /// </summary>
        public PictureDisplayMode DisplayMode { get; private set; }

        public string SelectedImageTitle {
            get {
                return this.editorContainer.Title;
            }
            
            set {
                this.editorContainer.Title = value;
            }
        }

        /// <summary>
        /// Stored directly as the status-bar text, so reading it returns whatever the label
        /// currently shows.
        /// </summary>
        public string SelectedImageFullPath {
            get {
                return this.toolStripStatusImagePath.Text;
            }

            set {
                this.toolStripStatusImagePath.Text = value;
            }
        }

        public string EditorStatusText {
            get {
                return editorContainer.EditorStatusText;
            }

            set {
                editorContainer.EditorStatusText = value;
            }
        }

       
        
        public bool QuickEditCollapsed {
            get {
                return editorContainer.EditAreaCollapsed;
            }
            set {
                editorContainer.EditAreaCollapsed = value;
            }
        }

        #region Raise Event methods
        private void RaiseSaveEvent() {
            this.Save(this, EventArgs.Empty);
        }

        private void RaiseExitEvent() {
            this.Exit(this, EventArgs.Empty);
        }
        
        private void RaiseImageEditedEvent() {
            this.ImageEdited(this, EventArgs.Empty);
        }

        private void RaiseSelectedImageChangedEvent() {
            this.SelectedImageChanged(this, EventArgs.Empty);
        }

        private void RaiseReloadEvent() {
            this.Reload(this, EventArgs.Empty);
        }
        
        /// <summary>
        /// The empty args mean "no particular editor"; the overload below carries the path of an
        /// editor chosen from the "Edit Using" submenu.
        /// </summary>
        private void RaiseEditImageEvent() {
            this.EditImage(this, EditImageEventArgs.Empty);
        }
        
        private void RaiseEditImageEvent(string editorPath) {
            this.EditImage(this, new EditImageEventArgs(editorPath));
        }
        
        private void RaiseEditAllImagesEvent() {
            this.EditAllImages(this, EventArgs.Empty);
        }
        
        private void RaiseShowSettingsEvent() {
            this.ShowSettings(this, EventArgs.Empty);
        }
        #endregion

        /// <summary>
        /// Clears both pictures and the old thumbnails before building new ones. The loop adds
        /// items from last to first, and each is docked to the top; the last control added, which
        /// holds images[0], ends up at index Count-1. For example, with three images the adds are
        /// images[2], images[1], images[0], so Controls[2] holds images[0], and that is the one
        /// whose selection is requested. The total is the sum of FileSize over all items; an empty
        /// list leaves it at 0 and requests no selection.
        /// </summary>
        public void Initialize(List<ImageItem> images) {
            this.UseWaitCursor = true;
            long totalSize = 0;
            this.DisplayImage(null);
            this.DisplaySourceImage(null);
            this.items = images;
            this.panelImageList.SuspendLayout();
            this.ClearImagelist();
            
            for (int idx = images.Count - 1; idx >= 0; idx--) {
                var container = new SmallImageContainer(
                images[idx]);
                // New thumbnails get an empty "Edit Using" item as their last menu entry, so the
                // marker lookup in UpdateCustomEditors and ClearImagelist can find it.
                container.ContextMenuStrip.Items.Add(this.editUsingText);
                container.SelectionRequested += this.container_SelectionRequested;
                container.EditImage += this.container_EditImage;
                container.EditAllImages += this.container_EditAllImages;
                container.BitmapImage = images[idx].BitMapImage;
                totalSize += images[idx].FileSize;
                container.Title = TextUtil.GetFormattedFileSize(images[idx].FileSize);
                container.Dock = DockStyle.Top;
                // TabIndex follows the item's index in the list, not the order in which the
                // controls were added.
                container.TabIndex = idx;
                container.Width = this.panelImageList.Width;
                this.panelImageList.Controls.Add(container);
            }

            // The layout was suspended during the adds so the panel lays out once here, not once
            // per thumbnail.
            this.labelTotalSize.Text = string.Format("Total Size: {0}", TextUtil.GetFormattedFileSize(totalSize));
            this.panelImageList.ResumeLayout(true);
            if (this.panelImageList.Controls.Count > 0) {
                this.panelImageList.Focus();
                var lastContainer = this.panelImageList.Controls[this.panelImageList.Controls.Count - 1] as SmallImageContainer;
                lastContainer.RequestSelection();
            }

            this.UseWaitCursor = false;
        }
        
        /// <summary>
        /// Handler for the "Edit" item of the picture context menu.
        /// </summary>
        private void EditPictureBoxClick(object obj, EventArgs args) {
            this.RaiseEditImageEvent();
        }

        public List<ImageItem> GetImageItems() {
            return this.items;
        }

        /// <summary>
        /// Passing null clears the editing picture; Initialize does that before swapping the list.
        /// </summary>
        public void DisplayImage(Bitmap bitmap) {
            editorContainer.PictureEditingBox.Image = bitmap;
        }

        public void DisplaySourceImage(Bitmap bitmap) {
            this.pictureBoxSoucePicture.Image = bitmap;
            // Update repaints the box right away instead of waiting for the next paint message.
            this.pictureBoxSoucePicture.Update();
        }

        /// <summary>
        /// Takes the owner's icon only when the owner is a Form; ShowDialog blocks until the form
        /// closes.
        /// </summary>
        public void ShowEditor(IWin32Window owner) {
            var ownerForm = owner as Form;
            if (ownerForm != null) {
                this.Icon = ownerForm.Icon;
            }

            this.ShowDialog(owner);
        }

        /// <summary>
        /// Clears the thumbnails before Close, so their bitmaps and menus are released, and Close
        /// then raises Exit through OnClosing.
        /// </summary>
        public void CloseEditor() {
            this.ClearImagelist();
            this.Close();
        }
        
        /// <summary>
        /// The first pass casts every child to SmallImageContainer, so the panel must hold only
        /// thumbnails. It unhooks the form's handlers, drops the bitmaps and empties each "Edit
        /// Using" submenu. The controls are then copied to an array and the collection is cleared,
        /// so the dispose loop runs over the copy and not over the collection being emptied.
        /// </summary>
        private void ClearImagelist() {
            foreach (SmallImageContainer container in this.panelImageList.Controls) {
                container.SelectionRequested -= this.container_SelectionRequested;
                container.EditImage -= this.container_EditImage;
                container.EditAllImages -= this.container_EditAllImages;
                container.BitmapImage = null;
                if (container.ContextMenuStrip != null && container.ContextMenuStrip.Items.Count > 0) {
                    var customMenu = container.ContextMenuStrip.Items[container.ContextMenuStrip.Items.Count - 1] as ToolStripMenuItem;
                    if (customMenu != null && customMenu.Text.Equals(this.editUsingText, StringComparison.Ordinal)) {
                        foreach (ToolStripMenuItem menu in customMenu.DropDownItems) {
                            customMenu.Click -= this.customEditorMenu_Click;
                        }

                        customMenu.DropDownItems.Clear();
                    }
                }
            }
                        
            var containers = new Control[this.panelImageList.Controls.Count];
            this.panelImageList.Controls.CopyTo(containers, 0);
            this.panelImageList.Controls.Clear();
            foreach (Control container in containers) {
                container.ContextMenuStrip?.Dispose();
                container.Dispose();
            }
        }

        private void container_EditImage(object sender, EventArgs e) {
            this.RaiseEditImageEvent();
        }

        private void container_EditAllImages(object sender, EventArgs e) {
            this.RaiseEditAllImagesEvent();
        }

        /// <summary>
        /// Re-selecting the current thumbnail does nothing, so no duplicate event is raised. The
        /// item is passed to the editing control before the event, so listeners reading
        /// SelectedImage see the new one.
        /// </summary>
        private void container_SelectionRequested(object sender, EventArgs e) {
            SmallImageContainer selectedContainer = sender as SmallImageContainer;
            if (selectedContainer != this.SelectedContainer) {
                if (this.SelectedContainer != null) {
                    this.SelectedContainer.Selected = false;
                }

                selectedContainer.Selected = true;
                this.SelectedContainer = selectedContainer;
                this.editingControl.SetEditingPicture(this.SelectedImage);
                this.RaiseSelectedImageChangedEvent();
            }
        }

        #region Editors
        // provide a list of available editors so that we can build
        //    the editor menu.
        IEnumerable<Editor> customEditors;
        
        /// <summary>Set the list of custom editors we present to the context menu in the image list context menu.</summary>
        public void SetCustomEditors(IEnumerable<Editor> customEditors) {
            this.customEditors = customEditors;

            // The editor menus are rebuilt on the calling thread, which owns the form's controls.
            // Thumbnails added by a later Initialize get an empty "Edit Using" submenu until this
            // method is called again.
            this.UpdateCustomEditors(null);
        }

        /// <summary>
        /// Rebuilds the submenu of every thumbnail and then of the picture-box menu, which the
        /// source tab shares.
        /// </summary>
        private void UpdateCustomEditors(object state) {
            foreach (Control control in this.panelImageList.Controls) {
                var container = control as SmallImageContainer;
                if (container.ContextMenuStrip != null && container.ContextMenuStrip.Items.Count > 0) {
                    var customMenu = container.ContextMenuStrip.Items[container.ContextMenuStrip.Items.Count - 1] as ToolStripMenuItem;
                    this.UpdateContextMenuStrip(customMenu);
                }
            }

            var pictureBoxCtxMenu = this.editorContainer.PictureEditingBox.ContextMenuStrip.Items[this.editorContainer.PictureEditingBox.ContextMenuStrip.Items.Count - 1] as ToolStripMenuItem;
            this.UpdateContextMenuStrip(pictureBoxCtxMenu);
        }

        /// <summary>
        /// Acts only when the item's text matches the marker. It clears the submenu and adds one
        /// entry per editor. Each entry's Tag holds editor.Location and its image comes from the
        /// icon at that location when one is found. With a null editor list the submenu stays
        /// empty.
        /// </summary>
        private void UpdateContextMenuStrip(ToolStripMenuItem menu) {
            // update the 'Edit Using' menu . . 
            if (menu != null && menu.Text.Equals(this.editUsingText, StringComparison.Ordinal)) {
                foreach (ToolStripMenuItem menuItem in menu.DropDownItems) {
                    menu.Click -= this.customEditorMenu_Click;
                }

                menu.DropDownItems.Clear();
                if (this.customEditors != null) {
                    var ix = new IconExtractor();
                    foreach (var editor in this.customEditors) {
                        var item = new ToolStripMenuItem(editor.Name);
                        item.Tag = editor.Location;
                        var icon = ix.Extract(editor.Location);
                        if (icon != null) {
                            item.Image = icon.ToBitmap();
                        }

                        item.Click += this.customEditorMenu_Click;

                        menu.DropDownItems.Add(item);
                    }
                }
            }
        }
        /// <summary>
        /// Tag was set to the editor's Location when the entry was built, so this passes that
        /// location on as the editor path.
        /// </summary>
        private void customEditorMenu_Click(object sender, EventArgs e) {
            string editorPath = ((ToolStripMenuItem)sender).Tag.ToString();
            this.RaiseEditImageEvent(editorPath);
        }
        #endregion
        #region Menu bar event handlers
        /// <summary>
        /// Raises Save only; the form does not close itself here.
        /// </summary>
        private void toolStripButtonSaveAndClose_Click(object sender, EventArgs e) {
            this.RaiseSaveEvent();
        }

        private void toolStripButtonEdit_Click(object sender, EventArgs e) {
            this.RaiseEditImageEvent();
        }
        #endregion
        #region 'Source' and 'Embedded' Display Mode 
        /// <summary>
        /// SelectedImageChanged is raised even though the selection is the same, so listeners can
        /// redraw the image in the new mode.
        /// </summary>
        private void tabMainPictureControl_SelectedIndexChanged(object sender, EventArgs e) {
            if (this.tabMainPictureControl.SelectedTab == this.tabPageEmbeddedPicture) {
                this.DisplayMode = PictureDisplayMode.EmbeddedPicture;
            } else {
                this.DisplayMode = PictureDisplayMode.SourcePicture;
            }

            this.RaiseSelectedImageChangedEvent();
        }
        #endregion

        /// <summary>
        /// Goes through CloseEditor so the thumbnails are cleared before the form closes.
        /// </summary>
        private void toolStripButtonClose_Click(object sender, System.EventArgs e) {
            this.CloseEditor();
        }

        /// <summary>
        /// Exit is raised for every close path (toolbar, CloseEditor or the window frame), before
        /// base.OnClosing runs the Closing subscribers.
        /// </summary>
        protected override void OnClosing(System.ComponentModel.CancelEventArgs e) {
            this.RaiseExitEvent();
            base.OnClosing(e);
        }

        #region New Toolbar event handlers
        /// <summary>
        /// Passes a fixed address to Process.Start; no event goes to outside code.
        /// </summary>
        private void toolStripButtonAbout_Click(object sender, EventArgs e) {
            System.Diagnostics.Process.Start("http://www.photo-tools.example");
        }

        /// <summary>
        /// Reload is left to outside code, which is expected to call Initialize again with fresh
        /// items.
        /// </summary>
        private void toolStripButtonRefresh_Click(object sender, EventArgs e) {
            this.RaiseReloadEvent();
        }

        private void toolStripButtonSettings_Click(object sender, EventArgs e) {
            this.RaiseShowSettingsEvent();
        }
        #endregion
    }
}
