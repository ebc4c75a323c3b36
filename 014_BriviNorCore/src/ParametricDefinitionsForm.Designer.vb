<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametricDefinitionsForm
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        piMain = New PictureBox()
        tsParams = New ToolStrip()
        CType(piMain, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' piMain
        ' 
        piMain.BackColor = SystemColors.Window
        piMain.BackgroundImageLayout = ImageLayout.Zoom
        piMain.BorderStyle = BorderStyle.FixedSingle
        piMain.Dock = DockStyle.Fill
        piMain.Location = New Point(11, 36)
        piMain.Name = "piMain"
        piMain.Size = New Size(778, 403)
        piMain.SizeMode = PictureBoxSizeMode.Zoom
        piMain.TabIndex = 1
        piMain.TabStop = False
        ' 
        ' tsParams
        ' 
        tsParams.GripStyle = ToolStripGripStyle.Hidden
        tsParams.ImageScalingSize = New Size(20, 20)
        tsParams.Location = New Point(11, 11)
        tsParams.Margin = New Padding(5)
        tsParams.Name = "tsParams"
        tsParams.Size = New Size(778, 25)
        tsParams.TabIndex = 4
        tsParams.Text = "Canvas 3D Toolstrip"
        ' 
        ' ParametricDefinitionsForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(800, 450)
        Controls.Add(piMain)
        Controls.Add(tsParams)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        Name = "ParametricDefinitionsForm"
        Padding = New Padding(11)
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Parametric Definitions"
        CType(piMain, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents piMain As PictureBox
    Friend WithEvents tsParams As ToolStrip
End Class
