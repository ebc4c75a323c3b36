<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fTableRowDetails
    Inherits ZenvoTia.fFormBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fTableRowDetails))
        Me.gbMainContainer = New System.Windows.Forms.GroupBox()
        Me.gbTableRowDetails = New System.Windows.Forms.GroupBox()
        Me.dgvTableRowDetails = New System.Windows.Forms.DataGridView()
        Me.btnExportToExcel = New System.Windows.Forms.Button()
        Me.gbTableRowSelector = New System.Windows.Forms.GroupBox()
        Me.lbRow = New System.Windows.Forms.Label()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.lblNumRows = New System.Windows.Forms.Label()
        Me.cbTableRowSelector = New System.Windows.Forms.ComboBox()
        Me.lblOf = New System.Windows.Forms.Label()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.gbTableSelector = New System.Windows.Forms.GroupBox()
        Me.cbTableSelector = New System.Windows.Forms.ComboBox()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.Parameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbMainContainer.SuspendLayout()
        Me.gbTableRowDetails.SuspendLayout()
        CType(Me.dgvTableRowDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTableRowSelector.SuspendLayout()
        Me.gbTableSelector.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMainContainer
        '
        Me.gbMainContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMainContainer.Controls.Add(Me.gbTableRowDetails)
        Me.gbMainContainer.Controls.Add(Me.gbTableRowSelector)
        Me.gbMainContainer.Controls.Add(Me.gbTableSelector)
        Me.gbMainContainer.Controls.Add(Me.btnDone)
        Me.gbMainContainer.Location = New System.Drawing.Point(13, 13)
        Me.gbMainContainer.Name = "gbMainContainer"
        Me.gbMainContainer.Size = New System.Drawing.Size(859, 536)
        Me.gbMainContainer.TabIndex = 0
        Me.gbMainContainer.TabStop = False
        '
        'gbTableRowDetails
        '
        Me.gbTableRowDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTableRowDetails.Controls.Add(Me.dgvTableRowDetails)
        Me.gbTableRowDetails.Controls.Add(Me.btnExportToExcel)
        Me.gbTableRowDetails.Location = New System.Drawing.Point(7, 137)
        Me.gbTableRowDetails.Name = "gbTableRowDetails"
        Me.gbTableRowDetails.Size = New System.Drawing.Size(846, 364)
        Me.gbTableRowDetails.TabIndex = 13
        Me.gbTableRowDetails.TabStop = False
        Me.gbTableRowDetails.Text = "Table Row Details"
        '
        'dgvTableRowDetails
        '
        Me.dgvTableRowDetails.AllowUserToAddRows = False
        Me.dgvTableRowDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTableRowDetails.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvTableRowDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTableRowDetails.Location = New System.Drawing.Point(10, 19)
        Me.dgvTableRowDetails.Name = "dgvTableRowDetails"
        Me.dgvTableRowDetails.Size = New System.Drawing.Size(830, 302)
        Me.dgvTableRowDetails.TabIndex = 0
        '
        'btnExportToExcel
        '
        Me.btnExportToExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportToExcel.Location = New System.Drawing.Point(722, 330)
        Me.btnExportToExcel.Name = "btnExportToExcel"
        Me.btnExportToExcel.Size = New System.Drawing.Size(117, 23)
        Me.btnExportToExcel.TabIndex = 2
        Me.btnExportToExcel.Text = "Export To Excel"
        Me.btnExportToExcel.UseVisualStyleBackColor = True
        '
        'gbTableRowSelector
        '
        Me.gbTableRowSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTableRowSelector.Controls.Add(Me.lbRow)
        Me.gbTableRowSelector.Controls.Add(Me.btnFirst)
        Me.gbTableRowSelector.Controls.Add(Me.lblNumRows)
        Me.gbTableRowSelector.Controls.Add(Me.cbTableRowSelector)
        Me.gbTableRowSelector.Controls.Add(Me.lblOf)
        Me.gbTableRowSelector.Controls.Add(Me.btnPrevious)
        Me.gbTableRowSelector.Controls.Add(Me.btnLast)
        Me.gbTableRowSelector.Controls.Add(Me.btnNext)
        Me.gbTableRowSelector.Location = New System.Drawing.Point(10, 69)
        Me.gbTableRowSelector.Name = "gbTableRowSelector"
        Me.gbTableRowSelector.Size = New System.Drawing.Size(843, 55)
        Me.gbTableRowSelector.TabIndex = 12
        Me.gbTableRowSelector.TabStop = False
        Me.gbTableRowSelector.Text = "Table Row Selector"
        '
        'lbRow
        '
        Me.lbRow.AutoSize = True
        Me.lbRow.Location = New System.Drawing.Point(13, 24)
        Me.lbRow.Name = "lbRow"
        Me.lbRow.Size = New System.Drawing.Size(32, 13)
        Me.lbRow.TabIndex = 7
        Me.lbRow.Text = "Row:"
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(57, 19)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(50, 23)
        Me.btnFirst.TabIndex = 3
        Me.btnFirst.Text = "<<"
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'lblNumRows
        '
        Me.lblNumRows.AutoSize = True
        Me.lblNumRows.Location = New System.Drawing.Point(407, 24)
        Me.lblNumRows.Name = "lblNumRows"
        Me.lblNumRows.Size = New System.Drawing.Size(56, 13)
        Me.lblNumRows.TabIndex = 9
        Me.lblNumRows.Text = "NumRows"
        '
        'cbTableRowSelector
        '
        Me.cbTableRowSelector.FormattingEnabled = True
        Me.cbTableRowSelector.Location = New System.Drawing.Point(169, 20)
        Me.cbTableRowSelector.Name = "cbTableRowSelector"
        Me.cbTableRowSelector.Size = New System.Drawing.Size(104, 21)
        Me.cbTableRowSelector.TabIndex = 10
        '
        'lblOf
        '
        Me.lblOf.AutoSize = True
        Me.lblOf.Location = New System.Drawing.Point(391, 24)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(16, 13)
        Me.lblOf.TabIndex = 8
        Me.lblOf.Text = "of"
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(113, 19)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(50, 23)
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "<"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(335, 19)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(50, 23)
        Me.btnLast.TabIndex = 6
        Me.btnLast.Text = ">>"
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(279, 19)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(50, 23)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = ">"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'gbTableSelector
        '
        Me.gbTableSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTableSelector.Controls.Add(Me.cbTableSelector)
        Me.gbTableSelector.Location = New System.Drawing.Point(10, 11)
        Me.gbTableSelector.Name = "gbTableSelector"
        Me.gbTableSelector.Size = New System.Drawing.Size(843, 48)
        Me.gbTableSelector.TabIndex = 11
        Me.gbTableSelector.TabStop = False
        Me.gbTableSelector.Text = "Table Selector"
        '
        'cbTableSelector
        '
        Me.cbTableSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTableSelector.FormattingEnabled = True
        Me.cbTableSelector.Location = New System.Drawing.Point(7, 18)
        Me.cbTableSelector.Name = "cbTableSelector"
        Me.cbTableSelector.Size = New System.Drawing.Size(813, 21)
        Me.cbTableSelector.TabIndex = 0
        '
        'btnDone
        '
        Me.btnDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDone.Location = New System.Drawing.Point(772, 507)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 23)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'Parameter
        '
        Me.Parameter.HeaderText = "Parameter"
        Me.Parameter.Name = "Parameter"
        Me.Parameter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Value
        '
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        Me.Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Description
        '
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column1
        '
        Me.Column1.HeaderText = "Parameter"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column2
        '
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column3
        '
        Me.Column3.HeaderText = "Description"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'fTableRowDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.gbMainContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "fTableRowDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Table Row Details"
        Me.gbMainContainer.ResumeLayout(False)
        Me.gbTableRowDetails.ResumeLayout(False)
        CType(Me.dgvTableRowDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTableRowSelector.ResumeLayout(False)
        Me.gbTableRowSelector.PerformLayout()
        Me.gbTableSelector.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMainContainer As System.Windows.Forms.GroupBox
    Friend WithEvents Parameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvTableRowDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnExportToExcel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents gbTableSelector As System.Windows.Forms.GroupBox
    Friend WithEvents cbTableSelector As System.Windows.Forms.ComboBox
    Friend WithEvents cbTableRowSelector As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumRows As System.Windows.Forms.Label
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents lbRow As System.Windows.Forms.Label
    Friend WithEvents gbTableRowSelector As System.Windows.Forms.GroupBox
    Friend WithEvents gbTableRowDetails As System.Windows.Forms.GroupBox
End Class
