<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fQuickStart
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
    Me.grpMain = New System.Windows.Forms.GroupBox()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.mProperty = New System.Windows.Forms.PropertyGrid()
    Me.grpMain.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.SuspendLayout()
    '
    'grpMain
    '
    Me.grpMain.Controls.Add(Me.GroupBox3)
    Me.grpMain.Controls.Add(Me.btnCancel)
    Me.grpMain.Controls.Add(Me.btnOK)
    Me.grpMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grpMain.Location = New System.Drawing.Point(8, 4)
    Me.grpMain.Name = "grpMain"
    Me.grpMain.Size = New System.Drawing.Size(349, 455)
    Me.grpMain.TabIndex = 1
    Me.grpMain.TabStop = False
    '
    'GroupBox3
    '
    Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.GroupBox3.Controls.Add(Me.mProperty)
    Me.GroupBox3.Location = New System.Drawing.Point(11, 14)
    Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
    Me.GroupBox3.Size = New System.Drawing.Size(327, 397)
    Me.GroupBox3.TabIndex = 6
    Me.GroupBox3.TabStop = False
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.Location = New System.Drawing.Point(178, 421)
    Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(68, 22)
    Me.btnCancel.TabIndex = 5
    Me.btnCancel.Text = "&Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnOK.Location = New System.Drawing.Point(97, 421)
    Me.btnOK.Margin = New System.Windows.Forms.Padding(2)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(68, 22)
    Me.btnOK.TabIndex = 4
    Me.btnOK.Text = "&OK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'mProperty
    '
    Me.mProperty.Dock = System.Windows.Forms.DockStyle.Fill
    Me.mProperty.Location = New System.Drawing.Point(2, 15)
    Me.mProperty.Name = "mProperty"
    Me.mProperty.Size = New System.Drawing.Size(323, 380)
    Me.mProperty.TabIndex = 0
    Me.mProperty.ToolbarVisible = False
    '
    'fQuickStart
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(365, 463)
    Me.Controls.Add(Me.grpMain)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "fQuickStart"
    Me.Padding = New System.Windows.Forms.Padding(8, 4, 8, 4)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Quick Start"
    Me.grpMain.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents grpMain As GroupBox
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents btnCancel As Button
  Friend WithEvents btnOK As Button
  Friend WithEvents mProperty As PropertyGrid
End Class
