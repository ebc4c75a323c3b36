<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGRSelectedList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents sdf As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lstEnts As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.sdf = New System.Windows.Forms.GroupBox()
        Me.lstEnts = New System.Windows.Forms.ListBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.sdf.SuspendLayout()
        Me.SuspendLayout()
        '
        'sdf
        '
        Me.sdf.Controls.Add(Me.lstEnts)
        Me.sdf.Controls.Add(Me.cmdCancel)
        Me.sdf.Location = New System.Drawing.Point(4, 4)
        Me.sdf.Name = "sdf"
        Me.sdf.Size = New System.Drawing.Size(168, 144)
        Me.sdf.TabIndex = 0
        Me.sdf.TabStop = False
        '
        'lstEnts
        '
        Me.lstEnts.Location = New System.Drawing.Point(10, 20)
        Me.lstEnts.Name = "lstEnts"
        Me.lstEnts.Size = New System.Drawing.Size(148, 77)
        Me.lstEnts.TabIndex = 7
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(48, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGRSelectedList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(178, 152)
        Me.Controls.Add(Me.sdf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGRSelectedList"
        Me.Text = " Selection List"
        Me.sdf.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
