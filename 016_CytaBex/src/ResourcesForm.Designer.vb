Namespace CytaBex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Class ResourcesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResourcesForm))
        Me.OuterGroupBox = New System.Windows.Forms.GroupBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ResourcesGroupBox = New System.Windows.Forms.GroupBox()
        Me.AboutShowButton = New System.Windows.Forms.Button()
        Me.WebShowButton = New System.Windows.Forms.Button()
        Me.DocumentationShowButton = New System.Windows.Forms.Button()
        Me.OuterGroupBox.SuspendLayout()
        Me.ResourcesGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterGroupBox
        '
        Me.OuterGroupBox.Controls.Add(Me.OKButton)
        Me.OuterGroupBox.Controls.Add(Me.ResourcesGroupBox)
        Me.OuterGroupBox.Location = New System.Drawing.Point(10, 6)
        Me.OuterGroupBox.Name = "OuterGroupBox"
        Me.OuterGroupBox.Size = New System.Drawing.Size(262, 244)
        Me.OuterGroupBox.TabIndex = 0
        Me.OuterGroupBox.TabStop = False
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(94, 197)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 22)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ResourcesGroupBox
        '
        Me.ResourcesGroupBox.Controls.Add(Me.AboutShowButton)
        Me.ResourcesGroupBox.Controls.Add(Me.WebShowButton)
        Me.ResourcesGroupBox.Controls.Add(Me.DocumentationShowButton)
        Me.ResourcesGroupBox.Location = New System.Drawing.Point(17, 19)
        Me.ResourcesGroupBox.Name = "ResourcesGroupBox"
        Me.ResourcesGroupBox.Size = New System.Drawing.Size(229, 155)
        Me.ResourcesGroupBox.TabIndex = 0
        Me.ResourcesGroupBox.TabStop = False
        Me.ResourcesGroupBox.Text = "Resources"
        '
        'AboutShowButton
        '
        Me.AboutShowButton.Location = New System.Drawing.Point(41, 107)
        Me.AboutShowButton.Name = "AboutShowButton"
        Me.AboutShowButton.Size = New System.Drawing.Size(150, 25)
        Me.AboutShowButton.TabIndex = 4
        Me.AboutShowButton.Text = "About CytaBex"
        Me.AboutShowButton.UseVisualStyleBackColor = True
        '
        'WebShowButton
        '
        Me.WebShowButton.Location = New System.Drawing.Point(41, 67)
        Me.WebShowButton.Name = "WebShowButton"
        Me.WebShowButton.Size = New System.Drawing.Size(150, 25)
        Me.WebShowButton.TabIndex = 3
        Me.WebShowButton.Text = "ZenleLix on the Web"
        Me.WebShowButton.UseVisualStyleBackColor = True
        '
        'DocumentationShowButton
        '
        Me.DocumentationShowButton.Location = New System.Drawing.Point(41, 27)
        Me.DocumentationShowButton.Name = "DocumentationShowButton"
        Me.DocumentationShowButton.Size = New System.Drawing.Size(150, 25)
        Me.DocumentationShowButton.TabIndex = 2
        Me.DocumentationShowButton.Text = "Documentation"
        Me.DocumentationShowButton.UseVisualStyleBackColor = True
        '
        'ResourcesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.OuterGroupBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ResourcesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resources"
        Me.OuterGroupBox.ResumeLayout(False)
        Me.ResourcesGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OuterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResourcesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AboutShowButton As System.Windows.Forms.Button
    Friend WithEvents WebShowButton As System.Windows.Forms.Button
    Friend WithEvents DocumentationShowButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button

End Class
End Namespace
