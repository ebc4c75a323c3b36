' A Windows Forms dialog that edits one load-optimization data object (_currentLOD) against the
' model open in _Plugin.sapModel, saves it to and reads it from binary .LoadOptData files, and
' starts the analysis through SapProcesses. On load the form switches the model to its database
' units and builds both grids. Selecting the default load case type then creates _currentLOD,
' which FillFormWithData copies into the controls; closing the form restores the earlier units.
' Edits reach the object only when StripFromFormAndFillCurrentLOD rebuilds it from the grids, just
' before a save, and a run only starts after a successful save. UpdateProblemType recounts
' variables, goals and limits after nearly every change and is the only code that enables the Run
' button, while the _loadingDataFile and _updatingConstraintsRow flags keep control events from
' rebuilding data while the form fills its own controls.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Imports ZENLELIX.Serializer
Imports ZENLELIX.Serializer.Serializers.Binary

Namespace CytaBex
<ComVisible(False)>
Friend Class LoadOptimizationDataForm
    ''' <summary>
    ''' Column positions in ConstraintsGridView, used as cell indexes throughout. They hold only
    ''' while InitializeConstraintsDataGridView adds the columns in this same order (Type, Name,
    ''' Location, Component, Sense, TargetValue, Stage, RelativeBenefit, AbsoluteTolerance), so a
    ''' reordered or inserted column must be matched here.
    ''' </summary>
    Private Enum eConstraintsGridViewColumns
        TYPE = 0
        NAME = 1
        LOCATION = 2
        COMPONENT = 3
        SENSE = 4
        TARGET_VALUE = 5
        STAGE = 6
        BENEFIT = 7
        ABSOLUTE_TOLERANCE = 8
    End Enum

    ''' <summary>
    ''' Column positions in LoadAssignmentsGridView; they must follow the order in which
    ''' InitializeLoadAssignmentDataGridView adds its eleven columns, including the two combo
    ''' columns Variable (7) and Sign (8) added between the text columns.
    ''' </summary>
    Private Enum eLoadAssignmentsGridViewColumns
        STAGE = 0
        OPERATION_TYPE = 1
        OBJECT_TYPE = 2
        OBJECT_NAME = 3
        LOAD_TYPE = 4
        LOAD_NAME = 5
        SCALE_FACTOR = 6
        VARIABLE = 7
        SIGN = 8
        COST = 9
        PERTURBATION_FACTOR = 10
    End Enum

    ''' <summary>
    ''' Problem classes chosen by UpdateProblemType from the counts of variables and goals; the
    ''' Description texts are the same strings that method writes into CurrProbField directly.
    ''' </summary>
    Private Enum eProblemTypes
        <ComponentModel.Description("Optimization (Minimum Cost)")> OPTIMIZATION
        <ComponentModel.Description("Determinate")> DETERMINATE
        <ComponentModel.Description("Best Fit (Maximum Benefit)")> BEST_FIT
    End Enum

    Private _Plugin As cPlugin
    ''' <summary>
    ''' The data object being edited. It is replaced whenever the load case type changes outside
    ''' file loading and when a valid file is opened; everything saved or run is taken from it after
    ''' StripFromFormAndFillCurrentLOD.
    ''' </summary>
    Private _currentLOD As LoadOptimizationDataBase
    Private _sapProcesses As SapProcesses

    ''' <summary>
    ''' Units found in the model when the form loaded (present) and the model's database units,
    ''' which the form switches to while it is open.
    ''' </summary>
    Private _unitsPresent As SAP2000v20.eUnits
    Private _unitsDatabase As SAP2000v20.eUnits
    ''' <summary>
    ''' True only after the model's present units were switched, so FormClosing restores them only
    ''' when there is something to restore.
    ''' </summary>
    Private _unitsSet As Boolean = False

    ''' <summary>
    ''' Counts refreshed by UpdateProblemType on each call; they start from zero there, so they
    ''' never carry over between checks.
    ''' </summary>
    Private _numVariables As Integer = 0
    Private _numGoals As Integer = 0
    Private _numLimits As Integer = 0
    Private _problemType As eProblemTypes

    ''' <summary>
    ''' Tracks the Hide/Show Fixed toggle; the button text and this flag are always switched
    ''' together.
    ''' </summary>
    Private _fixedLoadAssignsHidden As Boolean = False
    ''' <summary>
    ''' Set only while LoadOutputFile fills the form from a file, so the combo-box handlers reuse
    ''' the loaded _currentLOD instead of replacing it or refetching its load assignments from the
    ''' model.
    ''' </summary>
    Private _loadingDataFile As Boolean = False
    ''' <summary>
    ''' Guards ConstraintsGridView_CellValueChanged against re-entry while a row update writes to
    ''' other cells of the same row.
    ''' </summary>
    Private _updatingConstraintsRow As Boolean = False

    ''' <summary>
    ''' Written, padded to 18 characters, as the first header field of every saved file;
    ''' ReadNewVersion rejects a file whose first field does not match it.
    ''' </summary>
    Private _ProgramName As String = "CytaBex"
    ''' <summary>
    ''' The executing assembly's version text, written as the second header field and passed to
    ''' SapProcesses.
    ''' </summary>
    Private _ProgramVersion As String = Assembly.GetExecutingAssembly.GetName.Version.ToString()
    ''' <summary>
    ''' Taken from _currentLOD.VersionID during each save and written as the third header field;
    ''' RunSapProcesses passes it on, so it holds a value only once a save has run.
    ''' </summary>
    Private _ProgramFileVersion As String

    ''' <summary>
    ''' True once the data has a file name to save to without a dialog. Changing the name text box
    ''' clears it, so the next Run or Save asks for a file again.
    ''' </summary>
    Private _isFileNamed As Boolean = False
    ''' <summary>
    ''' Base unit set (m, kN, C) handed to the serializer as both unit-set arguments when a file is
    ''' written.
    ''' </summary>
    Private UnitsController As ZENLELIX.Units.cUnitsController = New ZENLELIX.Units.cUnitsController(ZENLELIX.Units.eLength.m, ZENLELIX.Units.eForce.kN, ZENLELIX.Units.eTemperature.C)

    '==========================================================================
    '--------------------------------------------------------------------------
    '   Public Events
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Public Events"

    ''' <summary>
    ''' Keeps the plugin reference; all model access in the form goes through _Plugin.sapModel.
    ''' </summary>
    Public Sub New(ByVal plugIn As cPlugin)
        InitializeComponent()
        _Plugin = plugIn
    End Sub

    ''' <summary>
    ''' Sets up the form against the current model. Any failure is reported in a message box and the
    ''' form stays open with whatever part of the set-up had finished.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.ZenleLixBridge
        Try
            ' The model's present units are recorded and then replaced with its database units, so
            ' values read from and written to the model while the form is open are in database
            ' units.
            _unitsDatabase = _Plugin.sapModel.GetDatabaseUnits()
            _unitsPresent = _Plugin.sapModel.GetPresentUnits()
            _Plugin.sapModel.SetPresentUnits(_unitsDatabase)
            _unitsSet = True

            InitializeUnitsComboBox()               ' Sets the initial units displayed
            InitializeLoadAssignmentDataGridView()  ' Set up the load assignment data grid view
            InitializeConstraintsDataGridView()     ' Set up the constraints data grid view
            ' Setting the initial selection here raises LoadCaseTypeComboBox_SelectedIndexChanged,
            ' which creates _currentLOD; this must run before FillFormWithData, which reads that
            ' object.
            InitializeLoadCaseTypeComboBox()
            FillFormWithData()                      ' This will place default or current data into the form
            ' Runs after FillFormWithData, so these fixed defaults replace the name and solver
            ' values just copied from the new data object.
            InitializeTextBoxes()
            InitializeObjectiveFunctionTypeComboBox()

            ' The Run button stays off until UpdateProblemType finds at least one variable and at
            ' least one goal or limit.
            RunButton.Enabled = False
            Refresh()
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while displaying the form.{0}", Environment.NewLine) & _
                   "Error Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the model's units back when they were switched on load, then calls Finish(0) on the
    ''' plugin's host reference on every close.
    ''' </summary>
    Private Sub LoadOptimizationDataForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _unitsSet Then
            _Plugin.sapModel.SetPresentUnits(_unitsPresent)
        End If
        _Plugin.saplugIn.Finish(0)
    End Sub

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Other Initializations
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Initialization Procedures"

    ''' <summary>
    ''' Lists every unit enum name with underscores shown as ", ", so a name such as A_B_C appears
    ''' as "A, B, C".
    ''' </summary>
    Private Sub InitializeUnitsComboBox()
        Dim unitsList As String() = [Enum].GetNames(GetType(SAP2000v20.eUnits))
        For i As Integer = 0 To unitsList.Length - 1
            unitsList(i) = unitsList(i).Replace("_", ", ")
        Next
        UnitsComboBox.Items.AddRange(unitsList)
        ' Assumes the enum is numbered from 1 in declaration order, so a value of 1 selects the
        ' first name; the box only shows the units and cannot be changed.
        UnitsComboBox.SelectedIndex = _unitsDatabase - 1
        UnitsComboBox.Enabled = False
    End Sub

    ''' <summary>
    ''' Number literals are assigned to Text and converted to strings, giving "1", "0.001" and "10".
    ''' </summary>
    Private Sub InitializeTextBoxes()
        LoadOptimizationDataNameTextBox.Text = "Lopt1"
        AccelerationFactorTextBox.Text = 1.0
        ConvergenceToleranceTextBox.Text = 0.001
        MaximumIterationsTextBox.Text = 10
    End Sub

    ''' <summary>
    ''' Index 1 is "Sum of Squares", the same item FillOtherData selects; the box is disabled, so
    ''' that choice is always the one saved.
    ''' </summary>
    Private Sub InitializeObjectiveFunctionTypeComboBox()
        ObjectiveFunctionTypeComboBox.Items.AddRange({"Absolute Value Sum", "Sum of Squares", "Max. Absolute Value", "Algebraic Sum"})
        ObjectiveFunctionTypeComboBox.SelectedIndex = 1
        ObjectiveFunctionTypeComboBox.Enabled = False
    End Sub

    ''' <summary>
    ''' The item order here is the index order used by the type handler and UpdateColumnVisibility:
    ''' 0 Linear Static, 1 Nonlinear Static, 2 Staged Construction.
    ''' </summary>
    Private Sub InitializeLoadCaseTypeComboBox()
        LoadCaseTypeComboBox.Items.AddRange({"Linear Static", "Nonlinear Static", "Staged Construction"})
        ' Changing the index from -1 to 2 raises SelectedIndexChanged, which creates a staged data
        ' object or falls back to another type when the model has no staged cases.
        LoadCaseTypeComboBox.SelectedIndex = 2
    End Sub

