<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoundationSpringForm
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
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbR3 = New System.Windows.Forms.ComboBox
        Me.cmbR2 = New System.Windows.Forms.ComboBox
        Me.cmbR1 = New System.Windows.Forms.ComboBox
        Me.cmbU3 = New System.Windows.Forms.ComboBox
        Me.cmbU2 = New System.Windows.Forms.ComboBox
        Me.cmbU1 = New System.Windows.Forms.ComboBox
        Me.numU1 = New System.Windows.Forms.TextBox
        Me.numU2 = New System.Windows.Forms.TextBox
        Me.numU3 = New System.Windows.Forms.TextBox
        Me.numR1 = New System.Windows.Forms.TextBox
        Me.numR2 = New System.Windows.Forms.TextBox
        Me.numR3 = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdCancel)
        Me.GroupBox1.Controls.Add(Me.cmdOK)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(465, 282)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(235, 242)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(66, 22)
        Me.cmdCancel.TabIndex = 36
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
        Me.cmdOK.Location = New System.Drawing.Point(163, 242)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(66, 22)
        Me.cmdOK.TabIndex = 35
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.numR3)
        Me.GroupBox2.Controls.Add(Me.numR2)
        Me.GroupBox2.Controls.Add(Me.numR1)
        Me.GroupBox2.Controls.Add(Me.numU3)
        Me.GroupBox2.Controls.Add(Me.numU2)
        Me.GroupBox2.Controls.Add(Me.numU1)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbR3)
        Me.GroupBox2.Controls.Add(Me.cmbR2)
        Me.GroupBox2.Controls.Add(Me.cmbR1)
        Me.GroupBox2.Controls.Add(Me.cmbU3)
        Me.GroupBox2.Controls.Add(Me.cmbU2)
        Me.GroupBox2.Controls.Add(Me.cmbU1)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(442, 213)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(326, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Stiffness"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(233, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(76, 13)
        Me.Label13.TabIndex = 61
        Me.Label13.Text = "Restraint Type"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 180)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(132, 13)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Rotation About Z (Vertical)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 153)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "Rotation About Y"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Rotation About X"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 99)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(143, 13)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = "Translation Along Z (Vertical)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Translation Along Y"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Translation Along X"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(209, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "Rz"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(209, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "Ry"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Rx"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(209, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Uz"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(209, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Uy"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(209, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Ux"
        '
        'cmbR3
        '
        Me.cmbR3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbR3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbR3.FormattingEnabled = True
        Me.cmbR3.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbR3.Location = New System.Drawing.Point(236, 177)
        Me.cmbR3.Name = "cmbR3"
        Me.cmbR3.Size = New System.Drawing.Size(87, 21)
        Me.cmbR3.TabIndex = 42
        '
        'cmbR2
        '
        Me.cmbR2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbR2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbR2.FormattingEnabled = True
        Me.cmbR2.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbR2.Location = New System.Drawing.Point(236, 150)
        Me.cmbR2.Name = "cmbR2"
        Me.cmbR2.Size = New System.Drawing.Size(87, 21)
        Me.cmbR2.TabIndex = 41
        '
        'cmbR1
        '
        Me.cmbR1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbR1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbR1.FormattingEnabled = True
        Me.cmbR1.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbR1.Location = New System.Drawing.Point(236, 123)
        Me.cmbR1.Name = "cmbR1"
        Me.cmbR1.Size = New System.Drawing.Size(87, 21)
        Me.cmbR1.TabIndex = 40
        '
        'cmbU3
        '
        Me.cmbU3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbU3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbU3.FormattingEnabled = True
        Me.cmbU3.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbU3.Location = New System.Drawing.Point(236, 96)
        Me.cmbU3.Name = "cmbU3"
        Me.cmbU3.Size = New System.Drawing.Size(87, 21)
        Me.cmbU3.TabIndex = 39
        '
        'cmbU2
        '
        Me.cmbU2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbU2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbU2.FormattingEnabled = True
        Me.cmbU2.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbU2.Location = New System.Drawing.Point(236, 69)
        Me.cmbU2.Name = "cmbU2"
        Me.cmbU2.Size = New System.Drawing.Size(87, 21)
        Me.cmbU2.TabIndex = 38
        '
        'cmbU1
        '
        Me.cmbU1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbU1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbU1.FormattingEnabled = True
        Me.cmbU1.Items.AddRange(New Object() {"Free", "Fixed", "Partial Fixity"})
        Me.cmbU1.Location = New System.Drawing.Point(236, 42)
        Me.cmbU1.Name = "cmbU1"
        Me.cmbU1.Size = New System.Drawing.Size(87, 21)
        Me.cmbU1.TabIndex = 37
        '
        'numU1
        '
        Me.numU1.Location = New System.Drawing.Point(329, 43)
        Me.numU1.Name = "numU1"
        Me.numU1.Size = New System.Drawing.Size(98, 20)
        Me.numU1.TabIndex = 63
        '
        'numU2
        '
        Me.numU2.Location = New System.Drawing.Point(329, 70)
        Me.numU2.Name = "numU2"
        Me.numU2.Size = New System.Drawing.Size(98, 20)
        Me.numU2.TabIndex = 64
        '
        'numU3
        '
        Me.numU3.Location = New System.Drawing.Point(329, 97)
        Me.numU3.Name = "numU3"
        Me.numU3.Size = New System.Drawing.Size(98, 20)
        Me.numU3.TabIndex = 65
        '
        'numR1
        '
        Me.numR1.Location = New System.Drawing.Point(329, 124)
        Me.numR1.Name = "numR1"
        Me.numR1.Size = New System.Drawing.Size(98, 20)
        Me.numR1.TabIndex = 66
        '
        'numR2
        '
        Me.numR2.Location = New System.Drawing.Point(329, 151)
        Me.numR2.Name = "numR2"
        Me.numR2.Size = New System.Drawing.Size(98, 20)
        Me.numR2.TabIndex = 67
        '
        'numR3
        '
        Me.numR3.Location = New System.Drawing.Point(329, 178)
        Me.numR3.Name = "numR3"
        Me.numR3.Size = New System.Drawing.Size(98, 20)
        Me.numR3.TabIndex = 68
        '
        'FoundationSpringForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(485, 300)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FoundationSpringForm"
        Me.Padding = New System.Windows.Forms.Padding(10, 8, 10, 10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pile End Restraint"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbR3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbR2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbR1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbU3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbU2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbU1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numR3 As System.Windows.Forms.TextBox
    Friend WithEvents numR2 As System.Windows.Forms.TextBox
    Friend WithEvents numR1 As System.Windows.Forms.TextBox
    Friend WithEvents numU3 As System.Windows.Forms.TextBox
    Friend WithEvents numU2 As System.Windows.Forms.TextBox
    Friend WithEvents numU1 As System.Windows.Forms.TextBox
    Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
