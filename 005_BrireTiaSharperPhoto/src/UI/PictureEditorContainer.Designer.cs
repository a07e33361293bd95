namespace BrireTia.SharperPhoto.UI
{
    partial class PictureEditorContainer
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PictureEditorContainer));
            this.tableLayoutPanelEditPic = new System.Windows.Forms.TableLayoutPanel();
            this.splitContainerPic = new System.Windows.Forms.SplitContainer();
            this.panelEditorControl = new System.Windows.Forms.Panel();
            this.tableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.panelEditorContainer = new System.Windows.Forms.Panel();
            this.panel = new System.Windows.Forms.Panel();
            this.labelEditorStatus = new System.Windows.Forms.Label();
            this.MainPictureBox = new System.Windows.Forms.PictureBox();
            this.panelHeader = new System.Windows.Forms.Panel();
            this.panelHeaderInner = new System.Windows.Forms.Panel();
            this.tableLayoutPanelHeader = new System.Windows.Forms.TableLayoutPanel();
            this.pictureBoxCollapse = new System.Windows.Forms.PictureBox();
            this.labelCollapse = new System.Windows.Forms.Label();
            this.labelImageTitle = new System.Windows.Forms.Label();
            this.imageListIcon = new System.Windows.Forms.ImageList(this.components);
            this.tableLayoutPanelEditPic.SuspendLayout();
            this.splitContainerPic.Panel1.SuspendLayout();
            this.splitContainerPic.Panel2.SuspendLayout();
            this.splitContainerPic.SuspendLayout();
            this.panelEditorControl.SuspendLayout();
            this.tableLayoutPanel.SuspendLayout();
            this.panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.MainPictureBox)).BeginInit();
            this.panelHeader.SuspendLayout();
            this.panelHeaderInner.SuspendLayout();
            this.tableLayoutPanelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxCollapse)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanelEditPic
            // 
            this.tableLayoutPanelEditPic.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tableLayoutPanelEditPic.BackColor = System.Drawing.SystemColors.Control;
            this.tableLayoutPanelEditPic.ColumnCount = 1;
            this.tableLayoutPanelEditPic.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanelEditPic.Controls.Add(this.splitContainerPic, 0, 1);
            this.tableLayoutPanelEditPic.Controls.Add(this.panelHeader, 0, 0);
            this.tableLayoutPanelEditPic.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanelEditPic.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanelEditPic.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanelEditPic.Name = "tableLayoutPanelEditPic";
            this.tableLayoutPanelEditPic.RowCount = 2;
            this.tableLayoutPanelEditPic.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelEditPic.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanelEditPic.Size = new System.Drawing.Size(305, 294);
            this.tableLayoutPanelEditPic.TabIndex = 2;
            this.tableLayoutPanelEditPic.TabStop = true;
            // 
            // splitContainerPic
            // 
            this.splitContainerPic.BackColor = System.Drawing.SystemColors.Window;
            this.splitContainerPic.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerPic.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainerPic.Location = new System.Drawing.Point(0, 30);
            this.splitContainerPic.Margin = new System.Windows.Forms.Padding(0);
            this.splitContainerPic.Name = "splitContainerPic";
            this.splitContainerPic.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainerPic.Panel1
            // 
            this.splitContainerPic.Panel1.BackColor = System.Drawing.Color.Silver;
            this.splitContainerPic.Panel1.Controls.Add(this.panelEditorControl);
            this.splitContainerPic.Panel1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            // 
            // splitContainerPic.Panel2
            // 
            this.splitContainerPic.Panel2.BackColor = System.Drawing.Color.Silver;
            this.splitContainerPic.Panel2.Controls.Add(this.MainPictureBox);
            this.splitContainerPic.Panel2.Padding = new System.Windows.Forms.Padding(1);
            this.splitContainerPic.Size = new System.Drawing.Size(305, 264);
            this.splitContainerPic.SplitterDistance = 134;
            this.splitContainerPic.SplitterWidth = 8;
            this.splitContainerPic.TabIndex = 0;
            // 
            // panelEditorControl
            // 
            this.panelEditorControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panelEditorControl.BackColor = System.Drawing.SystemColors.Window;
            this.panelEditorControl.Controls.Add(this.tableLayoutPanel);
            this.panelEditorControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelEditorControl.Location = new System.Drawing.Point(1, 0);
            this.panelEditorControl.Margin = new System.Windows.Forms.Padding(0);
            this.panelEditorControl.Name = "panelEditorControl";
            this.panelEditorControl.Size = new System.Drawing.Size(303, 133);
            this.panelEditorControl.TabIndex = 3;
            // 
            // tableLayoutPanel
            // 
            this.tableLayoutPanel.ColumnCount = 1;
            this.tableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel.Controls.Add(this.panelEditorContainer, 0, 0);
            this.tableLayoutPanel.Controls.Add(this.panel, 0, 1);
            this.tableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanel.Name = "tableLayoutPanel";
            this.tableLayoutPanel.RowCount = 2;
            this.tableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel.Size = new System.Drawing.Size(303, 133);
            this.tableLayoutPanel.TabIndex = 1;
            // 
            // panelEditorContainer
            // 
            this.panelEditorContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelEditorContainer.Location = new System.Drawing.Point(0, 0);
            this.panelEditorContainer.Margin = new System.Windows.Forms.Padding(0);
            this.panelEditorContainer.Name = "panelEditorContainer";
            this.panelEditorContainer.Size = new System.Drawing.Size(303, 111);
            this.panelEditorContainer.TabIndex = 1;
            // 
            // panel
            // 
            this.panel.AutoSize = true;
            this.panel.BackColor = System.Drawing.Color.AliceBlue;
            this.panel.Controls.Add(this.labelEditorStatus);
            this.panel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel.Location = new System.Drawing.Point(0, 111);
            this.panel.Margin = new System.Windows.Forms.Padding(0);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(303, 22);
            this.panel.TabIndex = 2;
            // 
            // labelEditorStatus
            // 
            this.labelEditorStatus.BackColor = System.Drawing.Color.Transparent;
            this.labelEditorStatus.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.labelEditorStatus.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(64)))), ((int)(((byte)(64)))));
            this.labelEditorStatus.Location = new System.Drawing.Point(0, 0);
            this.labelEditorStatus.Margin = new System.Windows.Forms.Padding(0);
            this.labelEditorStatus.Name = "labelEditorStatus";
            this.labelEditorStatus.Padding = new System.Windows.Forms.Padding(3);
            this.labelEditorStatus.Size = new System.Drawing.Size(303, 22);
            this.labelEditorStatus.TabIndex = 0;
            this.labelEditorStatus.Text = " ";
            // 
            // MainPictureBox
            // 
            this.MainPictureBox.BackColor = System.Drawing.SystemColors.Window;
            this.MainPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainPictureBox.Location = new System.Drawing.Point(1, 1);
            this.MainPictureBox.Margin = new System.Windows.Forms.Padding(0);
            this.MainPictureBox.Name = "MainPictureBox";
            this.MainPictureBox.Size = new System.Drawing.Size(303, 120);
            this.MainPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.MainPictureBox.TabIndex = 0;
            this.MainPictureBox.TabStop = false;
            // 
            // panelHeader
            // 
            this.panelHeader.BackColor = System.Drawing.Color.Silver;
            this.panelHeader.Controls.Add(this.panelHeaderInner);
            this.panelHeader.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelHeader.Location = new System.Drawing.Point(0, 0);
            this.panelHeader.Margin = new System.Windows.Forms.Padding(0);
            this.panelHeader.Name = "panelHeader";
            this.panelHeader.Padding = new System.Windows.Forms.Padding(1, 1, 1, 0);
            this.panelHeader.Size = new System.Drawing.Size(305, 30);
            this.panelHeader.TabIndex = 1;
            // 
            // panelHeaderInner
            // 
            this.panelHeaderInner.BackColor = System.Drawing.Color.AliceBlue;
            this.panelHeaderInner.Controls.Add(this.tableLayoutPanelHeader);
            this.panelHeaderInner.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelHeaderInner.Location = new System.Drawing.Point(1, 1);
            this.panelHeaderInner.Margin = new System.Windows.Forms.Padding(0);
            this.panelHeaderInner.Name = "panelHeaderInner";
            this.panelHeaderInner.Size = new System.Drawing.Size(303, 29);
            this.panelHeaderInner.TabIndex = 3;
            // 
            // tableLayoutPanelHeader
            // 
            this.tableLayoutPanelHeader.ColumnCount = 3;
            this.tableLayoutPanelHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanelHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanelHeader.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanelHeader.Controls.Add(this.pictureBoxCollapse, 0, 0);
            this.tableLayoutPanelHeader.Controls.Add(this.labelCollapse, 1, 0);
            this.tableLayoutPanelHeader.Controls.Add(this.labelImageTitle, 2, 0);
            this.tableLayoutPanelHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanelHeader.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanelHeader.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanelHeader.Name = "tableLayoutPanelHeader";
            this.tableLayoutPanelHeader.RowCount = 1;
            this.tableLayoutPanelHeader.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanelHeader.Size = new System.Drawing.Size(303, 29);
            this.tableLayoutPanelHeader.TabIndex = 0;
            // 
            // pictureBoxCollapse
            // 
            this.pictureBoxCollapse.BackColor = System.Drawing.Color.Transparent;
            this.pictureBoxCollapse.Cursor = System.Windows.Forms.Cursors.Hand;
            this.pictureBoxCollapse.Location = new System.Drawing.Point(6, 6);
            this.pictureBoxCollapse.Margin = new System.Windows.Forms.Padding(6, 6, 0, 3);
            this.pictureBoxCollapse.Name = "pictureBoxCollapse";
            this.pictureBoxCollapse.Size = new System.Drawing.Size(20, 20);
            this.pictureBoxCollapse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pictureBoxCollapse.TabIndex = 0;
            this.pictureBoxCollapse.TabStop = false;
            this.pictureBoxCollapse.Click += new System.EventHandler(this.Collapse_Click);
            // 
            // labelCollapse
            // 
            this.labelCollapse.AutoSize = true;
            this.labelCollapse.Cursor = System.Windows.Forms.Cursors.Hand;
            this.labelCollapse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.labelCollapse.ForeColor = System.Drawing.SystemColors.ControlText;
            this.labelCollapse.Location = new System.Drawing.Point(26, 0);
            this.labelCollapse.Margin = new System.Windows.Forms.Padding(0, 0, 3, 0);
            this.labelCollapse.Name = "labelCollapse";
            this.labelCollapse.Size = new System.Drawing.Size(51, 29);
            this.labelCollapse.TabIndex = 2;
            this.labelCollapse.Text = "Quick Fix";
            this.labelCollapse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelCollapse.Click += new System.EventHandler(this.Collapse_Click);
            // 
            // labelImageTitle
            // 
            this.labelImageTitle.AllowDrop = true;
            this.labelImageTitle.AutoSize = true;
            this.labelImageTitle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.labelImageTitle.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(64)))), ((int)(((byte)(64)))));
            this.labelImageTitle.Location = new System.Drawing.Point(83, 0);
            this.labelImageTitle.Name = "labelImageTitle";
            this.labelImageTitle.Size = new System.Drawing.Size(217, 29);
            this.labelImageTitle.TabIndex = 2;
            this.labelImageTitle.Text = "label5";
            this.labelImageTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // imageListIcon
            // 
            this.imageListIcon.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListIcon.ImageStream")));
            this.imageListIcon.TransparentColor = System.Drawing.Color.Transparent;
            this.imageListIcon.Images.SetKeyName(0, "toggle.png");
            this.imageListIcon.Images.SetKeyName(1, "toggle_collapse.png");
            // 
            // PictureEditorContainer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanelEditPic);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "PictureEditorContainer";
            this.Size = new System.Drawing.Size(305, 294);
            this.tableLayoutPanelEditPic.ResumeLayout(false);
            this.splitContainerPic.Panel1.ResumeLayout(false);
            this.splitContainerPic.Panel2.ResumeLayout(false);
            this.splitContainerPic.ResumeLayout(false);
            this.panelEditorControl.ResumeLayout(false);
            this.tableLayoutPanel.ResumeLayout(false);
            this.tableLayoutPanel.PerformLayout();
            this.panel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.MainPictureBox)).EndInit();
            this.panelHeader.ResumeLayout(false);
            this.panelHeaderInner.ResumeLayout(false);
            this.tableLayoutPanelHeader.ResumeLayout(false);
            this.tableLayoutPanelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxCollapse)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanelEditPic;
        private System.Windows.Forms.SplitContainer splitContainerPic;
        private System.Windows.Forms.Panel panelEditorControl;
        private System.Windows.Forms.PictureBox MainPictureBox;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Panel panelHeaderInner;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanelHeader;
        private System.Windows.Forms.PictureBox pictureBoxCollapse;
        private System.Windows.Forms.Label labelCollapse;
        private System.Windows.Forms.Label labelImageTitle;
        private System.Windows.Forms.ImageList imageListIcon;
        private System.Windows.Forms.Label labelEditorStatus;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel;
        private System.Windows.Forms.Panel panelEditorContainer;
        private System.Windows.Forms.Panel panel;
    }
}
