<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertSmiley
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertSmiley))
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tpLinks = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblMSN = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblYahooHidden = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblYahoo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpYahooHidden = New System.Windows.Forms.TabPage
        Me.tpMSN = New System.Windows.Forms.TabPage
        Me.tbcTab = New System.Windows.Forms.TabControl
        Me.tpYahoo = New System.Windows.Forms.TabPage
        Me.tpCustom = New System.Windows.Forms.TabPage
        Me.ttYahoo = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCustomSmileys = New System.Windows.Forms.Button
        Me.tpLinks.SuspendLayout()
        Me.tbcTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(24, 293)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(88, 24)
        Me.btnInsert.TabIndex = 1
        Me.btnInsert.Text = "&Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(212, 293)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(88, 24)
        Me.btnAbout.TabIndex = 3
        Me.btnAbout.Text = "&About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(118, 293)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tpLinks
        '
        Me.tpLinks.BackColor = System.Drawing.Color.Ivory
        Me.tpLinks.Controls.Add(Me.Label2)
        Me.tpLinks.Controls.Add(Me.Label3)
        Me.tpLinks.Controls.Add(Me.lblMSN)
        Me.tpLinks.Controls.Add(Me.Label6)
        Me.tpLinks.Controls.Add(Me.lblYahooHidden)
        Me.tpLinks.Controls.Add(Me.Label4)
        Me.tpLinks.Controls.Add(Me.lblYahoo)
        Me.tpLinks.Controls.Add(Me.Label1)
        Me.tpLinks.Location = New System.Drawing.Point(4, 22)
        Me.tpLinks.Name = "tpLinks"
        Me.tpLinks.Size = New System.Drawing.Size(419, 257)
        Me.tpLinks.TabIndex = 4
        Me.tpLinks.Text = "Links"
        Me.tpLinks.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(5, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(358, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "http://blog.example/archive/tags/Blogging+Tools/default.aspx"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(203, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Some other blogging tools by me..."
        '
        'lblMSN
        '
        Me.lblMSN.AutoSize = True
        Me.lblMSN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMSN.ForeColor = System.Drawing.Color.Navy
        Me.lblMSN.Location = New System.Drawing.Point(5, 28)
        Me.lblMSN.Name = "lblMSN"
        Me.lblMSN.Size = New System.Drawing.Size(264, 13)
        Me.lblMSN.TabIndex = 5
        Me.lblMSN.Text = "http://messenger.msn.com/Resource/Emoticons.aspx"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "MSN Icons from..."
        '
        'lblYahooHidden
        '
        Me.lblYahooHidden.AutoSize = True
        Me.lblYahooHidden.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYahooHidden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYahooHidden.ForeColor = System.Drawing.Color.Navy
        Me.lblYahooHidden.Location = New System.Drawing.Point(5, 125)
        Me.lblYahooHidden.Name = "lblYahooHidden"
        Me.lblYahooHidden.Size = New System.Drawing.Size(250, 13)
        Me.lblYahooHidden.TabIndex = 3
        Me.lblYahooHidden.Text = "http://messenger.yahoo.com/hiddenemoticons.php"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(162, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Yahoo Hidden Icons from..."
        '
        'lblYahoo
        '
        Me.lblYahoo.AutoSize = True
        Me.lblYahoo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYahoo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYahoo.ForeColor = System.Drawing.Color.Navy
        Me.lblYahoo.Location = New System.Drawing.Point(5, 75)
        Me.lblYahoo.Name = "lblYahoo"
        Me.lblYahoo.Size = New System.Drawing.Size(218, 13)
        Me.lblYahoo.TabIndex = 1
        Me.lblYahoo.Text = "http://messenger.yahoo.com/emoticons.php"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Yahoo Icons from..."
        '
        'tpYahooHidden
        '
        Me.tpYahooHidden.AutoScroll = True
        Me.tpYahooHidden.BackColor = System.Drawing.Color.SeaShell
        Me.tpYahooHidden.Location = New System.Drawing.Point(4, 22)
        Me.tpYahooHidden.Name = "tpYahooHidden"
        Me.tpYahooHidden.Size = New System.Drawing.Size(419, 257)
        Me.tpYahooHidden.TabIndex = 2
        Me.tpYahooHidden.Text = "Yahoo Hidden Icons"
        Me.tpYahooHidden.UseVisualStyleBackColor = True
        '
        'tpMSN
        '
        Me.tpMSN.AutoScroll = True
        Me.tpMSN.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tpMSN.Location = New System.Drawing.Point(4, 22)
        Me.tpMSN.Name = "tpMSN"
        Me.tpMSN.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMSN.Size = New System.Drawing.Size(419, 257)
        Me.tpMSN.TabIndex = 0
        Me.tpMSN.Text = "MSN Icons"
        Me.tpMSN.UseVisualStyleBackColor = True
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tpMSN)
        Me.tbcTab.Controls.Add(Me.tpYahoo)
        Me.tbcTab.Controls.Add(Me.tpYahooHidden)
        Me.tbcTab.Controls.Add(Me.tpCustom)
        Me.tbcTab.Controls.Add(Me.tpLinks)
        Me.tbcTab.Location = New System.Drawing.Point(3, 4)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(427, 283)
        Me.tbcTab.TabIndex = 0
        '
        'tpYahoo
        '
        Me.tpYahoo.AutoScroll = True
        Me.tpYahoo.BackColor = System.Drawing.Color.Snow
        Me.tpYahoo.Location = New System.Drawing.Point(4, 22)
        Me.tpYahoo.Name = "tpYahoo"
        Me.tpYahoo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpYahoo.Size = New System.Drawing.Size(419, 257)
        Me.tpYahoo.TabIndex = 1
        Me.tpYahoo.Text = "Yahoo Icons"
        Me.tpYahoo.UseVisualStyleBackColor = True
        '
        'tpCustom
        '
        Me.tpCustom.AutoScroll = True
        Me.tpCustom.BackColor = System.Drawing.Color.MintCream
        Me.tpCustom.Location = New System.Drawing.Point(4, 22)
        Me.tpCustom.Name = "tpCustom"
        Me.tpCustom.Size = New System.Drawing.Size(419, 257)
        Me.tpCustom.TabIndex = 5
        Me.tpCustom.Text = "Custom Smileys"
        '
        'btnCustomSmileys
        '
        Me.btnCustomSmileys.Location = New System.Drawing.Point(306, 293)
        Me.btnCustomSmileys.Name = "btnCustomSmileys"
        Me.btnCustomSmileys.Size = New System.Drawing.Size(88, 24)
        Me.btnCustomSmileys.TabIndex = 4
        Me.btnCustomSmileys.Text = "&Add smileys..."
        Me.btnCustomSmileys.UseVisualStyleBackColor = True
        '
        'InsertSmiley
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 328)
        Me.Controls.Add(Me.btnCustomSmileys)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.tbcTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertSmiley"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insert Smiley"
        Me.tpLinks.ResumeLayout(False)
        Me.tpLinks.PerformLayout()
        Me.tbcTab.ResumeLayout(False)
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
    Friend WithEvents tpYahooHidden As System.Windows.Forms.TabPage
    Friend WithEvents tpMSN As System.Windows.Forms.TabPage
    Friend WithEvents tbcTab As System.Windows.Forms.TabControl
    Friend WithEvents tpYahoo As System.Windows.Forms.TabPage
    Friend WithEvents ttYahoo As System.Windows.Forms.ToolTip
    Friend WithEvents tpCustom As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCustomSmileys As System.Windows.Forms.Button
End Class
