Imports ZENLELIX.ZenvoTia

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersForm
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
        Me.components = New System.ComponentModel.Container
        Me.pgMain = New System.Windows.Forms.PropertyGrid
        Me.SuspendLayout()
        '
        'pgMain
        '
        Me.pgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgMain.LineColor = System.Drawing.SystemColors.ControlDark
        Me.pgMain.Location = New System.Drawing.Point(4, 0)
        Me.pgMain.Name = "pgMain"
        Me.pgMain.Size = New System.Drawing.Size(144, 42)
        Me.pgMain.TabIndex = 0
        Me.pgMain.ToolbarVisible = False
        '
        'ParamtersForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 606)
        Me.Controls.Add(Me.pgMain)
        Me.DockAreas = CType((((((ZENLELIX.ZenvoTia.DockAreas.Float Or ZENLELIX.ZenvoTia.DockAreas.DockLeft) _
                    Or ZENLELIX.ZenvoTia.DockAreas.DockRight) _
                    Or ZENLELIX.ZenvoTia.DockAreas.DockTop) _
                    Or ZENLELIX.ZenvoTia.DockAreas.DockBottom) _
                    Or ZENLELIX.ZenvoTia.DockAreas.Document), ZENLELIX.ZenvoTia.DockAreas)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "ParamtersForm"
        Me.ShowHint = ZENLELIX.ZenvoTia.DockState.Unknown
        Me.Text = "ParametersForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pgMain As System.Windows.Forms.PropertyGrid
End Class
