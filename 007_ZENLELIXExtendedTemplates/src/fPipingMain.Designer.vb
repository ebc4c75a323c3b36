<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPipingMain
	 Inherits ZENLELIX.ZenvoTia.fFormBase

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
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
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.chkAutoAddConstraints = New System.Windows.Forms.CheckBox()
		Me.btnLocate = New System.Windows.Forms.Button()
		Me.chkGridLines = New System.Windows.Forms.CheckBox()
		Me.chkAutoAddAreaSections = New System.Windows.Forms.CheckBox()
		Me.chkRestraints = New System.Windows.Forms.CheckBox()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.btnAddCopy = New System.Windows.Forms.Button()
		Me.btnModify = New System.Windows.Forms.Button()
		Me.btnUndo = New System.Windows.Forms.Button()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.lstMain = New System.Windows.Forms.ListBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.picMain = New System.Windows.Forms.PictureBox()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ToolReset = New System.Windows.Forms.ToolStripButton()
		Me.ToolZoomIn = New System.Windows.Forms.ToolStripButton()
		Me.ToolZoomOut = New System.Windows.Forms.ToolStripButton()
		Me.ToolRotate = New System.Windows.Forms.ToolStripButton()
		Me.ToolPan = New System.Windows.Forms.ToolStripButton()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cboCompType = New System.Windows.Forms.ComboBox()
		Me.cboCompCat = New System.Windows.Forms.ComboBox()
		Me.btnDefineAdd = New System.Windows.Forms.Button()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		CType(Me.picMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ToolStrip1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				  Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.chkAutoAddConstraints)
		Me.GroupBox1.Controls.Add(Me.btnLocate)
		Me.GroupBox1.Controls.Add(Me.chkGridLines)
		Me.GroupBox1.Controls.Add(Me.chkAutoAddAreaSections)
		Me.GroupBox1.Controls.Add(Me.chkRestraints)
		Me.GroupBox1.Controls.Add(Me.GroupBox4)
		Me.GroupBox1.Controls.Add(Me.btnCancel)
		Me.GroupBox1.Controls.Add(Me.btnOK)
		Me.GroupBox1.Controls.Add(Me.GroupBox3)
		Me.GroupBox1.Controls.Add(Me.GroupBox2)
		Me.GroupBox1.Location = New System.Drawing.Point(9, 3)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox1.Size = New System.Drawing.Size(737, 393)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		'
		'chkAutoAddConstraints
		'
		Me.chkAutoAddConstraints.AutoSize = True
		Me.chkAutoAddConstraints.Checked = True
		Me.chkAutoAddConstraints.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAutoAddConstraints.Enabled = False
		Me.chkAutoAddConstraints.Location = New System.Drawing.Point(11, 348)
		Me.chkAutoAddConstraints.Margin = New System.Windows.Forms.Padding(2)
		Me.chkAutoAddConstraints.Name = "chkAutoAddConstraints"
		Me.chkAutoAddConstraints.Size = New System.Drawing.Size(125, 17)
		Me.chkAutoAddConstraints.TabIndex = 9
		Me.chkAutoAddConstraints.Text = "Auto Add Constraints"
		Me.chkAutoAddConstraints.UseVisualStyleBackColor = True
		'
		'btnLocate
		'
		Me.btnLocate.Location = New System.Drawing.Point(11, 291)
		Me.btnLocate.Margin = New System.Windows.Forms.Padding(2)
		Me.btnLocate.Name = "btnLocate"
		Me.btnLocate.Size = New System.Drawing.Size(105, 22)
		Me.btnLocate.TabIndex = 3
		Me.btnLocate.Text = "Locate..."
		Me.btnLocate.UseVisualStyleBackColor = True
		'
		'chkGridLines
		'
		Me.chkGridLines.AutoSize = True
		Me.chkGridLines.Enabled = False
		Me.chkGridLines.Location = New System.Drawing.Point(174, 348)
		Me.chkGridLines.Margin = New System.Windows.Forms.Padding(2)
		Me.chkGridLines.Name = "chkGridLines"
		Me.chkGridLines.Size = New System.Drawing.Size(73, 17)
		Me.chkGridLines.TabIndex = 5
		Me.chkGridLines.Text = "Grid Lines"
		Me.chkGridLines.UseVisualStyleBackColor = True
		Me.chkGridLines.Visible = False
		'
		'chkAutoAddAreaSections
		'
		Me.chkAutoAddAreaSections.AutoSize = True
		Me.chkAutoAddAreaSections.Checked = True
		Me.chkAutoAddAreaSections.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAutoAddAreaSections.Enabled = False
		Me.chkAutoAddAreaSections.Location = New System.Drawing.Point(11, 327)
		Me.chkAutoAddAreaSections.Margin = New System.Windows.Forms.Padding(2)
		Me.chkAutoAddAreaSections.Name = "chkAutoAddAreaSections"
		Me.chkAutoAddAreaSections.Size = New System.Drawing.Size(139, 17)
		Me.chkAutoAddAreaSections.TabIndex = 6
		Me.chkAutoAddAreaSections.Text = "Auto Add Area Sections"
		Me.chkAutoAddAreaSections.UseVisualStyleBackColor = True
		'
		'chkRestraints
		'
		Me.chkRestraints.AutoSize = True
		Me.chkRestraints.Enabled = False
		Me.chkRestraints.Location = New System.Drawing.Point(174, 327)
		Me.chkRestraints.Margin = New System.Windows.Forms.Padding(2)
		Me.chkRestraints.Name = "chkRestraints"
		Me.chkRestraints.Size = New System.Drawing.Size(73, 17)
		Me.chkRestraints.TabIndex = 4
		Me.chkRestraints.Text = "Restraints"
		Me.chkRestraints.UseVisualStyleBackColor = True
		Me.chkRestraints.Visible = False
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.btnAddCopy)
		Me.GroupBox4.Controls.Add(Me.btnModify)
		Me.GroupBox4.Controls.Add(Me.btnUndo)
		Me.GroupBox4.Controls.Add(Me.btnDelete)
		Me.GroupBox4.Controls.Add(Me.lstMain)
		Me.GroupBox4.Location = New System.Drawing.Point(11, 125)
		Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox4.Size = New System.Drawing.Size(349, 158)
		Me.GroupBox4.TabIndex = 1
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = " Edit Components"
		'
		'btnAddCopy
		'
		Me.btnAddCopy.Location = New System.Drawing.Point(226, 53)
		Me.btnAddCopy.Margin = New System.Windows.Forms.Padding(2)
		Me.btnAddCopy.Name = "btnAddCopy"
		Me.btnAddCopy.Size = New System.Drawing.Size(111, 22)
		Me.btnAddCopy.TabIndex = 2
		Me.btnAddCopy.Text = "Add Copy..."
		Me.btnAddCopy.UseVisualStyleBackColor = True
		'
		'btnModify
		'
		Me.btnModify.Location = New System.Drawing.Point(226, 21)
		Me.btnModify.Margin = New System.Windows.Forms.Padding(2)
		Me.btnModify.Name = "btnModify"
		Me.btnModify.Size = New System.Drawing.Size(111, 22)
		Me.btnModify.TabIndex = 1
		Me.btnModify.Text = "Modify..."
		Me.btnModify.UseVisualStyleBackColor = True
		'
		'btnUndo
		'
		Me.btnUndo.Location = New System.Drawing.Point(226, 118)
		Me.btnUndo.Margin = New System.Windows.Forms.Padding(2)
		Me.btnUndo.Name = "btnUndo"
		Me.btnUndo.Size = New System.Drawing.Size(111, 22)
		Me.btnUndo.TabIndex = 4
		Me.btnUndo.Text = "Undo Delete"
		Me.btnUndo.UseVisualStyleBackColor = True
		'
		'btnDelete
		'
		Me.btnDelete.Location = New System.Drawing.Point(226, 86)
		Me.btnDelete.Margin = New System.Windows.Forms.Padding(2)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(111, 22)
		Me.btnDelete.TabIndex = 3
		Me.btnDelete.Text = "Delete"
		Me.btnDelete.UseVisualStyleBackColor = True
		'
		'lstMain
		'
		Me.lstMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lstMain.FormattingEnabled = True
		Me.lstMain.Location = New System.Drawing.Point(20, 21)
		Me.lstMain.Margin = New System.Windows.Forms.Padding(2)
		Me.lstMain.Name = "lstMain"
		Me.lstMain.Size = New System.Drawing.Size(193, 121)
		Me.lstMain.TabIndex = 0
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(374, 356)
		Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(68, 22)
		Me.btnCancel.TabIndex = 8
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Location = New System.Drawing.Point(290, 356)
		Me.btnOK.Margin = New System.Windows.Forms.Padding(2)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(68, 22)
		Me.btnOK.TabIndex = 7
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'GroupBox3
		'
		Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				  Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.GroupBox3.Controls.Add(Me.picMain)
		Me.GroupBox3.Controls.Add(Me.ToolStrip1)
		Me.GroupBox3.Location = New System.Drawing.Point(377, 14)
		Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox3.Size = New System.Drawing.Size(347, 330)
		Me.GroupBox3.TabIndex = 2
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = " Model Preview "
		'
		'picMain
		'
		Me.picMain.BackColor = System.Drawing.Color.White
		Me.picMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.picMain.Location = New System.Drawing.Point(2, 42)
		Me.picMain.Margin = New System.Windows.Forms.Padding(2)
		Me.picMain.Name = "picMain"
		Me.picMain.Size = New System.Drawing.Size(343, 286)
		Me.picMain.TabIndex = 0
		Me.picMain.TabStop = False
		'
		'ToolStrip1
		'
		Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolReset, Me.ToolZoomIn, Me.ToolZoomOut, Me.ToolRotate, Me.ToolPan})
		Me.ToolStrip1.Location = New System.Drawing.Point(2, 15)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(343, 27)
		Me.ToolStrip1.TabIndex = 1
		Me.ToolStrip1.Text = "ToolStrip1"
		'
		'ToolReset
		'
		Me.ToolReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolReset.Image = Global.ZENLELIX.ExtendedTemplates.My.Resources.Resources.tsRestoreFullView20
		Me.ToolReset.ImageTransparentColor = System.Drawing.Color.White
		Me.ToolReset.Name = "ToolReset"
		Me.ToolReset.Size = New System.Drawing.Size(24, 24)
		Me.ToolReset.Text = "Restore Full View"
		'
		'ToolZoomIn
		'
		Me.ToolZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolZoomIn.Image = Global.ZENLELIX.ExtendedTemplates.My.Resources.Resources.tsZoomInOneStep20
		Me.ToolZoomIn.ImageTransparentColor = System.Drawing.Color.White
		Me.ToolZoomIn.Name = "ToolZoomIn"
		Me.ToolZoomIn.Size = New System.Drawing.Size(24, 24)
		Me.ToolZoomIn.Text = "Zoom-In One Step"
		Me.ToolZoomIn.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		'
		'ToolZoomOut
		'
		Me.ToolZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolZoomOut.Image = Global.ZENLELIX.ExtendedTemplates.My.Resources.Resources.tsZoomOutOneStep20
		Me.ToolZoomOut.ImageTransparentColor = System.Drawing.Color.White
		Me.ToolZoomOut.Name = "ToolZoomOut"
		Me.ToolZoomOut.Size = New System.Drawing.Size(24, 24)
		Me.ToolZoomOut.Text = "Zoom-Out One Step"
		'
		'ToolRotate
		'
		Me.ToolRotate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolRotate.Image = Global.ZENLELIX.ExtendedTemplates.My.Resources.Resources.tsRotate3DView20
		Me.ToolRotate.ImageTransparentColor = System.Drawing.Color.White
		Me.ToolRotate.Name = "ToolRotate"
		Me.ToolRotate.Size = New System.Drawing.Size(24, 24)
		Me.ToolRotate.Text = "Rotate"
		'
		'ToolPan
		'
		Me.ToolPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ToolPan.Image = Global.ZENLELIX.ExtendedTemplates.My.Resources.Resources.msPan20
		Me.ToolPan.ImageTransparentColor = System.Drawing.Color.White
		Me.ToolPan.Name = "ToolPan"
		Me.ToolPan.Size = New System.Drawing.Size(24, 24)
		Me.ToolPan.Text = "Pan"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label2)
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Controls.Add(Me.cboCompType)
		Me.GroupBox2.Controls.Add(Me.cboCompCat)
		Me.GroupBox2.Controls.Add(Me.btnDefineAdd)
		Me.GroupBox2.Location = New System.Drawing.Point(11, 14)
		Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox2.Size = New System.Drawing.Size(349, 107)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = " Add Component "
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(17, 50)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(88, 13)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Component Type"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(17, 25)
		Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(106, 13)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Component Category"
		'
		'cboCompType
		'
		Me.cboCompType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCompType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCompType.FormattingEnabled = True
		Me.cboCompType.Location = New System.Drawing.Point(139, 47)
		Me.cboCompType.Margin = New System.Windows.Forms.Padding(2)
		Me.cboCompType.Name = "cboCompType"
		Me.cboCompType.Size = New System.Drawing.Size(198, 21)
		Me.cboCompType.TabIndex = 1
		'
		'cboCompCat
		'
		Me.cboCompCat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboCompCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCompCat.FormattingEnabled = True
		Me.cboCompCat.Location = New System.Drawing.Point(139, 22)
		Me.cboCompCat.Margin = New System.Windows.Forms.Padding(2)
		Me.cboCompCat.Name = "cboCompCat"
		Me.cboCompCat.Size = New System.Drawing.Size(198, 21)
		Me.cboCompCat.TabIndex = 0
		'
		'btnDefineAdd
		'
		Me.btnDefineAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnDefineAdd.Location = New System.Drawing.Point(226, 72)
		Me.btnDefineAdd.Margin = New System.Windows.Forms.Padding(2)
		Me.btnDefineAdd.Name = "btnDefineAdd"
		Me.btnDefineAdd.Size = New System.Drawing.Size(111, 23)
		Me.btnDefineAdd.TabIndex = 2
		Me.btnDefineAdd.Text = "Define and Add..."
		Me.btnDefineAdd.UseVisualStyleBackColor = True
		'
		'fPipingMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(756, 405)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "fPipingMain"
		Me.Padding = New System.Windows.Forms.Padding(4)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Plates and Pipes Templates"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		CType(Me.picMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents btnLocate As System.Windows.Forms.Button
	Friend WithEvents chkRestraints As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents btnModify As System.Windows.Forms.Button
	Friend WithEvents btnUndo As System.Windows.Forms.Button
	Friend WithEvents btnDelete As System.Windows.Forms.Button
	Friend WithEvents lstMain As System.Windows.Forms.ListBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents picMain As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cboCompType As System.Windows.Forms.ComboBox
	Friend WithEvents cboCompCat As System.Windows.Forms.ComboBox
	Friend WithEvents btnDefineAdd As System.Windows.Forms.Button
	Friend WithEvents chkAutoAddAreaSections As System.Windows.Forms.CheckBox
	Friend WithEvents chkGridLines As System.Windows.Forms.CheckBox
	Friend WithEvents btnAddCopy As System.Windows.Forms.Button
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolReset As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolZoomIn As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolZoomOut As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolRotate As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolPan As System.Windows.Forms.ToolStripButton
	Friend WithEvents chkAutoAddConstraints As System.Windows.Forms.CheckBox

End Class
