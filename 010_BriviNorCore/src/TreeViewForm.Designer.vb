<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TreeViewForm
    Inherits ZENLELIX.ZenvoTia.fFormBaseZero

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
        Me.components = New System.ComponentModel.Container()
        Me.mTree = New BriviNor.Core.TreeViewExt()
        Me.SuspendLayout()
        '
        'mTree
        '
        Me.mTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mTree.Location = New System.Drawing.Point(0, 0)
        Me.mTree.Name = "mTree"
        Me.mTree.Size = New System.Drawing.Size(341, 606)
        Me.mTree.TabIndex = 0
        '
        'TreeViewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 606)
        Me.Controls.Add(Me.mTree)
        Me.DockAreas = CType((((((ZENLELIX.ZenvoTia.DockAreas.DockLeft Or ZENLELIX.ZenvoTia.DockAreas.DockRight) _
            Or ZENLELIX.ZenvoTia.DockAreas.DockTop) _
            Or ZENLELIX.ZenvoTia.DockAreas.DockBottom) _
            Or ZENLELIX.ZenvoTia.DockAreas.Float) _
            Or ZENLELIX.ZenvoTia.DockAreas.Document), ZENLELIX.ZenvoTia.DockAreas)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "TreeViewForm"
        Me.ShowHint = ZENLELIX.ZenvoTia.DockState.Unknown
        Me.Text = "TreeViewForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mTree As BriviNor.Core.TreeViewExt
End Class
