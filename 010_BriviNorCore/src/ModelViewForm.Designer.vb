Imports ZENLELIX.ZenvoTia

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelViewForm
    Inherits DockContent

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
    Friend WithEvents ctxMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents picMain2D As BriviNor.Core.Canvas2D
    Friend WithEvents picMain3D As BriviNor.Core.Canvas3D
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ctxMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.picMain2D = New BriviNor.Core.Canvas2D()
        Me.picMain3D = New BriviNor.Core.Canvas3D()
        CType(Me.picMain2D, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMain3D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'ctxMain
        '
        Me.ctxMain.Name = "ctxMain"
        Me.ctxMain.Size = New System.Drawing.Size(61, 4)
        '
        'picMain2D
        '
        Me.picMain2D.BackColor = System.Drawing.Color.White
        Me.picMain2D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMain2D.Location = New System.Drawing.Point(0, 0)
        Me.picMain2D.Name = "picMain2D"
        Me.picMain2D.Size = New System.Drawing.Size(685, 487)
        Me.picMain2D.TabIndex = 3
        Me.picMain2D.TabStop = false
        '
        'picMain3D
        '
        Me.picMain3D.BackColor = System.Drawing.Color.White
        Me.picMain3D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMain3D.Location = New System.Drawing.Point(0, 0)
        Me.picMain3D.Name = "picMain3D"
        Me.picMain3D.Size = New System.Drawing.Size(685, 487)
        Me.picMain3D.TabIndex = 4
        Me.picMain3D.TabStop = false
        '
        'ModelViewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 487)
        Me.Controls.Add(Me.picMain2D)
        Me.Controls.Add(Me.picMain3D)
        Me.DockAreas = CType((((((ZENLELIX.ZenvoTia.DockAreas.Float Or ZENLELIX.ZenvoTia.DockAreas.DockLeft)  _
            Or ZENLELIX.ZenvoTia.DockAreas.DockRight)  _
            Or ZENLELIX.ZenvoTia.DockAreas.DockTop)  _
            Or ZENLELIX.ZenvoTia.DockAreas.DockBottom)  _
            Or ZENLELIX.ZenvoTia.DockAreas.Document),ZENLELIX.ZenvoTia.DockAreas)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "ModelViewForm"
        Me.ShowHint = ZENLELIX.ZenvoTia.DockState.Unknown
        Me.ShowInTaskbar = false
        Me.Text = "ModelViewForm"
        Me.Controls.SetChildIndex(Me.picMain3D, 0)
        Me.Controls.SetChildIndex(Me.picMain2D, 0)
        CType(Me.picMain2D, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMain3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)

    End Sub
End Class
