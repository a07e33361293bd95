<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertBullets
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertBullets))
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tpLinks = New System.Windows.Forms.TabPage
        Me.lblMSN = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblYahooHidden = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblYahoo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpMSN = New System.Windows.Forms.TabPage
        Me.tbcTab = New System.Windows.Forms.TabControl
        Me.tpCustom = New System.Windows.Forms.TabPage
        Me.btnCustomBullets = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.nudBullets = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudSpaces = New System.Windows.Forms.NumericUpDown
        Me.chkBlockQuote = New System.Windows.Forms.CheckBox
        Me.tpLinks.SuspendLayout()
        Me.tbcTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudBullets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSpaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(17, 276)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(80, 24)
        Me.btnInsert.TabIndex = 1
        Me.btnInsert.Text = "&Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(279, 276)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(80, 24)
        Me.btnAbout.TabIndex = 3
        Me.btnAbout.Text = "&About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(104, 276)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tpLinks
        '
        Me.tpLinks.BackColor = System.Drawing.Color.Ivory
        Me.tpLinks.Controls.Add(Me.lblMSN)
        Me.tpLinks.Controls.Add(Me.Label6)
        Me.tpLinks.Controls.Add(Me.lblYahooHidden)
        Me.tpLinks.Controls.Add(Me.Label4)
        Me.tpLinks.Controls.Add(Me.lblYahoo)
        Me.tpLinks.Controls.Add(Me.Label1)
        Me.tpLinks.Location = New System.Drawing.Point(4, 22)
        Me.tpLinks.Name = "tpLinks"
        Me.tpLinks.Size = New System.Drawing.Size(371, 243)
        Me.tpLinks.TabIndex = 4
        Me.tpLinks.Text = "Links"
        Me.tpLinks.UseVisualStyleBackColor = True
        '
        'lblMSN
        '
        Me.lblMSN.AutoSize = True
        Me.lblMSN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMSN.ForeColor = System.Drawing.Color.Navy
        Me.lblMSN.Location = New System.Drawing.Point(5, 28)
        Me.lblMSN.Name = "lblMSN"
        Me.lblMSN.Size = New System.Drawing.Size(159, 13)
        Me.lblMSN.TabIndex = 5
        Me.lblMSN.Text = "http://www.websitebullets.com/"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Bullets from..."
        '
        'lblYahooHidden
        '
        Me.lblYahooHidden.AutoSize = True
        Me.lblYahooHidden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYahooHidden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYahooHidden.ForeColor = System.Drawing.Color.Navy
        Me.lblYahooHidden.Location = New System.Drawing.Point(5, 125)
        Me.lblYahooHidden.Name = "lblYahooHidden"
        Me.lblYahooHidden.Size = New System.Drawing.Size(280, 13)
        Me.lblYahooHidden.TabIndex = 3
        Me.lblYahooHidden.Text = "http://www.bulletsplugin.example/samples/bullets/bullets.msi"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(169, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Get the latest version from..."
        '
        'lblYahoo
        '
        Me.lblYahoo.AutoSize = True
        Me.lblYahoo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYahoo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYahoo.ForeColor = System.Drawing.Color.Navy
        Me.lblYahoo.Location = New System.Drawing.Point(5, 75)
        Me.lblYahoo.Name = "lblYahoo"
        Me.lblYahoo.Size = New System.Drawing.Size(149, 13)
        Me.lblYahoo.TabIndex = 1
        Me.lblYahoo.Text = "http://www.bulletsplugin.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Visit our website..."
        '
        'tpMSN
        '
        Me.tpMSN.AutoScroll = True
        Me.tpMSN.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tpMSN.Location = New System.Drawing.Point(4, 22)
        Me.tpMSN.Name = "tpMSN"
        Me.tpMSN.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMSN.Size = New System.Drawing.Size(371, 243)
        Me.tpMSN.TabIndex = 0
        Me.tpMSN.Text = "Bullets"
        Me.tpMSN.UseVisualStyleBackColor = True
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tpMSN)
        Me.tbcTab.Controls.Add(Me.tpCustom)
        Me.tbcTab.Controls.Add(Me.tpLinks)
        Me.tbcTab.Location = New System.Drawing.Point(3, 4)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(379, 269)
        Me.tbcTab.TabIndex = 0
        '
        'tpCustom
        '
        Me.tpCustom.AutoScroll = True
        Me.tpCustom.BackColor = System.Drawing.Color.MintCream
        Me.tpCustom.Location = New System.Drawing.Point(4, 22)
        Me.tpCustom.Name = "tpCustom"
        Me.tpCustom.Size = New System.Drawing.Size(371, 243)
        Me.tpCustom.TabIndex = 5
        Me.tpCustom.Text = "Custom Bullets"
        Me.tpCustom.UseVisualStyleBackColor = True
        '
        'btnCustomBullets
        '
        Me.btnCustomBullets.Location = New System.Drawing.Point(191, 276)
        Me.btnCustomBullets.Name = "btnCustomBullets"
        Me.btnCustomBullets.Size = New System.Drawing.Size(81, 24)
        Me.btnCustomBullets.TabIndex = 4
        Me.btnCustomBullets.Text = "&Add Bullets..."
        Me.btnCustomBullets.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.nudBullets)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudSpaces)
        Me.GroupBox1.Controls.Add(Me.chkBlockQuote)
        Me.GroupBox1.Location = New System.Drawing.Point(385, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 255)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(46, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Bullets"
        '
        'nudBullets
        '
        Me.nudBullets.Location = New System.Drawing.Point(7, 74)
        Me.nudBullets.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudBullets.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBullets.Name = "nudBullets"
        Me.nudBullets.Size = New System.Drawing.Size(38, 20)
        Me.nudBullets.TabIndex = 3
        Me.nudBullets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudBullets.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(46, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Spaces after bullet"
        '
        'nudSpaces
        '
        Me.nudSpaces.Location = New System.Drawing.Point(7, 44)
        Me.nudSpaces.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudSpaces.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSpaces.Name = "nudSpaces"
        Me.nudSpaces.Size = New System.Drawing.Size(38, 20)
        Me.nudSpaces.TabIndex = 1
        Me.nudSpaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSpaces.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'chkBlockQuote
        '
        Me.chkBlockQuote.AutoSize = True
        Me.chkBlockQuote.Checked = True
        Me.chkBlockQuote.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBlockQuote.Location = New System.Drawing.Point(7, 20)
        Me.chkBlockQuote.Name = "chkBlockQuote"
        Me.chkBlockQuote.Size = New System.Drawing.Size(102, 17)
        Me.chkBlockQuote.TabIndex = 0
        Me.chkBlockQuote.Text = "Use Blockquote"
        Me.chkBlockQuote.UseVisualStyleBackColor = True
        '
        'InsertBullets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 306)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCustomBullets)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.tbcTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertBullets"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insert Bullets"
        Me.tpLinks.ResumeLayout(False)
        Me.tpLinks.PerformLayout()
        Me.tbcTab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudBullets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSpaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tpLinks As System.Windows.Forms.TabPage
    Friend WithEvents lblMSN As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblYahooHidden As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblYahoo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpMSN As System.Windows.Forms.TabPage
    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tpCustom As System.Windows.Forms.TabPage
    Friend WithEvents btnCustomBullets As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBlockQuote As System.Windows.Forms.CheckBox
    Friend WithEvents nudSpaces As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudBullets As System.Windows.Forms.NumericUpDown

End Class
