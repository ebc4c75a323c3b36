Imports System.IO
Imports System.Reflection
Imports CytaBex
Imports Host
Imports Xunit

''' <summary>
''' The load-optimisation plug-in, started by the host stand-in on a copy of cytabex.model.txt
''' (stubs/Host/CytaBex) the way the main program starts it.
''' </summary>
Public Class CytaBexTests
    Implements IDisposable

    ''' <summary>
    ''' The folder name carries a new Guid, so each test instance works in its own empty folder.
    ''' xUnit builds a new instance for each test.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "cytabex_" & Guid.NewGuid().ToString("N"))
    Private m_App As HostApp
    Private m_Callback As PluginCallback
    ''' <summary>
    ''' The Tick event makes this a Windows Forms timer. It fires while messages are pumped,
    ''' including inside the modal loop of a message box that is waiting for a click.
    ''' </summary>
    Private WithEvents m_Closer As New Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
        Dim model = Path.Combine(m_Dir, "portal.txt")
        ' The model is copied into the test folder, so the plug-in's runs write beside the copy.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cytabex.model.txt"), model)
        m_App = HostApp.Start(model)
        m_Closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first, so it does not tick while the forms are being closed.
        m_Closer.Stop()
        ' ToList takes a copy, because closing a form changes OpenForms during the loop.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Try
            ' Any failure to delete, such as a file still in use, is swallowed so that it does not
            ' fail the test.
            Directory.Delete(m_Dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>Closes the plug-in's message boxes (they would wait for a click); saves under the save dialog's own name.</summary>
    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles m_Closer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            ' Any form whose type name contains MessageBox is closed.
            If f.GetType().Name.Contains("MessageBox") Then f.Close()
            ' A form titled Save As is answered with its accept button, which saves under the
            ' dialog's own name.
            If f.Text = "Save As" Then f.AcceptButton.PerformClick()
        Next
    End Sub

    ''' <summary>Picks or types a value in a grid cell as a user does: enters the cell, edits it and leaves.</summary>
    Private Shared Sub Enter(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer, ByVal value As String)
        grid.CurrentCell = grid(column, row)
        ' BeginEdit(True) selects the cell's text, so the new value replaces the old one.
        grid.BeginEdit(True)
        ' A combo box cell takes the value as its selected item. Any other editor gets the value
        ' as typed text.
        If TypeOf grid.EditingControl Is ComboBox Then DirectCast(grid.EditingControl, ComboBox).SelectedItem = value Else grid.EditingControl.Text = value
        ' EndEdit commits the value, and DoEvents lets the form's handlers run before the next
        ' step.
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>Starts the plug-in on the host's model; returns its form.</summary>
    Private Function StartPlugin() As LoadOptimizationDataForm
        m_Callback = New PluginCallback
        Dim plugin As New cPlugin
        ' The host returns the model as an Object for the requested type, so it is cast before
        ' Main receives it.
        plugin.Main(DirectCast(m_App.SapModel(GetType(BelvoTec.cSapModel)), BelvoTec.cSapModel), m_Callback)
        Application.DoEvents()
        ' Single fails unless Main has left exactly one plug-in form open.
        Return Application.OpenForms.OfType(Of LoadOptimizationDataForm)().Single()
    End Function

    Private Shared Function Field(ByVal form As Object, ByVal name As String) As FieldInfo
        ' Reflection reaches private instance fields of LoadOptimizationDataForm by name.
        Return GetType(LoadOptimizationDataForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    Private Shared Function CallPrivate(ByVal form As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(LoadOptimizationDataForm).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Function

    Private Shared Function Lod(ByVal form As LoadOptimizationDataForm) As LoadOptimizationDataBase
        ' The form's current data object is read through its private _currentLOD field.
        Return DirectCast(Field(form, "_currentLOD").GetValue(form), LoadOptimizationDataBase)
    End Function

    Private Shared Function Goal(ByVal c As ConstraintDefinitionBase, ByVal name As String, ByVal location As String, ByVal component As String,
                                 ByVal sense As String, ByVal target As Double) As ConstraintDefinitionBase
        c.Name = name : c.Location = location : c.Component = component : c.Sense = sense
        ' Every goal gets stage 1, benefit 1 and an absolute tolerance of 1e-6.
        c.TargetValue = target : c.Stage = 1 : c.Benefit = 1 : c.AbsoluteTolerance = 0.000001
        Return c
    End Function

    ''' <summary>
    ''' Picks the case type, marks the loads (True = Variable), sets the goals, shows them in the
    ''' form as Open does and names the data file, so Run saves it without a dialog.
    ''' </summary>
    Private Function Prepare(ByVal form As LoadOptimizationDataForm, ByVal caseType As Integer, ByVal variable As Boolean(),
                             ByVal ParamArray goals As ConstraintDefinitionBase()) As LoadOptimizationDataBase
        ' The current data is read only after the case type is picked.
        form.LoadCaseTypeComboBox.SelectedIndex = caseType
        Dim data = Lod(form)
        For i = 0 To variable.Length - 1
            ' Flag i sets the load assignment at the same position.
            data.LoadAssignments(i).Variable = If(variable(i), "Variable", "Fixed")
        Next
        For Each g In goals
            data.ConstraintDefinitions.Add(g)
        Next
        data.Name = "Lopt1"
        data.ACCELERATION_FACTOR = 1 : data.CONVERGENCE_TOLERANCE = 0.001 : data.MAXIMUM_ITERATIONS = 10
        data.OutputPath = m_Dir
        data.OutputFileName = "portal_Lopt1"
        ' _loadingDataFile is True only while FillFormWithData runs, and it is set back to False
        ' straight afterwards.
        Field(form, "_loadingDataFile").SetValue(form, True)
        CallPrivate(form, "FillFormWithData")
        Field(form, "_loadingDataFile").SetValue(form, False)
        Field(form, "_isFileNamed").SetValue(form, True)
        Return data
    End Function

    ''' <summary>
    ''' The unit displacements are superposed for the case at the joint. The tests use component 0
    ''' for U1 and component 2 for U3.
    ''' </summary>
    Private Function Response(ByVal caseName As String, ByVal joint As String, ByVal component As Integer) As Double
        Return m_App.Model.Superpose(m_App.Model.UnitDispl, m_App.Model.FindCase(caseName), joint)(component)
    End Function

    Private Function MaxM3(ByVal caseName As String, ByVal frame As String) As Double
        ' Component 5 of the superposed forces is taken as M3, and the result is its largest value
        ' over the frame.
        Return m_App.Model.SuperposeForces(m_App.Model.FindCase(caseName), frame).Values.Max(Function(v) v(5))
    End Function

    Private Function Log() As String
        ' The log file's name is OutputFileName followed by .LoadOptLog.
        Return File.ReadAllText(Path.Combine(m_Dir, "portal_Lopt1.LoadOptLog"))
    End Function

    <Fact>
    Public Sub InfoDescribesThePlugin()
        Dim text As String = Nothing
        Assert.Equal(0, New cPlugin().Info(text))
        Assert.StartsWith("CytaBex v", text)
        Assert.Contains("optimal scale factors", text)
    End Sub

    <Fact>
    Public Sub MainWithoutModelFinishesWithItsCode()
        Dim callback As New PluginCallback
        Call New cPlugin().Main(Nothing, callback)
        Assert.True(callback.Finished)
        Assert.Equal(230893416, callback.ErrorFlag)
        Assert.Empty(Application.OpenForms.OfType(Of LoadOptimizationDataForm)())
    End Sub

    <Fact>
    Public Sub SaveThenOpenGivesTheSameData()
        Dim form = StartPlugin()
        Dim saved = Prepare(form, 1, {True, False, True},
                            Goal(New ConstraintDefTypeFrameForce, "B1", "Max", "M3", "=", 20),
                            Goal(New ConstraintDefTypeJointDisplacement, "2", "", "U3", "<=", 0))
        ' Cell 9 of the third load row is set directly. StripFromFormAndFillCurrentLOD then copies
        ' the form back into the data before it is saved.
        form.LoadAssignmentsGridView.Rows(2).Cells(9).Value = 2.5
        CallPrivate(form, "StripFromFormAndFillCurrentLOD")
        Assert.True(CBool(CallPrivate(form, "SaveOutputFileNoDialog")))

        ' ReadNewVersion's second argument is ByRef. Invoke writes the value it returns back into
        ' args(1).
        Dim args As Object() = {Path.Combine(m_Dir, "portal_Lopt1.LoadOptData"), Nothing}
        Assert.True(CBool(CallPrivate(form, "ReadNewVersion", args)))
        Dim read = DirectCast(args(1), LoadOptimizationDataBase)
        ' The case type picked as index 1 reads back as the nonlinear data type.
        Assert.IsType(Of LoadOptimizationDataNonlinear)(read)
        Assert.Equal({saved.Name, saved.BaseLoadCaseName, saved.ObjectiveFunctionType, saved.PhysicalModelNameOnly, saved.OutputPath, saved.OutputFileName},
                     {read.Name, read.BaseLoadCaseName, read.ObjectiveFunctionType, read.PhysicalModelNameOnly, read.OutputPath, read.OutputFileName})
        Assert.Equal(saved.MAXIMUM_ITERATIONS, read.MAXIMUM_ITERATIONS)
        Assert.Equal(saved.CONVERGENCE_TOLERANCE, read.CONVERGENCE_TOLERANCE)
        ' describe joins every field of every load assignment and every constraint into one
        ' string, so one Equal compares all of them.
        Dim describe = Function(d As LoadOptimizationDataBase) String.Join("|", d.LoadAssignments.Data.Select(Function(a) String.Join(",", a.LoadType, a.LoadName, a.ScaleFactor, a.Variable, a.Sign, a.Cost, a.PerturbationFactor))) &
                           "#" & String.Join("|", d.ConstraintDefinitions.Data.Select(Function(c) String.Join(",", c.Type, c.Name, c.Location, c.Component, c.Sense, c.TargetValue, c.Stage, c.Benefit, c.AbsoluteTolerance)))
        Assert.Equal(describe(saved), describe(read))
        ' The 2.5 typed into the grid must survive the save and the read.
        Assert.Contains("2.5", describe(read))
    End Sub

    <Fact>
    Public Sub RunLeastSquaresWithMoreGoalsThanVariablesReachesTheGoals()
        ' Linear case ULS: LIVE alone is variable; both joints' U1 must reach 0.00084 (LIVE at 2).
        Dim form = StartPlugin()
        Prepare(form, 0, {False, True, False},
                Goal(New ConstraintDefTypeJointDisplacement, "2", "", "U1", "=", 0.00084),
                Goal(New ConstraintDefTypeJointDisplacement, "3", "", "U1", "=", 0.00084))
        form.RunButton.PerformClick()

        Assert.NotNull(m_App.Model.FindCase("ULS_Lopt1"))
        Assert.Equal(0.00084, Response("ULS_Lopt1", "2", 0), 9)
        Assert.Equal(0.00084, Response("ULS_Lopt1", "3", 0), 9)
        ' The run writes its factors to a new case, ULS_Lopt1.
        Assert.Equal(2.0, m_App.Model.FindCase("ULS_Lopt1").Patterns.Single(Function(p) p.Key = "LIVE").Value, 6)
        ' The original case keeps its LIVE factor of 1.5.
        Assert.Equal(1.5, m_App.Model.FindCase("ULS").Patterns.Single(Function(p) p.Key = "LIVE").Value)
        Assert.Contains("Best Fit (Maximum Benefit) Problem", Log())
        Assert.Contains("Linear solution found.", Log())
        Assert.True(File.Exists(Path.Combine(m_Dir, "portal_Lopt1.LoadOptReport")))
        Assert.True(File.Exists(Path.Combine(m_Dir, "portal_Lopt1.LoadOptData")))
    End Sub

    <Fact>
    Public Sub GoalPickedInTheGridRunsToItsFactor()
        ' SERVICE, LIVE alone variable; beam B1's largest moment must be 50: 30.2 - 12 + 15.1 LIVE = 50.
        Dim form = StartPlugin()
        ' Column 7 of rows 0 and 2 is set to Fixed.
        Enter(form.LoadAssignmentsGridView, 7, 0, "Fixed")
        Enter(form.LoadAssignmentsGridView, 7, 2, "Fixed")
        Dim grid = form.ConstraintsGridView
        Enter(grid, 0, 0, "Frame Force")
        ' Picking Frame Force fills the rest of the row with C1, EndI, P and "=".
        Assert.Equal({"Frame Force", "C1", "EndI", "P", "="}, {grid(0, 0).Value, grid(1, 0).Value, grid(2, 0).Value, grid(3, 0).Value, grid(4, 0).Value})
        Enter(grid, 1, 0, "B1")
        Enter(grid, 3, 0, "M3")
        Enter(grid, 2, 0, "Max")
        Enter(grid, 5, 0, "50")
        ' With one variable load and one goal, the problem shown is Determinate.
        Assert.Equal("Determinate", form.CurrProbField.Text)
        form.RunButton.PerformClick()

        Assert.Equal(50.0, MaxM3("SERVICE_Lopt1", "B1"), 6)
        ' 50 - 30.2 + 12 = 31.8, so LIVE = 31.8 / 15.1, which is about 2.106.
        Assert.Equal(31.8 / 15.1, m_App.Model.FindCase("SERVICE_Lopt1").Patterns.Single(Function(p) p.Key = "LIVE").Value, 6)
        Assert.Contains("Frame Force , B1 , Max , M3 , = 50", Log())
    End Sub

    <Fact>
    Public Sub RunQuadraticProgramWithMoreVariablesThanGoalsReachesTheGoal()
        ' Nonlinear case SERVICE: three variable loads, one goal (beam moment 20) and one limit.
        Dim form = StartPlugin()
        Prepare(form, 1, {True, True, True},
                Goal(New ConstraintDefTypeFrameForce, "B1", "Max", "M3", "=", 20),
                Goal(New ConstraintDefTypeJointDisplacement, "2", "", "U3", "<=", 0))
        form.RunButton.PerformClick()

        Assert.Equal(20.0, MaxM3("SERVICE_Lopt1", "B1"), 4)
        Assert.True(Response("SERVICE_Lopt1", "2", 2) <= 0.000001)
        ' The original SERVICE case still gives its own moment of 33.3.
        Assert.Equal(33.3, MaxM3("SERVICE", "B1"), 6)
        Assert.Contains("Optimization (Minimum Cost) Problem", Log())
        Assert.Contains("Optimal solution found.", Log())
    End Sub

    <Fact>
    Public Sub RunWithContradictoryGoalAndLimitReportsNoSolution()
        Dim form = StartPlugin()
        Prepare(form, 1, {True, True, True},
                Goal(New ConstraintDefTypeFrameForce, "B1", "Max", "M3", "=", 20),
                Goal(New ConstraintDefTypeFrameForce, "B1", "Max", "M3", "<=", 10))
        form.RunButton.PerformClick()

        Assert.Contains("No solution found!", Log())
        Assert.DoesNotContain("Optimal solution found.", Log())
        ' Without a solution, the Lopt1 case still gives the same 33.3 moment as SERVICE.
        Assert.Equal(33.3, MaxM3("SERVICE_Lopt1", "B1"), 6)
    End Sub

    <Fact>
    Public Sub EmptyGoalListLeavesRunDisabled()
        Dim form = StartPlugin()
        Prepare(form, 1, {True, True, True})
        ' With no goals the run stays disabled.
        Assert.False(form.RunButton.Enabled)
        Assert.Equal("Undefined", form.CurrProbField.Text)
    End Sub
End Class
