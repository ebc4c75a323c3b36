<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MatColor
    Inherits System.Windows.Forms.Form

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
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pixPiles = New System.Windows.Forms.PictureBox
        Me.pixFootings = New System.Windows.Forms.PictureBox
        Me.pixColumns = New System.Windows.Forms.PictureBox
        Me.lblColumns = New System.Windows.Forms.Label
        Me.lblPiles = New System.Windows.Forms.Label
        Me.lblFootings = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.pixPiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pixFootings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pixColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(98, 154)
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
        Me.cmdOK.Location = New System.Drawing.Point(26, 154)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(66, 22)
        Me.cmdOK.TabIndex = 33
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.pixPiles)
        Me.GroupBox1.Controls.Add(Me.pixFootings)
        Me.GroupBox1.Controls.Add(Me.pixColumns)
        Me.GroupBox1.Controls.Add(Me.lblColumns)
        Me.GroupBox1.Controls.Add(Me.lblPiles)
        Me.GroupBox1.Controls.Add(Me.lblFootings)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 124)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'pixPiles
        '
        Me.pixPiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pixPiles.Location = New System.Drawing.Point(108, 80)
        Me.pixPiles.Name = "pixPiles"
        Me.pixPiles.Size = New System.Drawing.Size(24, 24)
        Me.pixPiles.TabIndex = 5
        Me.pixPiles.TabStop = False
        '
        'pixFootings
        '
        Me.pixFootings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pixFootings.Location = New System.Drawing.Point(108, 50)
        Me.pixFootings.Name = "pixFootings"
        Me.pixFootings.Size = New System.Drawing.Size(24, 24)
        Me.pixFootings.TabIndex = 4
        Me.pixFootings.TabStop = False
        '
        'pixColumns
        '
        Me.pixColumns.BackColor = System.Drawing.SystemColors.Control
        Me.pixColumns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pixColumns.Location = New System.Drawing.Point(108, 20)
        Me.pixColumns.Name = "pixColumns"
        Me.pixColumns.Size = New System.Drawing.Size(24, 24)
        Me.pixColumns.TabIndex = 3
        Me.pixColumns.TabStop = False
        '
        'lblColumns
        '
        Me.lblColumns.AutoSize = True
        Me.lblColumns.Location = New System.Drawing.Point(27, 25)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(47, 13)
        Me.lblColumns.TabIndex = 2
        Me.lblColumns.Text = "Columns"
        '
        'lblPiles
        '
        Me.lblPiles.AutoSize = True
        Me.lblPiles.Location = New System.Drawing.Point(27, 85)
        Me.lblPiles.Name = "lblPiles"
        Me.lblPiles.Size = New System.Drawing.Size(64, 13)
        Me.lblPiles.TabIndex = 1
        Me.lblPiles.Text = "Piles/Shafts"
        '
        'lblFootings
        '
        Me.lblFootings.AutoSize = True
        Me.lblFootings.Location = New System.Drawing.Point(27, 55)
        Me.lblFootings.Name = "lblFootings"
        Me.lblFootings.Size = New System.Drawing.Size(47, 13)
        Me.lblFootings.TabIndex = 0
        Me.lblFootings.Text = "Footings"
        '
        'MatColor
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(191, 197)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "MatColor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Display Color"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pixPiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pixFootings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pixColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pixPiles As System.Windows.Forms.PictureBox
    Friend WithEvents pixFootings As System.Windows.Forms.PictureBox
    Friend WithEvents pixColumns As System.Windows.Forms.PictureBox
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents lblPiles As System.Windows.Forms.Label
    Friend WithEvents lblFootings As System.Windows.Forms.Label
End Class
