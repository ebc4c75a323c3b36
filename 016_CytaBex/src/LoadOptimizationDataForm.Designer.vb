Namespace CytaBex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadOptimizationDataForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoadOptimizationDataForm))
        Me.ObjectiveFunctionTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LoadCaseComboBox = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LoadOptimizationDataNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LoadAssignmentsGridView = New System.Windows.Forms.DataGridView()
        Me.ConstraintsGridView = New System.Windows.Forms.DataGridView()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.AccelerationFactorTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ConvergenceToleranceTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MaximumIterationsTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.HideFixedButton = New System.Windows.Forms.Button()
        Me.DeleteConstraintRowButton = New System.Windows.Forms.Button()
        Me.LoadCaseTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ControlParamsGroupBox = New System.Windows.Forms.GroupBox()
        Me.LimitsUsedLabel = New System.Windows.Forms.Label()
        Me.CurrProbField = New System.Windows.Forms.Label()
        Me.CurrProbLabel = New System.Windows.Forms.Label()
        Me.BoundingGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ResourcesButton = New System.Windows.Forms.Button()
        Me.UnitsComboBox = New System.Windows.Forms.ComboBox()
        Me.CurrentUnitsLabel = New System.Windows.Forms.Label()
        Me.LoadAssignmentsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ConstraintsGroupBox = New System.Windows.Forms.GroupBox()
        CType(Me.LoadAssignmentsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConstraintsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlParamsGroupBox.SuspendLayout()
        Me.BoundingGroupBox1.SuspendLayout()
        Me.LoadAssignmentsGroupBox.SuspendLayout()
        Me.ConstraintsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ObjectiveFunctionTypeComboBox
        '
        Me.ObjectiveFunctionTypeComboBox.FormattingEnabled = True
        Me.ObjectiveFunctionTypeComboBox.Location = New System.Drawing.Point(669, 70)
        Me.ObjectiveFunctionTypeComboBox.Name = "ObjectiveFunctionTypeComboBox"
        Me.ObjectiveFunctionTypeComboBox.Size = New System.Drawing.Size(145, 21)
        Me.ObjectiveFunctionTypeComboBox.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(523, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Obj. Function Type"
        '
        'LoadCaseComboBox
        '
        Me.LoadCaseComboBox.FormattingEnabled = True
        Me.LoadCaseComboBox.Location = New System.Drawing.Point(128, 70)
        Me.LoadCaseComboBox.Name = "LoadCaseComboBox"
        Me.LoadCaseComboBox.Size = New System.Drawing.Size(141, 21)
        Me.LoadCaseComboBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Load Case"
        '
        'LoadOptimizationDataNameTextBox
        '
        Me.LoadOptimizationDataNameTextBox.Location = New System.Drawing.Point(128, 20)
        Me.LoadOptimizationDataNameTextBox.Name = "LoadOptimizationDataNameTextBox"
        Me.LoadOptimizationDataNameTextBox.Size = New System.Drawing.Size(141, 20)
        Me.LoadOptimizationDataNameTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Name"
        '
        'LoadAssignmentsGridView
        '
        Me.LoadAssignmentsGridView.AllowUserToAddRows = False
        Me.LoadAssignmentsGridView.AllowUserToDeleteRows = False
        Me.LoadAssignmentsGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LoadAssignmentsGridView.Location = New System.Drawing.Point(10, 37)
        Me.LoadAssignmentsGridView.Name = "LoadAssignmentsGridView"
        Me.LoadAssignmentsGridView.Size = New System.Drawing.Size(887, 204)
        Me.LoadAssignmentsGridView.TabIndex = 8
        '
        'ConstraintsGridView
        '
        Me.ConstraintsGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ConstraintsGridView.Location = New System.Drawing.Point(10, 37)
        Me.ConstraintsGridView.Name = "ConstraintsGridView"
        Me.ConstraintsGridView.Size = New System.Drawing.Size(887, 204)
        Me.ConstraintsGridView.TabIndex = 10
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(326, 642)
        Me.RunButton.Name = "RunButton"
        Me.RunButton.Size = New System.Drawing.Size(90, 22)
        Me.RunButton.TabIndex = 12
        Me.RunButton.Text = "Save and Run"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(422, 642)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(90, 22)
        Me.SaveButton.TabIndex = 13
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'AccelerationFactorTextBox
        '
        Me.AccelerationFactorTextBox.Location = New System.Drawing.Point(400, 45)
        Me.AccelerationFactorTextBox.Name = "AccelerationFactorTextBox"
        Me.AccelerationFactorTextBox.Size = New System.Drawing.Size(94, 20)
        Me.AccelerationFactorTextBox.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(293, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Accel. Factor"
        '
        'ConvergenceToleranceTextBox
        '
        Me.ConvergenceToleranceTextBox.Location = New System.Drawing.Point(400, 70)
        Me.ConvergenceToleranceTextBox.Name = "ConvergenceToleranceTextBox"
        Me.ConvergenceToleranceTextBox.Size = New System.Drawing.Size(94, 20)
        Me.ConvergenceToleranceTextBox.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(293, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Rel. Conv. Tol."
        '
        'MaximumIterationsTextBox
        '
        Me.MaximumIterationsTextBox.Location = New System.Drawing.Point(400, 20)
        Me.MaximumIterationsTextBox.Name = "MaximumIterationsTextBox"
        Me.MaximumIterationsTextBox.Size = New System.Drawing.Size(94, 20)
        Me.MaximumIterationsTextBox.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(293, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Max. Iterations"
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(518, 642)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(90, 22)
        Me.OpenButton.TabIndex = 14
        Me.OpenButton.Text = "Open"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'HideFixedButton
        '
        Me.HideFixedButton.Location = New System.Drawing.Point(787, 12)
        Me.HideFixedButton.Name = "HideFixedButton"
        Me.HideFixedButton.Size = New System.Drawing.Size(110, 22)
        Me.HideFixedButton.TabIndex = 9
        Me.HideFixedButton.Text = "Hide Fixed"
        Me.HideFixedButton.UseVisualStyleBackColor = True
        '
        'DeleteConstraintRowButton
        '
        Me.DeleteConstraintRowButton.Location = New System.Drawing.Point(787, 12)
        Me.DeleteConstraintRowButton.Name = "DeleteConstraintRowButton"
        Me.DeleteConstraintRowButton.Size = New System.Drawing.Size(110, 22)
        Me.DeleteConstraintRowButton.TabIndex = 11
        Me.DeleteConstraintRowButton.Text = "Delete Goal"
        Me.DeleteConstraintRowButton.UseVisualStyleBackColor = True
        '
        'LoadCaseTypeComboBox
        '
        Me.LoadCaseTypeComboBox.FormattingEnabled = True
        Me.LoadCaseTypeComboBox.Location = New System.Drawing.Point(128, 45)
        Me.LoadCaseTypeComboBox.Name = "LoadCaseTypeComboBox"
        Me.LoadCaseTypeComboBox.Size = New System.Drawing.Size(141, 21)
        Me.LoadCaseTypeComboBox.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Load Case Type"
        '
        'ControlParamsGroupBox
        '
        Me.ControlParamsGroupBox.Controls.Add(Me.LimitsUsedLabel)
        Me.ControlParamsGroupBox.Controls.Add(Me.CurrProbField)
        Me.ControlParamsGroupBox.Controls.Add(Me.CurrProbLabel)
        Me.ControlParamsGroupBox.Controls.Add(Me.LoadCaseTypeComboBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label1)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label6)
        Me.ControlParamsGroupBox.Controls.Add(Me.LoadOptimizationDataNameTextBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label2)
        Me.ControlParamsGroupBox.Controls.Add(Me.LoadCaseComboBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label3)
        Me.ControlParamsGroupBox.Controls.Add(Me.MaximumIterationsTextBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.ObjectiveFunctionTypeComboBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label9)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label7)
        Me.ControlParamsGroupBox.Controls.Add(Me.ConvergenceToleranceTextBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.AccelerationFactorTextBox)
        Me.ControlParamsGroupBox.Controls.Add(Me.Label8)
        Me.ControlParamsGroupBox.Location = New System.Drawing.Point(14, 14)
        Me.ControlParamsGroupBox.Name = "ControlParamsGroupBox"
        Me.ControlParamsGroupBox.Size = New System.Drawing.Size(907, 103)
        Me.ControlParamsGroupBox.TabIndex = 44
        Me.ControlParamsGroupBox.TabStop = False
        '
        'LimitsUsedLabel
        '
        Me.LimitsUsedLabel.AutoSize = True
        Me.LimitsUsedLabel.Location = New System.Drawing.Point(666, 48)
        Me.LimitsUsedLabel.Name = "LimitsUsedLabel"
        Me.LimitsUsedLabel.Size = New System.Drawing.Size(52, 13)
        Me.LimitsUsedLabel.TabIndex = 50
        Me.LimitsUsedLabel.Text = "NullValue"
        '
        'CurrProbField
        '
        Me.CurrProbField.AutoSize = True
        Me.CurrProbField.Location = New System.Drawing.Point(666, 23)
        Me.CurrProbField.Name = "CurrProbField"
        Me.CurrProbField.Size = New System.Drawing.Size(52, 13)
        Me.CurrProbField.TabIndex = 49
        Me.CurrProbField.Text = "NullValue"
        '
        'CurrProbLabel
        '
        Me.CurrProbLabel.AutoSize = True
        Me.CurrProbLabel.Location = New System.Drawing.Point(523, 23)
        Me.CurrProbLabel.Name = "CurrProbLabel"
        Me.CurrProbLabel.Size = New System.Drawing.Size(102, 13)
        Me.CurrProbLabel.TabIndex = 48
        Me.CurrProbLabel.Text = "Current Prob. Type: "
        '
        'BoundingGroupBox1
        '
        Me.BoundingGroupBox1.Controls.Add(Me.ResourcesButton)
        Me.BoundingGroupBox1.Controls.Add(Me.UnitsComboBox)
        Me.BoundingGroupBox1.Controls.Add(Me.CurrentUnitsLabel)
        Me.BoundingGroupBox1.Controls.Add(Me.LoadAssignmentsGroupBox)
        Me.BoundingGroupBox1.Controls.Add(Me.SaveButton)
        Me.BoundingGroupBox1.Controls.Add(Me.ConstraintsGroupBox)
        Me.BoundingGroupBox1.Controls.Add(Me.RunButton)
        Me.BoundingGroupBox1.Controls.Add(Me.ControlParamsGroupBox)
        Me.BoundingGroupBox1.Controls.Add(Me.OpenButton)
        Me.BoundingGroupBox1.Location = New System.Drawing.Point(10, 6)
        Me.BoundingGroupBox1.Name = "BoundingGroupBox1"
        Me.BoundingGroupBox1.Size = New System.Drawing.Size(935, 677)
        Me.BoundingGroupBox1.TabIndex = 45
        Me.BoundingGroupBox1.TabStop = False
        '
        'ResourcesButton
        '
        Me.ResourcesButton.Location = New System.Drawing.Point(14, 642)
        Me.ResourcesButton.Name = "ResourcesButton"
        Me.ResourcesButton.Size = New System.Drawing.Size(90, 22)
        Me.ResourcesButton.TabIndex = 49
        Me.ResourcesButton.Text = "Resources"
        Me.ResourcesButton.UseVisualStyleBackColor = True
        '
        'UnitsComboBox
        '
        Me.UnitsComboBox.FormattingEnabled = True
        Me.UnitsComboBox.Location = New System.Drawing.Point(803, 644)
        Me.UnitsComboBox.Name = "UnitsComboBox"
        Me.UnitsComboBox.Size = New System.Drawing.Size(108, 21)
        Me.UnitsComboBox.TabIndex = 15
        Me.UnitsComboBox.TabStop = False
        '
        'CurrentUnitsLabel
        '
        Me.CurrentUnitsLabel.AutoSize = True
        Me.CurrentUnitsLabel.Location = New System.Drawing.Point(706, 647)
        Me.CurrentUnitsLabel.Name = "CurrentUnitsLabel"
        Me.CurrentUnitsLabel.Size = New System.Drawing.Size(68, 13)
        Me.CurrentUnitsLabel.TabIndex = 48
        Me.CurrentUnitsLabel.Text = "Current Units"
        '
        'LoadAssignmentsGroupBox
        '
        Me.LoadAssignmentsGroupBox.Controls.Add(Me.LoadAssignmentsGridView)
        Me.LoadAssignmentsGroupBox.Controls.Add(Me.HideFixedButton)
        Me.LoadAssignmentsGroupBox.Location = New System.Drawing.Point(14, 123)
        Me.LoadAssignmentsGroupBox.Name = "LoadAssignmentsGroupBox"
        Me.LoadAssignmentsGroupBox.Size = New System.Drawing.Size(907, 250)
        Me.LoadAssignmentsGroupBox.TabIndex = 47
        Me.LoadAssignmentsGroupBox.TabStop = False
        Me.LoadAssignmentsGroupBox.Text = "Load Assignments"
        '
        'ConstraintsGroupBox
        '
        Me.ConstraintsGroupBox.Controls.Add(Me.ConstraintsGridView)
        Me.ConstraintsGroupBox.Controls.Add(Me.DeleteConstraintRowButton)
        Me.ConstraintsGroupBox.Location = New System.Drawing.Point(14, 379)
        Me.ConstraintsGroupBox.Name = "ConstraintsGroupBox"
        Me.ConstraintsGroupBox.Size = New System.Drawing.Size(907, 250)
        Me.ConstraintsGroupBox.TabIndex = 46
        Me.ConstraintsGroupBox.TabStop = False
        Me.ConstraintsGroupBox.Text = "Goals and Limits"
        '
        'LoadOptimizationDataForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(954, 692)
        Me.Controls.Add(Me.BoundingGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadOptimizationDataForm"
        Me.Text = "CytaBex"
        CType(Me.LoadAssignmentsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConstraintsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlParamsGroupBox.ResumeLayout(False)
        Me.ControlParamsGroupBox.PerformLayout()
        Me.BoundingGroupBox1.ResumeLayout(False)
        Me.BoundingGroupBox1.PerformLayout()
        Me.LoadAssignmentsGroupBox.ResumeLayout(False)
        Me.ConstraintsGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ObjectiveFunctionTypeComboBox As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents LoadCaseComboBox As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents LoadOptimizationDataNameTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LoadAssignmentsGridView As DataGridView
    Friend WithEvents ConstraintsGridView As DataGridView
    Friend WithEvents RunButton As Button
    Friend WithEvents SaveButton As Button
    Friend WithEvents AccelerationFactorTextBox As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents ConvergenceToleranceTextBox As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents MaximumIterationsTextBox As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents OpenButton As Button
    Friend WithEvents HideFixedButton As Button
    Friend WithEvents DeleteConstraintRowButton As Button
    Friend WithEvents LoadCaseTypeComboBox As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents ControlParamsGroupBox As GroupBox
    Friend WithEvents BoundingGroupBox1 As GroupBox
    Friend WithEvents LoadAssignmentsGroupBox As GroupBox
    Friend WithEvents ConstraintsGroupBox As GroupBox
    Friend WithEvents CurrProbLabel As Label
    Friend WithEvents CurrProbField As Label
    Friend WithEvents CurrentUnitsLabel As Label
    Friend WithEvents UnitsComboBox As ComboBox
    Friend WithEvents ResourcesButton As Button
    Friend WithEvents LimitsUsedLabel As Label
End Class
End Namespace
