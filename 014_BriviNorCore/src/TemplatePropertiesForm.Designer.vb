<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TemplatePropertiesForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TemplatePropertiesForm))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pgMain = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.piMain = New System.Windows.Forms.PictureBox()
        Me.tsParams = New System.Windows.Forms.ToolStrip()
        Me.tsTemplate = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.grpModel3D = New System.Windows.Forms.GroupBox()
        Me.picMain = New System.Windows.Forms.PictureBox()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.mainSplit = New System.Windows.Forms.SplitContainer()
        Me.modelSplit = New System.Windows.Forms.SplitContainer()
        Me.GroupBox0 = New System.Windows.Forms.GroupBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.piMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsParams.SuspendLayout()
        Me.grpModel3D.SuspendLayout()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainSplit.Panel1.SuspendLayout()
        Me.mainSplit.Panel2.SuspendLayout()
        Me.mainSplit.SuspendLayout()
        CType(Me.modelSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.modelSplit.Panel1.SuspendLayout()
        Me.modelSplit.Panel2.SuspendLayout()
        Me.modelSplit.SuspendLayout()
        Me.GroupBox0.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pgMain)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(11, 5)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox3.Size = New System.Drawing.Size(434, 339)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Parameters"
        '
        'pgMain
        '
        Me.pgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgMain.Location = New System.Drawing.Point(10, 23)
        Me.pgMain.Margin = New System.Windows.Forms.Padding(2)
        Me.pgMain.Name = "pgMain"
        Me.pgMain.Size = New System.Drawing.Size(414, 306)
        Me.pgMain.TabIndex = 1
        Me.pgMain.ToolbarVisible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.piMain)
        Me.GroupBox4.Controls.Add(Me.tsParams)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(11, 11)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox4.Size = New System.Drawing.Size(434, 278)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Parametric Definitions"
        '
        'piMain
        '
        Me.piMain.BackColor = System.Drawing.SystemColors.Window
        Me.piMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.piMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.piMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piMain.Location = New System.Drawing.Point(10, 23)
        Me.piMain.Name = "piMain"
        Me.piMain.Size = New System.Drawing.Size(414, 245)
        Me.piMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.piMain.TabIndex = 1
        Me.piMain.TabStop = False
        '
        'tsParams
        '
        Me.tsParams.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsParams.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsParams.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsTemplate, Me.ToolStripSeparator2})
        Me.tsParams.Location = New System.Drawing.Point(10, 23)
        Me.tsParams.Margin = New System.Windows.Forms.Padding(5)
        Me.tsParams.Name = "tsParams"
        Me.tsParams.Size = New System.Drawing.Size(414, 25)
        Me.tsParams.TabIndex = 4
        Me.tsParams.Text = "Canvas 3D Toolstrip"
        Me.tsParams.Visible = False
        '
        'tsTemplate
        '
        Me.tsTemplate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsTemplate.Image = CType(resources.GetObject("tsTemplate.Image"), System.Drawing.Image)
        Me.tsTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsTemplate.Name = "tsTemplate"
        Me.tsTemplate.Size = New System.Drawing.Size(125, 22)
        Me.tsTemplate.Text = "Property Templates"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'grpModel3D
        '
        Me.grpModel3D.Controls.Add(Me.picMain)
        Me.grpModel3D.Controls.Add(Me.tsMain)
        Me.grpModel3D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpModel3D.Location = New System.Drawing.Point(5, 11)
        Me.grpModel3D.Margin = New System.Windows.Forms.Padding(5)
        Me.grpModel3D.Name = "grpModel3D"
        Me.grpModel3D.Padding = New System.Windows.Forms.Padding(10)
        Me.grpModel3D.Size = New System.Drawing.Size(512, 631)
        Me.grpModel3D.TabIndex = 4
        Me.grpModel3D.TabStop = False
        Me.grpModel3D.Text = "Model 3D"
        '
        'picMain
        '
        Me.picMain.BackColor = System.Drawing.SystemColors.Window
        Me.picMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMain.Location = New System.Drawing.Point(10, 48)
        Me.picMain.Margin = New System.Windows.Forms.Padding(5)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(492, 573)
        Me.picMain.TabIndex = 0
        Me.picMain.TabStop = False
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsMain.Location = New System.Drawing.Point(10, 23)
        Me.tsMain.Margin = New System.Windows.Forms.Padding(5)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(492, 25)
        Me.tsMain.TabIndex = 3
        Me.tsMain.Text = "Canvas 3D Toolstrip"
        '
        'mainSplit
        '
        Me.mainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.mainSplit.Location = New System.Drawing.Point(3, 16)
        Me.mainSplit.Name = "mainSplit"
        '
        'mainSplit.Panel1
        '
        Me.mainSplit.Panel1.Controls.Add(Me.modelSplit)
        Me.mainSplit.Panel1MinSize = 450
        '
        'mainSplit.Panel2
        '
        Me.mainSplit.Panel2.Controls.Add(Me.grpModel3D)
        Me.mainSplit.Panel2.Padding = New System.Windows.Forms.Padding(5, 11, 11, 11)
        Me.mainSplit.Panel2MinSize = 450
        Me.mainSplit.Size = New System.Drawing.Size(982, 653)
        Me.mainSplit.SplitterDistance = 450
        Me.mainSplit.TabIndex = 11
        '
        'modelSplit
        '
        Me.modelSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.modelSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.modelSplit.Location = New System.Drawing.Point(0, 0)
        Me.modelSplit.Name = "modelSplit"
        Me.modelSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'modelSplit.Panel1
        '
        Me.modelSplit.Panel1.Controls.Add(Me.GroupBox4)
        Me.modelSplit.Panel1.Padding = New System.Windows.Forms.Padding(11, 11, 5, 5)
        Me.modelSplit.Panel1MinSize = 250
        '
        'modelSplit.Panel2
        '
        Me.modelSplit.Panel2.Controls.Add(Me.GroupBox3)
        Me.modelSplit.Panel2.Padding = New System.Windows.Forms.Padding(11, 5, 5, 11)
        Me.modelSplit.Panel2MinSize = 250
        Me.modelSplit.Size = New System.Drawing.Size(450, 653)
        Me.modelSplit.SplitterDistance = 294
        Me.modelSplit.TabIndex = 0
        '
        'GroupBox0
        '
        Me.GroupBox0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox0.Controls.Add(Me.mainSplit)
        Me.GroupBox0.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox0.Name = "GroupBox0"
        Me.GroupBox0.Size = New System.Drawing.Size(988, 672)
        Me.GroupBox0.TabIndex = 12
        Me.GroupBox0.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(507, 694)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(66, 22)
        Me.cmdCancel.TabIndex = 34
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(435, 694)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(66, 22)
        Me.cmdOK.TabIndex = 33
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'TemplatePropertiesForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 768)
        Me.Name = "TemplatePropertiesForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Foundation Property Form"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.piMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsParams.ResumeLayout(False)
        Me.tsParams.PerformLayout()
        Me.grpModel3D.ResumeLayout(False)
        Me.grpModel3D.PerformLayout()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainSplit.Panel1.ResumeLayout(False)
        Me.mainSplit.Panel2.ResumeLayout(False)
        CType(Me.mainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainSplit.ResumeLayout(False)
        Me.modelSplit.Panel1.ResumeLayout(False)
        Me.modelSplit.Panel2.ResumeLayout(False)
        CType(Me.modelSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.modelSplit.ResumeLayout(False)
        Me.GroupBox0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpModel3D As System.Windows.Forms.GroupBox
    Friend WithEvents piMain As System.Windows.Forms.PictureBox
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents pgMain As System.Windows.Forms.PropertyGrid
    Friend WithEvents mainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents modelSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents tsParams As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupBox0 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsTemplate As ToolStripSplitButton
    Public WithEvents HelpProvider1 As HelpProvider
End Class
