<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fArrayEditor1D
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        HelpProvider1 = New HelpProvider()
        grpMain = New GroupBox()
        GroupBox3 = New GroupBox()
        bQuickStart = New Button()
        btnApply = New Button()
        btnDelete = New Button()
        btnAdd = New Button()
        dgvMain = New DataGridView()
        lblDefault = New Label()
        txtDefault = New TextBox()
        btnCancel = New Button()
        btnOK = New Button()
        grpMain.SuspendLayout()
        GroupBox3.SuspendLayout()
        CType(dgvMain, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' grpMain
        ' 
        grpMain.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grpMain.Controls.Add(GroupBox3)
        grpMain.Controls.Add(btnCancel)
        grpMain.Controls.Add(btnOK)
        grpMain.Location = New Point(18, 6)
        grpMain.Margin = New Padding(6)
        grpMain.Name = "grpMain"
        grpMain.Padding = New Padding(6)
        grpMain.Size = New Size(790, 863)
        grpMain.TabIndex = 0
        grpMain.TabStop = False
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox3.Controls.Add(bQuickStart)
        GroupBox3.Controls.Add(btnApply)
        GroupBox3.Controls.Add(btnDelete)
        GroupBox3.Controls.Add(btnAdd)
        GroupBox3.Controls.Add(dgvMain)
        GroupBox3.Controls.Add(lblDefault)
        GroupBox3.Controls.Add(txtDefault)
        GroupBox3.Location = New Point(22, 27)
        GroupBox3.Margin = New Padding(4)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Padding = New Padding(4)
        GroupBox3.Size = New Size(746, 751)
        GroupBox3.TabIndex = 6
        GroupBox3.TabStop = False
        ' 
        ' bQuickStart
        ' 
        bQuickStart.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        bQuickStart.Location = New Point(214, 701)
        bQuickStart.Margin = New Padding(4)
        bQuickStart.Name = "bQuickStart"
        bQuickStart.Size = New Size(326, 42)
        bQuickStart.TabIndex = 9
        bQuickStart.Text = "&Quick Start..."
        bQuickStart.UseVisualStyleBackColor = True
        ' 
        ' btnApply
        ' 
        btnApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnApply.Location = New Point(346, 36)
        btnApply.Margin = New Padding(4)
        btnApply.Name = "btnApply"
        btnApply.Size = New Size(136, 42)
        btnApply.TabIndex = 8
        btnApply.Text = "Apply to All"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' btnDelete
        ' 
        btnDelete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnDelete.Location = New Point(390, 638)
        btnDelete.Margin = New Padding(4)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(150, 42)
        btnDelete.TabIndex = 7
        btnDelete.Text = "&Delete Row"
        btnDelete.UseVisualStyleBackColor = True
        ' 
        ' btnAdd
        ' 
        btnAdd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAdd.Location = New Point(214, 638)
        btnAdd.Margin = New Padding(4)
        btnAdd.Name = "btnAdd"
        btnAdd.Size = New Size(150, 42)
        btnAdd.TabIndex = 6
        btnAdd.Text = "&Add Row"
        btnAdd.UseVisualStyleBackColor = True
        ' 
        ' dgvMain
        ' 
        dgvMain.AllowUserToAddRows = False
        dgvMain.AllowUserToResizeRows = False
        dgvMain.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvMain.Location = New Point(30, 96)
        dgvMain.Margin = New Padding(6)
        dgvMain.Name = "dgvMain"
        dgvMain.RowHeadersVisible = False
        dgvMain.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgvMain.Size = New Size(688, 492)
        dgvMain.TabIndex = 3
        ' 
        ' lblDefault
        ' 
        lblDefault.AutoSize = True
        lblDefault.Location = New Point(24, 48)
        lblDefault.Margin = New Padding(6, 0, 6, 0)
        lblDefault.Name = "lblDefault"
        lblDefault.Size = New Size(80, 25)
        lblDefault.TabIndex = 2
        lblDefault.Text = "Default"
        ' 
        ' txtDefault
        ' 
        txtDefault.Location = New Point(146, 42)
        txtDefault.Margin = New Padding(6)
        txtDefault.Name = "txtDefault"
        txtDefault.Size = New Size(186, 31)
        txtDefault.TabIndex = 1
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnCancel.Location = New Point(412, 797)
        btnCancel.Margin = New Padding(4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(150, 42)
        btnCancel.TabIndex = 5
        btnCancel.Text = "&Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnOK.Location = New Point(236, 797)
        btnOK.Margin = New Padding(4)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(150, 42)
        btnOK.TabIndex = 4
        btnOK.Text = "&OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' fArrayEditor1D
        ' 
        AutoScaleDimensions = New SizeF(12F, 25F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(826, 884)
        Controls.Add(grpMain)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Margin = New Padding(6)
        MaximizeBox = False
        MinimizeBox = False
        Name = "fArrayEditor1D"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "fArrayEditor1D"
        grpMain.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        CType(dgvMain, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents grpMain As GroupBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents dgvMain As DataGridView
    Friend WithEvents lblDefault As Label
    Friend WithEvents txtDefault As TextBox
    Friend WithEvents btnApply As Button
    Friend WithEvents bQuickStart As Button
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
