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
        components = New System.ComponentModel.Container()
        pgMain = New PropertyGrid()
        SuspendLayout()
        ' 
        ' pgMain
        ' 
        pgMain.Dock = DockStyle.Fill
        pgMain.LineColor = SystemColors.ControlDark
        pgMain.Location = New Point(4, 0)
        pgMain.Name = "pgMain"
        pgMain.Size = New Size(144, 42)
        pgMain.TabIndex = 0
        pgMain.ToolbarVisible = False
        ' 
        ' ParamtersForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(341, 606)
        Controls.Add(pgMain)
        DockAreas = ZENLELIX.ZenvoTia.DockAreas.Float Or ZENLELIX.ZenvoTia.DockAreas.DockLeft Or ZENLELIX.ZenvoTia.DockAreas.DockRight Or ZENLELIX.ZenvoTia.DockAreas.DockTop Or ZENLELIX.ZenvoTia.DockAreas.DockBottom Or ZENLELIX.ZenvoTia.DockAreas.Document
        Margin = New Padding(1)
        Name = "ParamtersForm"
        ShowHint = ZENLELIX.ZenvoTia.DockState.Unknown
        Text = "ParametersForm"
        ResumeLayout(False)

    End Sub

    Friend WithEvents pgMain As PropertyGrid
End Class