#Region "Datagridview Initializations"

    ''' <summary>
    ''' Builds the eleven assignment columns in the order eLoadAssignmentsGridViewColumns expects.
    ''' Only Variable, Relative Cost and Perturbation Factor stay editable.
    ''' </summary>
    Private Sub InitializeLoadAssignmentDataGridView()
        ' Add the columns
        LoadAssignmentsGridView.Columns.Add("Stage", "Stage")
        LoadAssignmentsGridView.Columns.Add("OperationType", "Operation Type")
        LoadAssignmentsGridView.Columns.Add("ObjectType", "Object Type")
        LoadAssignmentsGridView.Columns.Add("ObjectName", "Object Name")
        LoadAssignmentsGridView.Columns.Add("LoadType", "Load Type")
        LoadAssignmentsGridView.Columns.Add("LoadName", "Load Name")
        LoadAssignmentsGridView.Columns.Add("ScaleFactor", "Scale Factor")

        ' Make certain cells read-only
        For i As Integer = 0 To 6
            ' The first seven columns (Stage through Scale Factor) describe the model's
            ' assignments and are read-only; edits are made in the columns added after them.
            LoadAssignmentsGridView.Columns(i).ReadOnly = True
        Next

        ' Setup Varaible column as a combo box
        Dim VrbColumn As New DataGridViewComboBoxColumn()
        ' Cell values must be exactly "Fixed" or "Variable": UpdateProblemType counts "Variable"
        ' rows and HideFixedButton_Click acts on "Fixed" rows.
        With VrbColumn
            .Name = "Variable"
            .HeaderText = "Variable"
            .DataSource = {"Fixed", "Variable"}
        End With
        LoadAssignmentsGridView.Columns.Add(VrbColumn)

        ' Setup Sign column as a combo box
        Dim SignColumn As New DataGridViewComboBoxColumn()
        ' The Sign column is hidden, but its values still travel between the data object and the
        ' grid in both directions.
        With SignColumn
            .Name = "Sign"
            .HeaderText = "Sign"
            .DataSource = {"+/-", "+", "-"}
            .Visible = False
        End With
        LoadAssignmentsGridView.Columns.Add(SignColumn)

        ' Add the rest of the columns
        LoadAssignmentsGridView.Columns.Add("RelativeCost", "Relative Cost")
        LoadAssignmentsGridView.Columns.Add("PerturbationFactor", "Perturbation Factor")

        ' Declare all combo boxes as dropdowns
        For Each Column As DataGridViewColumn In LoadAssignmentsGridView.Columns
            ' Combo columns show as drop-downs only in the current cell, so the other rows display
            ' plain text.
            If TypeOf Column Is DataGridViewComboBoxColumn Then
                DirectCast(Column, DataGridViewComboBoxColumn).DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                DirectCast(Column, DataGridViewComboBoxColumn).DisplayStyleForCurrentCellOnly = True
            End If
        Next

        ' Set the column widths
        LoadAssignmentsGridView.Columns("Stage").Width = 77
        LoadAssignmentsGridView.Columns("OperationType").Width = 77
        LoadAssignmentsGridView.Columns("ObjectType").Width = 77
        LoadAssignmentsGridView.Columns("ObjectName").Width = 90
        LoadAssignmentsGridView.Columns("LoadType").Width = 77
        LoadAssignmentsGridView.Columns("LoadName").Width = 90
        LoadAssignmentsGridView.Columns("ScaleFactor").Width = 77
        LoadAssignmentsGridView.Columns("Variable").Width = 85
        LoadAssignmentsGridView.Columns("Sign").Width = 66
        LoadAssignmentsGridView.Columns("RelativeCost").Width = 77
        LoadAssignmentsGridView.Columns("PerturbationFactor").Width = 90
    End Sub

    ''' <summary>
    ''' Builds the nine constraint columns in the order eConstraintsGridViewColumns expects. Name,
    ''' Location and Component get no column-wide items because each row's lists are set from its
    ''' Type by UpdateConstraintsGridViewRow_Type.
    ''' </summary>
    Private Sub InitializeConstraintsDataGridView()
        ' Setup Type column as a combo box
        Dim typeColumn As New DataGridViewComboBoxColumn()
        With typeColumn
            .Name = "Type"
            .HeaderText = "Type"
            ' Only object kinds the model contains are offered, so a model with no cables, for
            ' example, has no "Cable Tension" choice.
            If _Plugin.sapModel.PointObj.Count > 0 Then
                .Items.Add("Joint Displacement")
                .Items.Add("Joint Reaction")
            End If
            If _Plugin.sapModel.FrameObj.Count("All") > 0 Then
                .Items.Add("Frame Force")
            End If
            If _Plugin.sapModel.CableObj.Count > 0 Then
                .Items.Add("Cable Tension")
            End If
            If _Plugin.sapModel.TendonObj.Count > 0 Then
                .Items.Add("Tendon Tension")
            End If
            If _Plugin.sapModel.LinkObj.Count > 0 Then
                .Items.Add("Link Force")
                .Items.Add("Link Deformation")
            End If
            If _Plugin.sapModel.GDispl.Count > 0 Then
                .Items.Add("Generalized Displacement")
            End If
            If _Plugin.sapModel.BridgeObj.Count > 0 Then
                .Items.Add("Bridge Force")
            End If
        End With
        ConstraintsGridView.Columns.Add(typeColumn)

        ' Setup Name, Location and Component columns as combo boxes
        For Each colName As String In {"Name", "Location", "Component"}
            ' These three columns start with no items; every row receives its own item lists,
            ' which depend on the row's Type and Name.
            Dim newColumn As New DataGridViewComboBoxColumn()
            newColumn.Name = colName
            newColumn.HeaderText = colName
            ConstraintsGridView.Columns.Add(newColumn)
        Next

        ' Setup Sense column as a combo box
        Dim senseColumn As New DataGridViewComboBoxColumn()
        senseColumn.Name = "Sense"
        senseColumn.HeaderText = "Sense"
        ' "=" rows are counted as goals, and the other two senses as limits, by UpdateProblemType.
        senseColumn.Items.AddRange({">=", "=", "<="})
        ConstraintsGridView.Columns.Add(senseColumn)

        ' Add the rest of the columns
        ConstraintsGridView.Columns.Add("TargetValue", "Target Value")
        ConstraintsGridView.Columns.Add("Stage", "Stage")
        ' Stage is read-only and shown only for staged construction; rows get "1" from
        ' UpdateConstraintsGridViewRow_Type or the stored stage from a file.
        ConstraintsGridView.Columns("Stage").ReadOnly = True
        ConstraintsGridView.Columns.Add("RelativeBenefit", "Relative Benefit")
        ConstraintsGridView.Columns.Add("AbsoluteTolerance", "Absolute Tolerance")

        ' Declare all combo boxes as dropdowns
        For Each Column As DataGridViewColumn In ConstraintsGridView.Columns
            If TypeOf Column Is DataGridViewComboBoxColumn Then
                DirectCast(Column, DataGridViewComboBoxColumn).DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                DirectCast(Column, DataGridViewComboBoxColumn).DisplayStyleForCurrentCellOnly = True
            End If
        Next

        ' Set the column widths
        ConstraintsGridView.Columns("Type").Width = 118
        ConstraintsGridView.Columns("Name").Width = 118
        ConstraintsGridView.Columns("Location").Width = 84
        ConstraintsGridView.Columns("Component").Width = 84
        ConstraintsGridView.Columns("Sense").Width = 84
        ConstraintsGridView.Columns("TargetValue").Width = 84
        ConstraintsGridView.Columns("Stage").Width = 84
        ConstraintsGridView.Columns("RelativeBenefit").Width = 84
        ConstraintsGridView.Columns("AbsoluteTolerance").Width = 84
    End Sub

#End Region

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Filling the form with data
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Filling the Form"

    ' This should set _currentLOD based on the file, which contains a reference to _currentLOD
    Private Sub FillFormWithData()
        ' Settings come first so the load case type and its column visibility are set before the
        ' grids are filled from _currentLOD.
        FillOtherData()
        FillLoadAssignmentGrid()
        FillConstraintGrid()
    End Sub

#Region "Other Data"

    ''' <summary>
    ''' Copies the name, solver settings and base load case from _currentLOD into the Main tab
    ''' controls.
    ''' </summary>
    Private Sub FillOtherData()
        ' Tab: Main
        LoadOptimizationDataNameTextBox.Text = _currentLOD.Name
        ObjectiveFunctionTypeComboBox.SelectedItem = "Sum of Squares"
        AccelerationFactorTextBox.Text = _currentLOD.ACCELERATION_FACTOR
        ConvergenceToleranceTextBox.Text = _currentLOD.CONVERGENCE_TOLERANCE
        MaximumIterationsTextBox.Text = _currentLOD.MAXIMUM_ITERATIONS
        ' When this selection changes the type index, the type handler runs; during file loading
        ' it keeps the loaded object and only reloads the load case list.
        LoadCaseTypeComboBox.SelectedItem = _currentLOD.BaseLoadCaseType
        LoadCaseComboBox.SelectedItem = _currentLOD.BaseLoadCaseName

        ' Column visibility and the problem summary depend on the type just selected, so both are
        ' refreshed after it is set.
        UpdateColumnVisibility()
        UpdateProblemType()
    End Sub

#End Region

#Region "Load Assignments"

    ''' <summary>
    ''' Rebuilds the assignment grid from _currentLOD.LoadAssignments, one row per stored assignment
    ''' in stored order.
    ''' </summary>
    Private Sub FillLoadAssignmentGrid()
        LoadAssignmentsGridView.Rows.Clear()
        For Each loadAssign As LoadAssignment In _currentLOD.LoadAssignments.Data
            ' Cells are created from the grid's column templates so the combo cells in Variable
            ' and Sign exist before values are set.
            Dim row As New DataGridViewRow
            ' Create the cells of the row
            row.CreateCells(LoadAssignmentsGridView)

            ' Set the values of the cells
            With row
                .Cells(eLoadAssignmentsGridViewColumns.STAGE).Value = loadAssign.Stage
                .Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value = loadAssign.OperationType
                .Cells(eLoadAssignmentsGridViewColumns.OBJECT_TYPE).Value = loadAssign.ObjectType
                .Cells(eLoadAssignmentsGridViewColumns.OBJECT_NAME).Value = loadAssign.ObjectName
                .Cells(eLoadAssignmentsGridViewColumns.LOAD_TYPE).Value = loadAssign.LoadType
                .Cells(eLoadAssignmentsGridViewColumns.LOAD_NAME).Value = loadAssign.LoadName
                .Cells(eLoadAssignmentsGridViewColumns.SCALE_FACTOR).Value = loadAssign.ScaleFactor
                ' The stored text must match one of the column's drop-down items ("Fixed" or
                ' "Variable") to be shown.
                .Cells(eLoadAssignmentsGridViewColumns.VARIABLE).Value = loadAssign.Variable
                .Cells(eLoadAssignmentsGridViewColumns.SIGN).Value = loadAssign.Sign
                .Cells(eLoadAssignmentsGridViewColumns.COST).Value = loadAssign.Cost
                .Cells(eLoadAssignmentsGridViewColumns.PERTURBATION_FACTOR).Value = loadAssign.PerturbationFactor
            End With

            ' Handle operation types that are no longer supported
            If _currentLOD.BaseLoadCaseType = "Staged Construction" And Not CInt(row.Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 3 And Not CInt(row.Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 4 Then    ' Operation Type Column = 1
                row.ReadOnly = True
                row.Visible = False
            End If

            ' Add the row
            LoadAssignmentsGridView.Rows.Add(row)
        Next

        ' Recounts variables now that the grid holds the new rows.
        UpdateProblemType()
    End Sub

#End Region

#Region "Constraint and Goal Definitions"

    ''' <summary>
    ''' Rebuilds the constraint grid from _currentLOD.ConstraintDefinitions, rebuilding each row's
    ''' item lists from its type before restoring the stored values.
    ''' </summary>
    Private Sub FillConstraintGrid()
        ConstraintsGridView.Rows.Clear()
        ConstraintsGridView.Rows.Add(New DataGridViewRow) ' Empty first row - to avoid problems with combo box cell templates
        ' Because of the placeholder at index 0, data rows land at indexes 1 to N, so grid row
        ' iRows reads ConstraintDefinitions(iRows - 1); with no stored definitions the loop does
        ' not run.
        For iRows As Integer = 1 To _currentLOD.ConstraintDefinitions.Data.Length
            Dim row As New DataGridViewRow

            ' Create the cells of the row (need to do this to set item list in drop-down cases)
            row.CreateCells(ConstraintsGridView)

            ' Add the row so that it can properly be filled
            ConstraintsGridView.Rows.Add(row)

            ' Set the values of the cells
            ConstraintsGridView(eConstraintsGridViewColumns.TYPE, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Type
            ' Fills this row's Name, Location and Component lists from the type and puts defaults
            ' into blank cells, so the stored values set next find matching items; the Location
            ' and Component it picks are then overwritten.
            UpdateConstraintsGridViewRow_Type(iRows)

            ' Name is set after the list is built; for a bridge the following Name update fills
            ' Location with that bridge's supercut labels.
            ConstraintsGridView(eConstraintsGridViewColumns.NAME, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Name
            UpdateConstraintsGridViewRow_Name(iRows)

            ' Handle location conversion
            If CStr(ConstraintsGridView(eConstraintsGridViewColumns.TYPE, iRows).Value) = "Bridge Force" Then
                ' Bridge Force locations are stored as a supercut position, and that number
                ' selects the label at that position in the cell's list. For example, a stored "1"
                ' with items {"0.000 Before", "12.500 After"} shows "12.500 After".
                Dim locationValue As String = DirectCast(ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, iRows), DataGridViewComboBoxCell).Items(_currentLOD.ConstraintDefinitions(iRows - 1).Location)
                ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, iRows).Value = locationValue
            Else
                ' Other types store the location text itself, such as "EndI", or an empty string
                ' for types without locations.
                ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Location
            End If
            ' The remaining values are restored as stored, replacing the defaults
            ' UpdateConstraintsGridViewRow_Type put in.
            ConstraintsGridView(eConstraintsGridViewColumns.COMPONENT, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Component
            ConstraintsGridView(eConstraintsGridViewColumns.SENSE, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Sense
            ConstraintsGridView(eConstraintsGridViewColumns.TARGET_VALUE, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).TargetValue
            ConstraintsGridView(eConstraintsGridViewColumns.STAGE, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Stage
            ConstraintsGridView(eConstraintsGridViewColumns.BENEFIT, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).Benefit
            ConstraintsGridView(eConstraintsGridViewColumns.ABSOLUTE_TOLERANCE, iRows).Value = _currentLOD.ConstraintDefinitions(iRows - 1).AbsoluteTolerance
        Next

        ' Removing the placeholder moves each data row down one index, so row n again matches
        ' ConstraintDefinitions(n).
        Try
            ConstraintsGridView.Rows.RemoveAt(0)    ' Remove blank row
        Catch ex As InvalidOperationException
            ' Do nothing. This is here to prevent a crash with some models.
        End Try

        ' Recounts goals and limits once all rows are restored.
        UpdateProblemType()
    End Sub

#End Region

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   "Other" Tab Changes
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Other Tab Text Changes"

    ''' <summary>
    ''' Accepts only text that is numeric and whose CInt value is above zero; otherwise it shows a
    ''' message and sends focus back. CInt rounds, so "0.4" becomes 0 and is refused, while "2.5"
    ''' becomes 2 and is accepted.
    ''' </summary>
    Private Sub MaximumIterationsTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MaximumIterationsTextBox.Leave
        If Not IsNumeric(MaximumIterationsTextBox.Text) Then
            MsgBox("Please enter a positive integer.", MsgBoxStyle.OkOnly, "Maximum Iterations")
            MaximumIterationsTextBox.Focus()
        ElseIf CInt(MaximumIterationsTextBox.Text) <= 0 Then
            MsgBox("Please enter a positive integer.", MsgBoxStyle.OkOnly, "Maximum Iterations")
            MaximumIterationsTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The acceleration factor must be numeric and greater than zero; on failure focus returns to
    ''' the box.
    ''' </summary>
    Private Sub AccelerationFactorTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles AccelerationFactorTextBox.Leave
        If Not IsNumeric(AccelerationFactorTextBox.Text) Then
            MsgBox("Please enter a positive number.", MsgBoxStyle.OkOnly, "Acceleration Factor")
            AccelerationFactorTextBox.Focus()
        ElseIf CDbl(AccelerationFactorTextBox.Text) <= 0 Then
            MsgBox("Please enter a positive number.", MsgBoxStyle.OkOnly, "Acceleration Factor")
            AccelerationFactorTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The convergence tolerance must be numeric and greater than zero; "0" or "-0.01" are refused.
    ''' </summary>
    Private Sub ConvergenceToleranceTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles ConvergenceToleranceTextBox.Leave
        If Not IsNumeric(ConvergenceToleranceTextBox.Text) Then
            MsgBox("Please enter a positive number.", MsgBoxStyle.OkOnly, "Convergence Tolerance")
            ConvergenceToleranceTextBox.Focus()
        ElseIf CDbl(ConvergenceToleranceTextBox.Text) <= 0 Then
            MsgBox("Please enter a positive number.", MsgBoxStyle.OkOnly, "Convergence Tolerance")
            ConvergenceToleranceTextBox.Focus()
        End If
    End Sub

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Load Assignment Variable/Constraint Tab Changes
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Variable/Constraint Tab Changes"

    '============================
    '     Variable Tab
    '============================

    Private Sub LoadCaseTypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LoadCaseTypeComboBox.SelectedIndexChanged
        ' Outside file loading, this replaces _currentLOD with a new object of the selected type.
        ' When the model has no load cases of that type, it tries the other two types in a fixed
        ' order and selects the first that has cases; that selection raises this handler again,
        ' which then builds the object and the lists.
        Dim loadCases As String()
        ' During file loading the loaded object is kept and only its load case list is fetched.
        If Not _loadingDataFile Then
            ' Make the correct _currentLOD type and retrieve the load cases
            If LoadCaseTypeComboBox.SelectedIndex = 0 Then
                _currentLOD = New LoadOptimizationDataLinear
            ElseIf LoadCaseTypeComboBox.SelectedIndex = 1 Then
                _currentLOD = New LoadOptimizationDataNonlinear
            ElseIf LoadCaseTypeComboBox.SelectedIndex = 2 Then
                _currentLOD = New LoadOptimizationDataStaged
            End If
            ' Staged construction falls back first to nonlinear and then to linear.
            If _currentLOD.BaseLoadCaseType = "Staged Construction" Then
                loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                If loadCases.Length <= 0 Then
                    _currentLOD = New LoadOptimizationDataNonlinear
                    loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                    If loadCases.Length <= 0 Then
                        _currentLOD = New LoadOptimizationDataLinear
                        loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                        If loadCases.Length <= 0 Then
                            ' When no type has cases, the assignment grid and load case list are
                            ' emptied and _currentLOD stays as the last type tried.
                            LoadAssignmentsGridView.Rows.Clear()
                            LoadCaseComboBox.Items.Clear()
                            LoadCaseComboBox.Text = ""
                            MsgBox("No static load cases were found.")
                            Exit Sub
                        Else
                            ' Re-selecting a different index re-enters this handler. The Exit Sub
                            ' stops this pass from filling lists with the cases of the type it was
                            ' first asked for.
                            LoadCaseTypeComboBox.SelectedIndex = 0
                            Exit Sub
                        End If
                    Else
                        LoadCaseTypeComboBox.SelectedIndex = 1
                        Exit Sub
                    End If
                End If
            ElseIf _currentLOD.BaseLoadCaseType = "Nonlinear Static" Then
                ' Nonlinear static falls back first to linear and then to staged construction.
                loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                If loadCases.Length <= 0 Then
                    _currentLOD = New LoadOptimizationDataLinear
                    loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                    If loadCases.Length <= 0 Then
                        _currentLOD = New LoadOptimizationDataStaged
                        loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                        If loadCases.Length <= 0 Then
                            LoadAssignmentsGridView.Rows.Clear()
                            LoadCaseComboBox.Items.Clear()
                            LoadCaseComboBox.Text = ""
                            MsgBox("No static load cases were found.")
                            Exit Sub
                        Else
                            LoadCaseTypeComboBox.SelectedIndex = 2
                            Exit Sub
                        End If
                    Else
                        LoadCaseTypeComboBox.SelectedIndex = 0
                        Exit Sub
                    End If
                End If
            ElseIf _currentLOD.BaseLoadCaseType = "Linear Static" Then

                ' Linear static falls back first to staged construction and then to nonlinear.
                loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                If loadCases.Length <= 0 Then
                    _currentLOD = New LoadOptimizationDataStaged
                    loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                    If loadCases.Length <= 0 Then
                        _currentLOD = New LoadOptimizationDataNonlinear
                        loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
                        If loadCases.Length <= 0 Then
                            LoadAssignmentsGridView.Rows.Clear()
                            LoadCaseComboBox.Items.Clear()
                            LoadCaseComboBox.Text = ""
                            MsgBox("No static load cases were found.")
                            Exit Sub
                        Else
                            LoadCaseTypeComboBox.SelectedIndex = 1
                            Exit Sub
                        End If
                    Else
                        LoadCaseTypeComboBox.SelectedIndex = 2
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' With _loadingDataFile set, the list reflects the loaded object's own type.
            loadCases = _currentLOD.RetrieveLoadCases(_Plugin)
        End If

        ' Fill load case combobox 
        LoadCaseComboBox.Items.Clear()
        ' Cases for the current type replace the list. The stored base case is shown only when it
        ' is among them, so a name missing from the model leaves the box without that text.
        LoadCaseComboBox.Items.AddRange(loadCases)
        If _currentLOD.BaseLoadCaseName IsNot Nothing AndAlso loadCases.Contains(_currentLOD.BaseLoadCaseName) Then
            LoadCaseComboBox.Text = _currentLOD.BaseLoadCaseName
        End If

        ' Column visibility follows the type index, which by this point matches _currentLOD.
        UpdateColumnVisibility()
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' Outside file loading, choosing a base load case discards all current assignments and fetches
    ''' new ones for that case from the model, so any edits to Variable, Cost or Perturbation values
    ''' are lost.
    ''' </summary>
    Private Sub LoadCaseComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LoadCaseComboBox.SelectedIndexChanged
        ' Update _currentLOD
        If Not _loadingDataFile Then
            ' The selected list entry becomes the object's base load case name before assignments
            ' are fetched, so the fetch is made for that case.
            _currentLOD.BaseLoadCaseName = LoadCaseComboBox.Items.Item(LoadCaseComboBox.SelectedIndex)
            LoadAssignmentsGridView.Rows.Clear()
            _currentLOD.LoadAssignments.Clear()
            ' The fetch result replaces the cleared collection.
            _currentLOD.LoadAssignments = _currentLOD.RetrieveLoadAssignments(_Plugin)

            ' Update the load variable grid
            FillLoadAssignmentGrid()
            Refresh()
        End If
        ' Runs on every selection change, including during file loading, when the grid is not
        ' rebuilt.
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' Any change, such as a row switching between Fixed and Variable, can change the number of
    ''' variables.
    ''' </summary>
    Private Sub LoadAssignmentsGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles LoadAssignmentsGridView.CellValueChanged
        ' Check to see if the problem type must be updated
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' Checks the pending edit in the cell being left and discards it with RefreshEdit when it is
    ''' invalid, so the earlier value comes back.
    ''' </summary>
    Private Sub LoadAssignmentsGridView_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles LoadAssignmentsGridView.CellLeave
        Dim columnIndex As Integer = LoadAssignmentsGridView.CurrentCellAddress.X

        ' Cost must be numeric and above zero: "-2" or "0" are discarded.
        If columnIndex = eLoadAssignmentsGridViewColumns.COST Then
            If Not IsNumeric(LoadAssignmentsGridView.CurrentCell.EditedFormattedValue) Then
                ' Reset value to previous
                LoadAssignmentsGridView.RefreshEdit()
            ElseIf Val(LoadAssignmentsGridView.CurrentCell.EditedFormattedValue) <= 0 Then
                ' Reset value to previous
                LoadAssignmentsGridView.RefreshEdit()
            End If
        ElseIf columnIndex = eLoadAssignmentsGridViewColumns.PERTURBATION_FACTOR Then
            ' Perturbation factor must be numeric and nonzero, so negative values such as "-0.5"
            ' are kept.
            If Not IsNumeric(LoadAssignmentsGridView.CurrentCell.EditedFormattedValue) Then
                ' Reset value to previous
                LoadAssignmentsGridView.RefreshEdit()
            ElseIf Val(LoadAssignmentsGridView.CurrentCell.EditedFormattedValue) = 0 Then
                ' Reset value to previous
                LoadAssignmentsGridView.RefreshEdit()
            End If
        End If
    End Sub

    '============================
    '   Constraint Def Tab
    '============================
    Private Sub ConstraintsGridView_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles ConstraintsGridView.CellLeave
        ' Relative benefit and absolute tolerance must be numeric and above zero; target value
        ' need only be numeric, so negative targets are allowed.
        Dim columnIndex As Integer = ConstraintsGridView.CurrentCellAddress.X

        ' A value such as "0" or "abc" is discarded and the previous value returns.
        If columnIndex = eConstraintsGridViewColumns.BENEFIT Or columnIndex = eConstraintsGridViewColumns.ABSOLUTE_TOLERANCE Then
            If Not IsNumeric(ConstraintsGridView.CurrentCell.EditedFormattedValue) Then
                ' Reset value to previous
                ConstraintsGridView.RefreshEdit()
            ElseIf Val(ConstraintsGridView.CurrentCell.EditedFormattedValue) <= 0 Then
                ' Reset value to previous
                ConstraintsGridView.RefreshEdit()
            End If
        ElseIf columnIndex = eConstraintsGridViewColumns.TARGET_VALUE Then
            ' Any numeric target passes, including "0" and "-15".
            If Not IsNumeric(ConstraintsGridView.CurrentCell.EditedFormattedValue) Then
                ' Reset value to previous
                ConstraintsGridView.RefreshEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the edited column: Type rebuilds the row's lists, Name refreshes bridge
    ''' supercut locations, and Sense only changes the goal and limit counts. Edits to other columns
    ''' do nothing here.
    ''' </summary>
    Private Sub ConstraintsGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles ConstraintsGridView.CellValueChanged

        ' The row updates below set other cells of the row, which raises this event again: those
        ' changes are theirs to handle.
        If _updatingConstraintsRow Then Exit Sub
        ' The deferred call checks the index again and re-enters only once the row is no longer
        ' the new row, so an edit that is cancelled on the new row does nothing.
        If e.RowIndex = ConstraintsGridView.NewRowIndex Then
            ' Under Mono the row being added reads as empty until its edit ends: act on it then.
            BeginInvoke(New Action(Sub() If e.RowIndex <> ConstraintsGridView.NewRowIndex Then ConstraintsGridView_CellValueChanged(sender, e)))
            Exit Sub
        End If
        ' Set before the row updates so that the cell writes they make return at the first check;
        ' it is cleared again once the selected update has finished.
        _updatingConstraintsRow = True
        Dim columnIndex As Integer = e.ColumnIndex
        Dim rowIndex As Integer = e.RowIndex

        ' The column index is compared with the enum positions, so this depends on the column
        ' order set in InitializeConstraintsDataGridView.
        If columnIndex = eConstraintsGridViewColumns.TYPE Then
            ' Type combo box
            ' Update the combo boxes in that row
            UpdateConstraintsGridViewRow_Type(rowIndex)

        ElseIf columnIndex = eConstraintsGridViewColumns.NAME Then
            ' Name combo box
            ' Update the combo boxes in that row
            UpdateConstraintsGridViewRow_Name(rowIndex)

        ElseIf columnIndex = eConstraintsGridViewColumns.SENSE Then
            ' Sense combo box
            ' Check if problem type changed
            UpdateProblemType()
        End If
        _updatingConstraintsRow = False
    End Sub

    ''' <summary>
    ''' Rebuilds the Name, Location and Component item lists of one row from its Type and chooses
    ''' valid values. Blank cells get defaults: "=" for Sense, "0" for Target Value, "1" for Stage
    ''' and Benefit, and "0.000001" for Absolute Tolerance. Called from the Type edit handler and
    ''' for each row restored from a file.
    ''' </summary>
    Private Sub UpdateConstraintsGridViewRow_Type(selectedRowIndex As Integer)
        ' Update the combo boxes in that row
        Dim typeString As String = ConstraintsGridView(eConstraintsGridViewColumns.TYPE, selectedRowIndex).Value
        Dim namesArray As String() = {}
        ' Receives the name count from GetNameList; only the returned array is used. An unknown or
        ' blank type leaves the array empty.
        Dim sapCodeIndex As Integer
        ' Each type reads object names from its own model collection; joint types share point
        ' objects and link types share link objects.
        Select Case typeString
            Case "Joint Displacement", "Joint Reaction"
                _Plugin.sapModel.PointObj.GetNameList(sapCodeIndex, namesArray)
            Case "Frame Force"
                _Plugin.sapModel.FrameObj.GetNameList(sapCodeIndex, namesArray)
            Case "Cable Tension"
                _Plugin.sapModel.CableObj.GetNameList(sapCodeIndex, namesArray)
            Case "Tendon Tension"
                _Plugin.sapModel.TendonObj.GetNameList(sapCodeIndex, namesArray)
            Case "Link Force", "Link Deformation"
                _Plugin.sapModel.LinkObj.GetNameList(sapCodeIndex, namesArray)
            Case "Generalized Displacement"
                _Plugin.sapModel.GDispl.GetNameList(sapCodeIndex, namesArray)
            Case "Bridge Force"
                _Plugin.sapModel.BridgeObj.GetNameList(sapCodeIndex, namesArray)
        End Select

        ' Update Name list
        Dim cellName As DataGridViewComboBoxCell = ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex)
        ' The Name list is replaced, not extended, so names left from a previous type disappear.
        cellName.Items.Clear()
        cellName.Items.AddRange(namesArray)

        ' If items are returned, make sure a proper value is displayed
        If namesArray.Length > 0 Then
            ' A blank name, or one that is not among the new names, is replaced by the first name,
            ' so the cell always shows a valid item after a type change.
            If ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex).Value Is Nothing Then
                ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex).Value = namesArray(0)
            End If
            If Not namesArray.Contains(CStr(ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex).Value)) Then
                ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex).Value = namesArray(0)
            End If
        End If

        ' Make sure Location is editable
        ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).ReadOnly = False

        ' Update Location and Component lists (also handle cell updating if bridge force)
        Dim locationArray As String() = {}
        ' Frame, cable, tendon and link forces get end and extreme locations; joint, link
        ' deformation and generalized displacement rows get none. Bridge Force takes supercut
        ' locations from the Name update.
        Select Case typeString
            Case "Joint Displacement", "Joint Reaction", "Link Deformation", "Generalized Displacement"
                ' No location list
                locationArray = {}
            Case "Frame Force", "Cable Tension", "Tendon Tension", "Link Force"
                ' EndI, EndJ, Max and Min list
                locationArray = {"EndI", "EndJ", "Max", "Min"}
            ' For a bridge with no supercuts, the Location cell keeps whatever list and value it
            ' had.
            Case "Bridge Force"
                ' Supercut locations
                UpdateConstraintsGridViewRow_Name(selectedRowIndex)
        End Select

        ' Update the location cell
        If typeString <> "Bridge Force" Then
            ' Non-bridge rows always get a fresh Location list, and the first entry is selected
            ' when there is one.
            Dim cellLocation As DataGridViewComboBoxCell = ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex)
            cellLocation.Items.Clear()
            cellLocation.Items.AddRange(locationArray)

            If locationArray.Length > 0 Then
                ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).Value = locationArray(0)
            Else
                ' Types without locations leave the cell read-only, and StripFromFormConstraints
                ' saves an empty location for them.
                ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).ReadOnly = True
            End If
        End If

        ' Make sure Component is editable
        ConstraintsGridView(eConstraintsGridViewColumns.COMPONENT, selectedRowIndex).ReadOnly = False

        ' Update Component list
        Dim componentArray As String() = {}
        ' Component choices per type: six displacement labels, six reaction labels, six force
        ' labels, only "P" for cable and tendon tension, and none for generalized displacement,
        ' which leaves the cell read-only.
        Select Case typeString
            Case "Joint Displacement", "Link Deformation"
                componentArray = New String() {"U1", "U2", "U3", "R1", "R2", "R3"}
            Case "Joint Reaction"
                componentArray = New String() {"F1", "F2", "F3", "M1", "M2", "M3"}
            Case "Frame Force", "Bridge Force", "Link Force"
                componentArray = New String() {"P", "V2", "V3", "T", "M2", "M3"}
            Case "Cable Tension", "Tendon Tension"
                componentArray = New String() {"P"}
            Case "Generalized Displacement"
                componentArray = {}
        End Select

        Dim cellComponent As DataGridViewComboBoxCell = ConstraintsGridView(eConstraintsGridViewColumns.COMPONENT, selectedRowIndex)
        cellComponent.Items.Clear()
        cellComponent.Items.AddRange(componentArray)

        ' A type change always resets Component to the first entry, even when the old value is
        ' valid for the new type.
        If componentArray.Length > 0 Then
            ConstraintsGridView(eConstraintsGridViewColumns.COMPONENT, selectedRowIndex).Value = componentArray(0)
        Else
            ConstraintsGridView(eConstraintsGridViewColumns.COMPONENT, selectedRowIndex).ReadOnly = True
        End If

        ' Set values when Type is changed and prevent crash
        If ConstraintsGridView(eConstraintsGridViewColumns.SENSE, selectedRowIndex).Value Is Nothing Then
            ' Only blank cells are filled, so values already entered or loaded survive a change of
            ' type. The "=" default makes every new row count as a goal.
            ConstraintsGridView(eConstraintsGridViewColumns.SENSE, selectedRowIndex).Value = "="
        End If
        If ConstraintsGridView(eConstraintsGridViewColumns.TARGET_VALUE, selectedRowIndex).Value Is Nothing Then
            ConstraintsGridView(eConstraintsGridViewColumns.TARGET_VALUE, selectedRowIndex).Value = "0"
        End If
        If ConstraintsGridView(eConstraintsGridViewColumns.STAGE, selectedRowIndex).Value Is Nothing Then
            ConstraintsGridView(eConstraintsGridViewColumns.STAGE, selectedRowIndex).Value = "1"
        End If
        If ConstraintsGridView(eConstraintsGridViewColumns.BENEFIT, selectedRowIndex).Value Is Nothing Then
            ConstraintsGridView(eConstraintsGridViewColumns.BENEFIT, selectedRowIndex).Value = "1"
        End If
        If ConstraintsGridView(eConstraintsGridViewColumns.ABSOLUTE_TOLERANCE, selectedRowIndex).Value Is Nothing Then
            ConstraintsGridView(eConstraintsGridViewColumns.ABSOLUTE_TOLERANCE, selectedRowIndex).Value = "0.000001"
        End If

        ' Check if problem type changed
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' For a Bridge Force row, lists the bridge's supercuts as Location choices, each labelled with
    ''' its longitudinal position to three decimals and "Before" or "After". Other types only
    ''' trigger a recount.
    ''' </summary>
    Private Sub UpdateConstraintsGridViewRow_Name(selectedRowIndex As Integer)
        ' If in a bridge force check if it has supercuts. If it does fill the location cell with the available supercuts
        If CStr(ConstraintsGridView(eConstraintsGridViewColumns.TYPE, selectedRowIndex).Value) = "Bridge Force" Then
            ' Get the bridge model name
            Dim bridgeObjName As String = CStr(ConstraintsGridView(eConstraintsGridViewColumns.NAME, selectedRowIndex).Value)

            ' Get the number of supercuts
            Dim superCutCount As Integer
            ' The count comes back through the second argument; with zero supercuts the Location
            ' cell is not changed.
            Call _Plugin.sapModel.BridgeAdvancedSuper.CountSuperCut(bridgeObjName, superCutCount)

            If superCutCount > 0 Then
                ' Fill location with supercuts if they exist
                Dim supNames As New ArrayList
                ' Supercuts are read by position 0 to count - 1, so the label list order matches
                ' the position that is saved as the location.
                For iSup As Integer = 0 To superCutCount - 1
                    ' Get the bridge location index data
                    Dim index As Integer, longl As Double, tranLeft As Double, tranRight As Double, tranTop As Double, tranBottom As Double, dist As Double
                    ' Only the longitudinal position and the index flag are used to build the
                    ' label; the other outputs are ignored.
                    Call _Plugin.sapModel.BridgeAdvancedSuper.GetSuperCutLocation(bridgeObjName, iSup, index, longl, tranLeft, tranRight, tranTop, tranBottom, dist)

                    ' Add string representing the supercut to the list
                    Dim locationString As String = FormatNumber(longl, 3, TriState.True)
                    ' An index of 1 gives " Before" and any other value gives " After". For
                    ' example, position 12.5 with index 2 gives "12.500 After".
                    If index = 1 Then locationString &= " Before" Else locationString &= " After"
                    supNames.Add(locationString)
                Next

                ' Put locations into the cell
                Dim supNamesArray As String() = supNames.ToArray(GetType(String))
                ' The first supercut is selected, replacing any earlier location;
                ' FillConstraintGrid then sets the stored position after this runs.
                ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).ReadOnly = False
                Dim cellLocation As DataGridViewComboBoxCell = ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex)
                cellLocation.Items.Clear()
                cellLocation.Items.AddRange(supNamesArray)

                If supNamesArray.Length > 0 Then
                    ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).Value = supNamesArray(0)
                Else
                    ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, selectedRowIndex).ReadOnly = True
                End If
            End If
        End If

        ' Check if problem type changed
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' Handling this event stops the grid's default error dialog, which would otherwise appear when
    ''' a cell value is not among its combo items, for example while lists are being rebuilt.
    ''' </summary>
    Private Sub ConstraintsGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles ConstraintsGridView.DataError
    End Sub

    ''' <summary>
    ''' Any change to the name, including the form's own writes at load time, means the next Run or
    ''' Save asks for a file name.
    ''' </summary>
    Private Sub LoadOptimizationDataNameTextBox_TextChanged(sender As Object, e As EventArgs) Handles LoadOptimizationDataNameTextBox.TextChanged
        _isFileNamed = False
    End Sub

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Hide Fixed/Delete Row Click
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Hide Fixed and Delete Row Click"

    ''' <summary>
    ''' Toggles the visibility of rows whose Variable is "Fixed". Rows that become Fixed after
    ''' hiding stay visible until the next toggle, and staged rows with unsupported operation types
    ''' are never shown.
    ''' </summary>
    Private Sub HideFixedButton_Click(sender As Object, e As EventArgs) Handles HideFixedButton.Click
        ' If currently hiding, we will show. Otherwise, hide
        If _fixedLoadAssignsHidden Then
            ' Show the fixed load assignments
            For iRows As Integer = 0 To LoadAssignmentsGridView.RowCount - 1
                ' Only rows marked "Fixed" are affected; variable rows are always visible.
                If CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.VARIABLE).Value) = "Fixed" Then  ' Variable Column = 7
                    LoadAssignmentsGridView.Rows(iRows).Visible = True

                    ' Handle operation types that are no longer supported
                    If _currentLOD.BaseLoadCaseType = "Staged Construction" And Not CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 3 And Not CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 4 Then    ' Operation Type Column = 1
                        ' Re-hides rows that FillLoadAssignmentGrid hid, so showing fixed rows
                        ' does not bring back unsupported staged operations.
                        LoadAssignmentsGridView.Rows(iRows).ReadOnly = True
                        LoadAssignmentsGridView.Rows(iRows).Visible = False
                    End If
                End If
            Next

            ' Toggle a boolean and switch button name 
            HideFixedButton.Text = "Hide Fixed"
            ' The flag and button text switch together, so the next click does the opposite.
            _fixedLoadAssignsHidden = False
        Else
            ' Hide the fixed load assignments
            For iRows As Integer = 0 To LoadAssignmentsGridView.RowCount - 1
                ' Hidden rows stay in the grid, so they are still saved and still counted by
                ' UpdateProblemType.
                If CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.VARIABLE).Value) = "Fixed" Then  ' Variable Column = 7
                    LoadAssignmentsGridView.Rows(iRows).Visible = False

                    ' Handle operation types that are no longer supported
                    If _currentLOD.BaseLoadCaseType = "Staged Construction" And Not CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 3 And Not CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value) = 4 Then   ' Operation Type Column = 1
                        LoadAssignmentsGridView.Rows(iRows).ReadOnly = True
                        LoadAssignmentsGridView.Rows(iRows).Visible = False
                    End If
                End If
            Next

            ' Toggle a boolean and switch button name 
            HideFixedButton.Text = "Show Fixed"
            ' Records that fixed rows are now hidden; the next click shows them again.
            _fixedLoadAssignsHidden = True
        End If

    End Sub

    ''' <summary>
    ''' Deletes the row of the current cell. The grid cannot remove its uncommitted new row, and
    ''' that exception is ignored.
    ''' </summary>
    Private Sub DeleteConstraintRowButton_Click(sender As Object, e As EventArgs) Handles DeleteConstraintRowButton.Click
        ' Remove the current row
        Try
            ' The current cell's row index picks the row, so the deleted row is the one being
            ' edited, not the one highlighted.
            ConstraintsGridView.Rows.RemoveAt(ConstraintsGridView.CurrentCellAddress.Y)
        Catch ex As InvalidOperationException
            ' Do nothing. This is here to prevent a crash with some models.
        End Try

        ' Update the problem type
        UpdateProblemType()
    End Sub

    ''' <summary>
    ''' Any row removal, including those done by the form itself, refreshes the goal and limit
    ''' counts.
    ''' </summary>
    Private Sub ConstraintsGridView_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles ConstraintsGridView.RowsRemoved
        ' Update the problem type
        UpdateProblemType()
    End Sub

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Process Button Click
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Save, Run and Load Click"

    ''' <summary>
    ''' A run always saves the data first and starts the analysis only when the save succeeds. The
    ''' first run asks for a file name; later runs overwrite the same file.
    ''' </summary>
    Private Sub RunButton_Click(sender As Object, e As EventArgs) Handles RunButton.Click
        If _isFileNamed Then
            ' File was already named
            StripFromFormAndFillCurrentLOD()
            ' When a dialog-free save fails, the flag is cleared so the next run asks for a
            ' location again.
            If SaveOutputFileNoDialog() Then RunSapProcesses() Else _isFileNamed = False
        Else
            StripFromFormAndFillCurrentLOD()
            ' Cancelling the dialog returns False, so nothing is run and the file stays unnamed.
            If SaveOutputFile() Then
                ' The file was saved
                _isFileNamed = True
                RunSapProcesses()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always asks for a file through the dialog, even when the data already has a file name; a
    ''' successful save lets the next Run skip the dialog.
    ''' </summary>
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        StripFromFormAndFillCurrentLOD()
        If SaveOutputFile() Then _isFileNamed = True
        ' The file was saved
    End Sub


    ''' <summary>
    ''' The Open button is wired to this handler; loading, conversion and validation are all done in
    ''' LoadOutputFile.
    ''' </summary>
    Private Sub LoadButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        LoadOutputFile()
    End Sub

    ''' <summary>
    ''' Opens a new non-modal ResourcesForm on each click.
    ''' </summary>
    Private Sub ResourcesButton_Click(sender As Object, e As EventArgs) Handles ResourcesButton.Click
        Dim ResourcesForms As New ResourcesForm
        ResourcesForms.Show()
    End Sub

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Accessor Functionality
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Accessor Functionality"

    ''' <summary>
    ''' Shows the stage and object columns only for staged construction (index 2). The two static
    ''' types hide them, along with the constraint Stage column.
    ''' </summary>
    Private Sub UpdateColumnVisibility()
        If LoadCaseTypeComboBox.SelectedIndex = 0 Then
            ' Linear Static
            LoadAssignmentsGridView.Columns("Stage").Visible = False
            LoadAssignmentsGridView.Columns("OperationType").Visible = False
            LoadAssignmentsGridView.Columns("ObjectType").Visible = False
            LoadAssignmentsGridView.Columns("ObjectName").Visible = False
            ConstraintsGridView.Columns("Stage").Visible = False
        ElseIf LoadCaseTypeComboBox.SelectedIndex = 1 Then
            ' Nonlinear Static
            LoadAssignmentsGridView.Columns("Stage").Visible = False
            LoadAssignmentsGridView.Columns("OperationType").Visible = False
            LoadAssignmentsGridView.Columns("ObjectType").Visible = False
            LoadAssignmentsGridView.Columns("ObjectName").Visible = False
            ConstraintsGridView.Columns("Stage").Visible = False
        ElseIf LoadCaseTypeComboBox.SelectedIndex = 2 Then
            ' Staged Construction
            LoadAssignmentsGridView.Columns("Stage").Visible = True
            LoadAssignmentsGridView.Columns("OperationType").Visible = True
            LoadAssignmentsGridView.Columns("ObjectType").Visible = True
            LoadAssignmentsGridView.Columns("ObjectName").Visible = True
            ConstraintsGridView.Columns("Stage").Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Recounts from the grids and sets the problem type, the group box captions, the summary
    ''' labels and the Run button. Rows whose Variable is "Variable" count as variables. Constraint
    ''' rows need both a Type and a Name; those with Sense "=" are goals and all others are limits.
    ''' For example, 3 variables and 2 goals give Optimization, 2 and 2 give Determinate, and 1
    ''' variable with 2 goals gives Best Fit.
    ''' </summary>
    Private Sub UpdateProblemType()
        ' Var defining number of each -  Null at the beginning of a check
        _numVariables = 0
        ' Counts are rebuilt from scratch on each call, so they always reflect the grids as they
        ' are now.
        _numGoals = 0
        _numLimits = 0

        ' Check the load assignment grid for variables and increment _numVariables
        For iRows As Integer = 0 To LoadAssignmentsGridView.RowCount - 1
            ' Hidden rows are counted too; only the cell value matters.
            If CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.VARIABLE).Value) = "Variable" Then  ' Variable Column = 7
                _numVariables += 1
            End If
        Next

        ' Check the constraints grid for goals and increment _numGoals
        For iRows As Integer = 0 To ConstraintsGridView.RowCount - 1
            ' The grid's blank new row has no Type, so CStr gives "" and it is skipped.
            ' StripFromFormConstraints uses the same test, so the shown counts match what gets
            ' saved.
            If CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.TYPE).Value) <> "" And _
                    CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.NAME).Value) <> "" Then
                ' Any other sense, including a blank one, is counted as a limit.
                If CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.SENSE).Value) = "=" Then    ' Sense Column = 4
                    _numGoals += 1
                Else
                    _numLimits += 1
                End If
            End If
        Next

        ' Update form text and button settings
        LoadAssignmentsGroupBox.Text = "Load Assignments   (Number of Variables: " & _numVariables & ")"
        ConstraintsGroupBox.Text = "Goals and Limits   (Number of Goals: " & _numGoals & ",  Number of Limits: " & _numLimits & ")"

        ' Problem Type and Current Prob Label
        If _numVariables > _numGoals Then
            ' With more variables than goals, for example 4 variables and 1 goal, the problem is
            ' an optimization that uses both limits and goals.
            _problemType = eProblemTypes.OPTIMIZATION
            CurrProbField.Text = "Optimization (Minimum Cost)"
            LimitsUsedLabel.Text = "Limits and Goals will be utilized"
        ElseIf _numVariables = _numGoals Then
            _problemType = eProblemTypes.DETERMINATE
            CurrProbField.Text = "Determinate"
            LimitsUsedLabel.Text = "Only Goals will be utilized"
        Else
            _problemType = eProblemTypes.BEST_FIT
            CurrProbField.Text = "Best Fit (Maximum Benefit)"
            LimitsUsedLabel.Text = "Only Goals will be utilized"
        End If

        ' Running needs at least one variable and at least one goal or limit. Without them the
        ' summary shows "Undefined" whatever type was chosen above; for example, 2 variables and
        ' no constraints give "Undefined".
        If _numGoals + _numLimits > 0 And _numVariables > 0 Then    ' For run button enable
            RunButton.Enabled = True
        Else
            RunButton.Enabled = False
            CurrProbField.Text = "Undefined"
            LimitsUsedLabel.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the file recorded in _currentLOD (OutputPath, Util.sep, OutputFileName,
    ''' ".LoadOptData") without asking. The file has the same three-field header and object entry as
    ''' SaveOutputFile writes. Returns True only when every write succeeded; the stream is closed in
    ''' every case.
    ''' </summary>
    Private Function SaveOutputFileNoDialog() As Boolean
        Dim retVar As Boolean = False
        Dim outFile As cWriteStream = Nothing
        Try
            ' The path comes from the last successful dialog save, which set OutputPath and
            ' OutputFileName.
            Dim outFileName As String = _currentLOD.OutputPath & Util.sep & _currentLOD.OutputFileName & ".LoadOptData"
            outFile = cSerializerFactory.CreateSerializer(
                                            eSerializerType.Binary,
                                            outFileName,
                                             UnitsController.BaseUnitSet, UnitsController.BaseUnitSet, False)
            ' Also stored in the field, where RunSapProcesses reads it after the save.
            _ProgramFileVersion = _currentLOD.VersionID

            Dim binaryWriter As cWriteStream_Binary = TryCast(outFile, cWriteStream_Binary)
            If (binaryWriter IsNot Nothing) Then
                ' Each field is padded to 18 characters to match the 18-character reads in
                ' ReadNewVersion; the fields are written only when the serializer is the binary
                ' writer.
                binaryWriter.Write(_ProgramName.PadRight(18))
                binaryWriter.Write(_ProgramVersion.PadRight(18))
                binaryWriter.Write(_ProgramFileVersion.PadRight(18))
            End If

            ' The entry name "_currentLOD" must match the name ReadNewVersion reads back.
            outFile.WriteObj(Of LoadOptimizationDataBase)("_currentLOD", _currentLOD)


            retVar = True
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while saving the data file.{0}", Environment.NewLine) &
                   "Error Message: " & ex.Message)
        Finally
            ' The stream is closed on both success and failure.
            If outFile IsNot Nothing Then outFile.Close()
        End Try

        Return retVar
    End Function

    ''' <summary>
    ''' Asks where to save, with a default folder and file name built from the model, then writes
    ''' the same header and object entry as SaveOutputFileNoDialog. Returns False when the dialog is
    ''' cancelled or any step throws.
    ''' </summary>
    Private Function SaveOutputFile() As Boolean
        Dim retVar As Boolean = False
        Dim outFile As cWriteStream = Nothing
        Try
            ' Determine the initial directory and default filename
            Dim saveFileDialog As New SaveFileDialog
            saveFileDialog.Filter = "Load Optimization Data Files|*.LoadOptData"

            ' The default file name starts with the model's file name without its extension.
            Dim model = System.IO.Path.GetFileNameWithoutExtension(_Plugin.sapModel.GetModelFilename(True))
            _currentLOD.PhysicalModelNameOnly = model
            ' An unsaved model is first saved as "UntitledModel", so the model has a folder for
            ' the dialog to start in.
            If _currentLOD.PhysicalModelNameOnly = "(Untitled)" Then
                _currentLOD.PhysicalModelNameOnly = "UntitledModel"
                _Plugin.sapModel.File.Save(_currentLOD.PhysicalModelNameOnly)
            End If

            ' The model's folder is both the dialog's starting folder and the stored output path
            ' until the user picks another.
            _currentLOD.OutputPath = _Plugin.sapModel.GetModelFilepath()
            saveFileDialog.InitialDirectory = _currentLOD.OutputPath
            ' The default name is model name, underscore, data name; a model named Bridge with
            ' data Lopt1 gives "Bridge_Lopt1".
            saveFileDialog.FileName = _currentLOD.PhysicalModelNameOnly & "_" & _currentLOD.Name

            ' Tell user where will be the default file saved
            If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                ' Trim of the extension and path
                Dim fileNameExt = Path.GetFileNameWithoutExtension(saveFileDialog.FileName)

                ' Set variables
                _currentLOD.OutputFileName = fileNameExt
                ' The chosen folder and extension-free name are stored in the data object, so
                ' later runs can save there through SaveOutputFileNoDialog.
                _currentLOD.OutputPath = Path.GetDirectoryName(saveFileDialog.FileName)

                ' Get an output stream
                outFile = cSerializerFactory.CreateSerializer(
                                        eSerializerType.Binary,
                                        saveFileDialog.FileName,
                                        UnitsController.BaseUnitSet, UnitsController.BaseUnitSet, False)
                ' The file version comes from the data object at save time and is also kept for
                ' RunSapProcesses.
                _ProgramFileVersion = _currentLOD.VersionID

                ' Add the program name if it is the binary writer
                Dim binaryWriter As cWriteStream_Binary = TryCast(outFile, cWriteStream_Binary)
                If (binaryWriter IsNot Nothing) Then
                    binaryWriter.Write(_ProgramName.PadRight(18))
                    binaryWriter.Write(_ProgramVersion.PadRight(18))
                    binaryWriter.Write(_ProgramFileVersion.PadRight(18))
                End If

                ' The object is automatically set when writing, 
                '  but to be explicit include it - Note that the names must match for proper object updating.
                outFile.WriteObj(Of LoadOptimizationDataBase)("_currentLOD", _currentLOD)

                ' Return true
                retVar = True
            End If

        Catch ex As Exception
            MsgBox(String.Format("An error occurred while saving the data file.{0}", Environment.NewLine) &
                   "Error Message: " & ex.Message)
        Finally
            If outFile IsNot Nothing Then outFile.Close()
        End Try

        Return retVar
    End Function

    ''' <summary>
    ''' Opens a data file chosen by the user. When direct reading fails, the file is converted into
    ''' a temporary file by the external translator and read again, and the temporary file is then
    ''' deleted. The result must pass the checks against the current model before it replaces
    ''' _currentLOD and fills the form.
    ''' </summary>
    Private Sub LoadOutputFile()
        Try
            Dim fileLoaded As Boolean = False
            Dim tmpLOD As LoadOptimizationDataBase
            ' Kept at -1 until RunTranslator sets it; the failure message shows the translator's
            ' exit code, or -99 when the translator could not be started.
            Dim tmpExitCode As Integer = -1

            ' Determine filename for new access
            Dim openFileDialog As New OpenFileDialog
            openFileDialog.Filter = "Load Optimization Data Files|*.LoadOptData"
            If openFileDialog.ShowDialog() = DialogResult.OK Then

                ' Init new file
                Dim fileName As String = openFileDialog.FileName

                ' Get the object from the file
                fileLoaded = ReadNewVersion(fileName, tmpLOD)
                ' A failed read of any kind, including a wrong header or a version below the
                ' threshold, is treated as a file needing conversion.
                If fileLoaded = False Then
                    ' The file must be from an older version and cannot be loaded directly

                    ' Create translator file name
                    Dim tmpTranFileName As String = Path.ChangeExtension(fileName, ".XLoadOptXToDelete")

                    ' Call the translator to change the file
                    If RunTranslator(fileName, tmpTranFileName, tmpExitCode) = True Then
                        ' Read the new version
                        If ReadNewVersion(tmpTranFileName, tmpLOD) = True Then
                            ' Loading counts as a success only when the converted file reads
                            ' correctly.
                            fileLoaded = True
                        End If
                    End If

                    ' Delete new file that was created
                    If File.Exists(tmpTranFileName) Then My.Computer.FileSystem.DeleteFile(tmpTranFileName)
                End If

                ' Set the current object
                If fileLoaded Then
                    ' The file's load case, assignments and constraints must all still fit the
                    ' open model; otherwise the form keeps its current data.
                    If CheckIfLoadedFileValid(tmpLOD) Then
                        _currentLOD = tmpLOD
                        ' The flag makes the combo handlers keep the loaded object during filling,
                        ' and Finally clears it even when filling throws.
                        _loadingDataFile = True
                        Try
                            FillFormWithData()
                        Finally
                            _loadingDataFile = False
                        End Try
                        ' Set after filling, because the name text box change during filling had
                        ' cleared it; the next Run can then overwrite this file without a dialog.
                        _isFileNamed = True
                    Else
                        MsgBox("The data in this file is not compatible with the current model and could not be opened.")
                    End If
                Else
                    ' Popup a warning message to the user
                    MsgBox("This data file could not be read. Error code: " & tmpExitCode)
                End If
            End If
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while loading the data file{0}", Environment.NewLine) &
                   "Error Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the header and the data object from a binary file. Returns True only when the first
    ''' field matches _ProgramName, the third field reads as a number of at least 1.03, and the
    ''' object reads without error. Any exception gives False; the stream is always closed.
    ''' </summary>
    Private Function ReadNewVersion(ByVal fileName As String, ByRef inLOD As LoadOptimizationDataBase) As Boolean
        Dim retVar As Boolean
        Dim inFile As cReadStream = Nothing
        Try
            retVar = False

            ' Need to check the header
            inFile = cSerializerFactory.CreateDeserializer(eSerializerType.Binary, fileName)
            ' A deserializer that is not the binary reader leaves the result False.
            Dim binaryReader As cReadStream_Binary = TryCast(inFile, cReadStream_Binary)
            If (binaryReader IsNot Nothing) Then
                Dim headerCkStr As String = Nothing
                ' The three 18-character reads follow the order in which the save methods write
                ' their fields.
                binaryReader.Read(18, headerCkStr)
                ' The trimmed first field is compared with _ProgramName by StrCompX.
                If Not StrCompX(Trim(headerCkStr), _ProgramName) Then
                    retVar = False
                    Exit Try
                End If

                ' The second field, the writer's program version, is read only to move past it;
                ' the third read replaces it.
                binaryReader.Read(18, headerCkStr)
                binaryReader.Read(18, headerCkStr)
                ' The third field is parsed with the invariant culture, so "1.05" reads the same
                ' in any locale and trailing padding is allowed. For example, "1.02" stops here
                ' and "1.10" continues.
                If Double.Parse(headerCkStr, CultureInfo.InvariantCulture) < 1.03 Then
                    retVar = False
                    Exit Try
                End If

                ' Read the object - reading in doesn't depend on the type (auto - created)
                inFile.ReadObj(Of LoadOptimizationDataBase)("_currentLOD",
                                                            ObjectFactory.GetSerializedObjType,
                                                            inLOD)
                ' The object type is created from the data in the file, so the result can be any
                ' subclass of the base data type.
                retVar = True
            End If

        Catch ex As Exception
            ' Any read or parse error, including text that is not a number in the version field,
            ' is reported only as False.
            retVar = False
        Finally
            If inFile IsNot Nothing Then inFile.Close()
        End Try

        Return retVar
    End Function

    ''' <summary>
    ''' Runs CytaBex.exe from this assembly's folder with the input path and the temporary output
    ''' path as quoted arguments. It waits for the process to exit and treats exit code 0 as
    ''' success; if the process cannot be started, exitCode is -99.
    ''' </summary>
    Private Function RunTranslator(ByVal openFileName As String, ByVal tmpTranFileName As String, ByRef exitCode As Integer) As Boolean
        Dim retVar As Boolean
        Try
            retVar = False

            ' Start the process and wait for it to finish
            Dim p As Process = New Process()
            ' The executable must sit beside the running assembly; a missing file makes Start
            ' throw, giving -99.
            Dim executable = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "CytaBex.exe")
            p.StartInfo.FileName = executable
            ' Both paths are quoted so paths containing spaces arrive as single arguments.
            Dim args = ControlChars.Quote & openFileName & ControlChars.Quote & " " & ControlChars.Quote & tmpTranFileName & ControlChars.Quote
            p.StartInfo.Arguments = args
            p.Start()

            ' Polls until the process exits, so the form's thread is held for the whole
            ' conversion.
            Do Until p.HasExited

            Loop
            exitCode = p.ExitCode
            p.Close()

            ' Any nonzero exit code counts as failure and is passed back to the caller for its
            ' message.
            If exitCode = 0 Then
                retVar = True
            Else
                retVar = False
            End If

        Catch ex As Exception
            ' Marks a failure to start or wait on the process, as distinct from an exit code
            ' returned by the translator.
            exitCode = -99
            retVar = False
        End Try

        Return retVar
    End Function

    ''' <summary>
    ''' The checks run in order and stop at the first failure: the base load case, then the load
    ''' assignments, then the constraints, each checked against the model through _Plugin.
    ''' </summary>
    Private Function CheckIfLoadedFileValid(ByRef lod As LoadOptimizationDataBase) As Boolean
        If CheckIfLoadCaseExists(lod) = False Then Return False
        If lod.CheckLoadAssignsValidity(_Plugin) = False Then Return False
        If lod.CheckConstraintsValidity(_Plugin) = False Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Passes only when the model still has a load case of the stored type with the stored name.
    ''' </summary>
    Private Function CheckIfLoadCaseExists(ByRef lod As LoadOptimizationDataBase) As Boolean
        ' Check that this loadcase still exists
        Dim loadCases As String() = lod.RetrieveLoadCases(_Plugin)
        If loadCases.Contains(lod.BaseLoadCaseName) Then Return True Else Return False
    End Function

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Getting Data from Form into Current LOD
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Get Data from the Form"

    ' This should set _currentLOD based on the form and _currentLOD
    Private Sub StripFromFormAndFillCurrentLOD()
        ' Each step clears and refills its own part of _currentLOD from the controls; the save
        ' methods call this before writing.
        StripFromFormLoadAssignments()
        StripFromFormConstraints()
        StripFromFormOtherData()
    End Sub

#Region "Load Assignments"

    ''' <summary>
    ''' Every grid row, hidden or not, becomes a new assignment in grid order, so hidden fixed rows
    ''' and unsupported staged operations are saved too.
    ''' </summary>
    Private Sub StripFromFormLoadAssignments()
        _currentLOD.LoadAssignments.Clear()
        ' The assignment grid does not let the user add rows, so its row count is the number of
        ' assignments.
        For iRows As Integer = 0 To LoadAssignmentsGridView.RowCount - 1
            Dim newLoadAssign As New LoadAssignment()

            newLoadAssign.Stage = CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.STAGE).Value)
            newLoadAssign.OperationType = CInt(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OPERATION_TYPE).Value)
            newLoadAssign.ObjectType = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OBJECT_TYPE).Value)
            newLoadAssign.ObjectName = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.OBJECT_NAME).Value)
            newLoadAssign.LoadType = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.LOAD_TYPE).Value)
            newLoadAssign.LoadName = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.LOAD_NAME).Value)
            ' Blank numeric cells convert to 0 and blank text cells to empty strings; the
            ' CellLeave checks keep cost and perturbation cells numeric.
            newLoadAssign.ScaleFactor = CDbl(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.SCALE_FACTOR).Value)
            newLoadAssign.Variable = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.VARIABLE).Value)
            newLoadAssign.Sign = CStr(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.SIGN).Value)
            newLoadAssign.Cost = CDbl(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.COST).Value)
            newLoadAssign.PerturbationFactor = CDbl(LoadAssignmentsGridView.Rows(iRows).Cells(eLoadAssignmentsGridViewColumns.PERTURBATION_FACTOR).Value)

            _currentLOD.LoadAssignments.Add(newLoadAssign)
        Next
    End Sub

#End Region

#Region "Constraint and Goal Definitions"

    ''' <summary>
    ''' Rebuilds the constraint list from rows that have both a Type and a Name, making one
    ''' definition subclass per type. Location and Component are blanked where the type has none,
    ''' and bridge locations are saved as the supercut position.
    ''' </summary>
    Private Sub StripFromFormConstraints()
        _currentLOD.ConstraintDefinitions.Clear()
        For iRows As Integer = 0 To ConstraintsGridView.RowCount - 1
            ' Skip incomplete rows
            If CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.TYPE).Value) <> "" And CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.NAME).Value) <> "" Then
                ' The type text picks the subclass; the Type column offers only the nine names
                ' handled below.
                Dim newConstraint As ConstraintDefinitionBase

                ' Set constraint according the type
                Select Case CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.TYPE).Value)
                    Case "Joint Displacement"
                        newConstraint = New ConstraintDefTypeJointDisplacement
                    Case "Joint Reaction"
                        newConstraint = New ConstraintDefTypeJointReaction
                    Case "Frame Force"
                        newConstraint = New ConstraintDefTypeFrameForce
                    Case "Cable Tension"
                        newConstraint = New ConstraintDefTypeCableTension
                    Case "Tendon Tension"
                        newConstraint = New ConstraintDefTypeTendonTension
                    Case "Link Force"
                        newConstraint = New ConstraintDefTypeLinkForce
                    Case "Link Deformation"
                        newConstraint = New ConstraintDefTypeLinkDeformation
                    Case "Generalized Displacement"
                        newConstraint = New ConstraintDefTypeGeneralizedDisplacement
                    Case "Bridge Force"
                        newConstraint = New ConstraintDefTypeBridgeForce
                End Select

                ' Fill the common fields
                newConstraint.Name = ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.NAME).Value
                ' Joint, link deformation and generalized displacement rows, and rows with a blank
                ' location, are saved with an empty location whatever the cell shows.
                If CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.LOCATION).Value) = "" Or newConstraint.Type = "Joint Displacement" Or newConstraint.Type = "Joint Reaction" Or newConstraint.Type = "Link Deformation" Or newConstraint.Type = "Generalized Displacement" Then
                    newConstraint.Location = ""
                Else
                    newConstraint.Location = ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.LOCATION).Value
                End If

                ' The saved bridge location is the label's position in the cell's list, for
                ' example "1" for the second supercut. A label that is not found gives "0".
                If newConstraint.Type = "Bridge Force" Then
                    ' Convert the location data to a supercut index
                    Dim locationString As String = newConstraint.Location
                    Dim cellLocation As DataGridViewComboBoxCell = ConstraintsGridView(eConstraintsGridViewColumns.LOCATION, iRows)
                    Dim index As Integer
                    ' The position is looked up in this row's own item list, the list built by
                    ' UpdateConstraintsGridViewRow_Name.
                    If cellLocation.Items.Contains(locationString) Then index = cellLocation.Items.IndexOf(locationString)
                    newConstraint.Location = index.ToString()
                End If

                ' Generalized displacement, like any row with a blank component, is saved with an
                ' empty component.
                If CStr(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.COMPONENT).Value) = "" Or newConstraint.Type = "Generalized Displacement" Then
                    newConstraint.Component = ""
                Else
                    newConstraint.Component = ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.COMPONENT).Value
                End If

                newConstraint.Sense = ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.SENSE).Value
                ' Target value, stage, benefit and tolerance go through CDbl or CInt, so blank
                ' cells become 0.
                newConstraint.TargetValue = CDbl(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.TARGET_VALUE).Value)
                newConstraint.Stage = CInt(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.STAGE).Value)
                newConstraint.Benefit = CDbl(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.BENEFIT).Value)
                newConstraint.AbsoluteTolerance = CDbl(ConstraintsGridView.Rows(iRows).Cells(eConstraintsGridViewColumns.ABSOLUTE_TOLERANCE).Value)

                ' Add to list
                _currentLOD.ConstraintDefinitions.Add(newConstraint)
            End If
        Next
    End Sub

