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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.piMain = New System.Windows.Forms.PictureBox()
        Me.tsParams = New System.Windows.Forms.ToolStrip()
        CType(Me.piMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'piMain
        '
        Me.piMain.BackColor = System.Drawing.SystemColors.Window
        Me.piMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.piMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.piMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piMain.Location = New System.Drawing.Point(11, 36)
        Me.piMain.Name = "piMain"
        Me.piMain.Size = New System.Drawing.Size(778, 403)
        Me.piMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.piMain.TabIndex = 1
        Me.piMain.TabStop = False
        '
        'tsParams
        '
        Me.tsParams.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsParams.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsParams.Location = New System.Drawing.Point(11, 11)
        Me.tsParams.Margin = New System.Windows.Forms.Padding(5)
        Me.tsParams.Name = "tsParams"
        Me.tsParams.Size = New System.Drawing.Size(778, 25)
        Me.tsParams.TabIndex = 4
        Me.tsParams.Text = "Canvas 3D Toolstrip"
        '
        'ParametricDefinitionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.piMain)
        Me.Controls.Add(Me.tsParams)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ParametricDefinitionsForm"
        Me.Padding = New System.Windows.Forms.Padding(11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parametric Definitions"
        CType(Me.piMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents piMain As PictureBox
    Friend WithEvents tsParams As ToolStrip
End Class