#End Region

#Region "Other Data"

    ''' <summary>
    ''' Copies the name and objective type into _currentLOD. Linear static always saves 1.0, 0.001
    ''' and 1 iteration; the other types take the text boxes and fall back to those values when the
    ''' text cannot be converted.
    ''' </summary>
    Private Sub StripFromFormOtherData()
        ' Tab: Main
        _currentLOD.Name = LoadOptimizationDataNameTextBox.Text
        _currentLOD.ObjectiveFunctionType = ObjectiveFunctionTypeComboBox.SelectedItem
        ' For linear static the three solver values are fixed whatever the text boxes show.
        If _currentLOD.BaseLoadCaseType = "Linear Static" = True Then
            _currentLOD.ACCELERATION_FACTOR = 1.0
            _currentLOD.CONVERGENCE_TOLERANCE = 0.001
            _currentLOD.MAXIMUM_ITERATIONS = 1
        Else
            Try
                ' Each value is converted on its own, so one bad entry falls back without
                ' affecting the others. For example, "abc" gives 1.0.
                _currentLOD.ACCELERATION_FACTOR = CDbl(AccelerationFactorTextBox.Text)
            Catch ex As InvalidCastException
                _currentLOD.ACCELERATION_FACTOR = 1.0
            End Try
            Try
                _currentLOD.CONVERGENCE_TOLERANCE = CDbl(ConvergenceToleranceTextBox.Text)
            Catch ex As InvalidCastException
                _currentLOD.CONVERGENCE_TOLERANCE = 0.001
            End Try
            Try
                ' CInt rounds, so "12.6" is saved as 13; text that cannot be converted falls back
                ' to 1.
                _currentLOD.MAXIMUM_ITERATIONS = CInt(MaximumIterationsTextBox.Text)
            Catch ex As InvalidCastException
                _currentLOD.MAXIMUM_ITERATIONS = 1
            End Try
        End If
    End Sub

#End Region

#End Region
    '==========================================================================
    '--------------------------------------------------------------------------
    '   Sap Processes
    '--------------------------------------------------------------------------
    '==========================================================================
#Region "Sap Processes"

    ''' <summary>
    ''' Builds a SapProcesses object for the current data and runs it. Any exception is shown in a
    ''' message box and ends the run; focus comes back to the form only after a run that raises no
    ''' exception.
    ''' </summary>
    Private Sub RunSapProcesses()
        Try
            ' Relies on a save having just run: _ProgramFileVersion is set by the save methods.
            ' The units text is passed exactly as the combo box shows it.
            _sapProcesses = New SapProcesses(_Plugin, _currentLOD, _ProgramName, _ProgramVersion, _ProgramFileVersion, UnitsComboBox.Text)
            _sapProcesses.Execute()
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while performing the analysis.{0}", Environment.NewLine) &
                   "Error Message: " & ex.Message)
            Exit Sub
        End Try
        ' Returns focus to this form after a run without errors.
        Me.Focus()
    End Sub

#End Region
End Class
End Namespace
