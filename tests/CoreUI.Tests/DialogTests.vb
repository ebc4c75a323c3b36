Imports System.Globalization
Imports System.Windows.Controls
Imports Xunit
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form
Imports SAP2000UI

''' <summary>
''' One dialog of each group, driven through its view model without a window (eViewAction.NoAction):
''' OK must hand the program, through the CallBackDefinitions delegate, the assignment made in it. Those
''' that the host connects (ConnectedHost) hand it to the host stand-in, which records it in Assignments; those
''' that the host starts (RunHostDialogs) are shown, as the host shows them, and acted on in each view.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so these three delegates are reset before every
    ''' test. Other CallBackDefinitions delegates and the shared data set by a test stay in place
    ''' for later tests.
    ''' </summary>
    Public Sub New()
        ' The flag is shared and is set before any view model is constructed.
        ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared = True
        ' Array.FindIndex gives -1 for no match, which Math.Max turns into 0. Slot 0 of the arrays
        ' filled below is left empty, so an array position equals the 1-based index. For example,
        ' "LIVE" gives 2 and "DAED" gives 0.
        CallBackDefinitions.GetIndex = Function(arrayName, num, xName)
                                           'the 1-based index of the name, 0 for none (slot 0 is never used)
                                           Select Case arrayName
                                               ' When the array is Nothing, the If does not return,
                                               ' and control falls to Return 0.
                                               Case "LoadPattern" : If SAPData.LoadPattern IsNot Nothing Then Return Math.Max(0, Array.FindIndex(SAPData.LoadPattern, Function(p) p.Name = xName))
                                               Case "CoordSystem" : If SAPData.CoordSystem IsNot Nothing Then Return Math.Max(0, Array.FindIndex(SAPData.CoordSystem, Function(c) c.csname = xName))
                                           End Select
                                           Return 0
                                       End Function
        ' Two live patterns go in slots 1 and 2, with n as the count and slot 0 left at its
        ' default. This matches the 1-based lookup in GetIndex.
        CallBackDefinitions.GetLoadPatterns = Function(ByRef n As Integer, ByRef patterns As LOADPATTERNARRAY())
                                                  n = 2
                                                  ReDim patterns(2)
                                                  patterns(1) = New LOADPATTERNARRAY With {.Name = "DEAD", .alive = True}
                                                  patterns(2) = New LOADPATTERNARRAY With {.Name = "LIVE", .alive = True}
                                                  Return True
                                              End Function
        ' GLOBAL is the only system, in slot 1, so its index is 1. That is the cSys value expected
        ' in the gravity-load test.
        CallBackDefinitions.GetCoordSystems = Function(ByRef n As Integer, ByRef systems As COORDSYSTEMARRAY())
                                                  n = 1
                                                  ReDim systems(1)
                                                  systems(1) = New COORDSYSTEMARRAY With {.csname = "GLOBAL", .alive = True}
                                                  Return True
                                              End Function
    End Sub

    <Fact>
    Public Sub AssignCableReverseConnectivityOKSendsTheOrientation()
        ' The -1 start tells a callback that never ran apart from any real orientation.
        Dim sent As Integer = -1
        ' The selected-cable count lives in shared data, so it is set before the view model is
        ' constructed.
        SAPData.NumberSelectedCableObjects = 2
        CallBackDefinitions.AssignCableReverseConnectivity = Function(orientation)
                                                                 sent = orientation
                                                                 Return True
                                                             End Function
        Dim vm As New AssignCableReverseConnectivityViewModel(eViewAction.NoAction)
        vm.KeepAssignsInThisOrientation = AssignCableReverseConnectivityViewModel.eKeepAssignsInThisOrientation.LocalOrientation
        vm.OKCommand.Execute(Nothing)
        ' The LocalOrientation choice reaches the program as the integer 1.
        Assert.Equal(1, sent)
    End Sub

    <Fact>
    Public Sub AssignCableGravityLoadsOKSendsPatternAndMultipliers()
        Dim sent As Object() = Nothing
        SAPData.NumberSelectedCableObjects = 1
        ' All six arguments are captured in order, so a single array assertion checks the whole
        ' call.
        CallBackDefinitions.AssignLoadsCableGravity = Function(pattern, cSys, x, y, z, applyOption)
                                                          sent = New Object() {pattern, cSys, x, y, z, applyOption}
                                                          Return True
                                                      End Function
        Dim vm As New AssignLoadsCableGravityViewModel(eViewAction.NoAction)
        vm.SelectedLoadPatternName = "LIVE"
        vm.MultiplierX = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(0, cDisplayUnit.eType.NONE)
        vm.MultiplierY = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(0, cDisplayUnit.eType.NONE)
        vm.MultiplierZ = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(-1.5, cDisplayUnit.eType.NONE)
        vm.ApplyOption = ViewModelBaseAssign.eApplyOption.Delete
        vm.OKCommand.Execute(Nothing)
        ' "LIVE" becomes 2 through GetIndex, and cSys is 1, the only system. The elements are
        ' compared with Object.Equals, so the multipliers must be written as Double (0.0): Integer
        ' 0 would not equal Double 0.0.
        Assert.Equal(New Object() {2, 1, 0.0, 0.0, -1.5, ViewModelBaseAssign.eApplyOption.Delete}, sent)
    End Sub

    <Fact>
    Public Sub DisplayTendonMiscAssignsOKSendsTheAssignmentType()
        Dim sent As Integer = -1
        ' Each existence query below answers True for this test.
        CallBackDefinitions.GetTendonObjectsExist = Function() True
        CallBackDefinitions.GetTendonTensionCompressionLimitAssignsExist = Function() True
        CallBackDefinitions.GetTendonMaterialTemperatureAssignsExist = Function() True
        CallBackDefinitions.GetTendonVehRespCompAssignsExist = Function() True
        CallBackDefinitions.DisplayMiscellaneousAssignsTendons = Function(assignmentType)
                                                                     sent = assignmentType
                                                                     Return True
                                                                 End Function
        Dim vm As New DisplayMiscAssignsTendonObjectsViewModel(eViewAction.NoAction)
        vm.AssignmentType = DisplayMiscAssignsTendonObjectsViewModel.eAssignmentType.LocalAxes
        vm.OKCommand.Execute(Nothing)
        ' The LocalAxes choice reaches the program as the integer 3.
        Assert.Equal(3, sent)
    End Sub

    ''' <summary>Edit > Merge Points as the host starts it (non-modal): the typed tolerance reaches the host.</summary>
    <Fact>
    Public Sub EditPointMergeOKSendsTheTolerance()
        ' The lambda runs in every view the Edit group shows. Here it types the tolerance and
        ' presses OK.
        Dim sent As List(Of String) = RunHostDialogs("Edit", Sub(view)
                                                                 TypeInto(view, "MergeTolerance", "0.02")
                                                                 Click(view, "OK")
                                                             End Sub)
        ' Single fails unless exactly one entry was handed over. An entry is a call name followed
        ' by its values, separated by spaces.
        Dim parts As String() = sent.Single().Split(" "c)
        Assert.Equal("EditPointMerge", parts(0))
        ' The last argument compares the parsed value to 9 decimal places.
        Assert.Equal(0.02, CDbl(parts(1)), 9)
    End Sub

    <Fact>
    Public Sub LayoutLinesOKSendsTheLinesWithTheDeletedOneDead()
        Dim sent As S_BridgeLayout() = Nothing
        ' The program starts with one live line, BLL1, in slot 1.
        CallBackDefinitions.GetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 n = 1
                                                 ReDim lines(1)
                                                 lines(1) = New S_BridgeLayout With {.name = "BLL1", .alive = True}
                                                 Return True
                                             End Function
        CallBackDefinitions.GetBridgeMiscParameters = Function(ByRef p As S_BridgeMiscParameters) True
        ' The program allows any deletion, so DeleteCommand is never refused.
        CallBackDefinitions.OKToDeleteLayoutLine = Function(n As Integer, ByRef msg As String) True
        CallBackDefinitions.SetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 sent = lines
                                                 Return True
                                             End Function
        Dim vm As New LayoutLinesViewModel(eViewAction.NoAction)
        ' The only line, BLL1, is deleted. The assertions show that deleting marks the line dead
        ' in its slot rather than removing it from the array sent.
        vm.DeleteCommand.Execute(Nothing)
        vm.OKCommand.Execute(Nothing)
        Assert.Equal("BLL1", sent(1).name)
        Assert.False(sent(1).alive)
    End Sub

    <Fact>
    Public Sub SelectByJointSupportSendsTheChosenDegreesOfFreedom()
        Dim sent As Object() = Nothing
        ' Only four of the fourteen arguments are kept: the system, one translation, one rotation
        ' and the deselect flag.
        CallBackDefinitions.SelectByAssignmentJointSupport = Function(cSys, u1, u2, u3, r1, r2, r3, restraints, jointSprings, lineSprings, areaSprings, solidSprings, links, isDeselect)
                                                                 sent = New Object() {cSys, u3, r1, isDeselect}
                                                                 Return True
                                                             End Function
        Dim vm As New SelectAssignmentJointSupportViewModel(eViewAction.NoAction)
        vm.SelectedCoordSystemName = "GLOBAL"
        vm.U3 = True
        vm.R1 = False
        ' Deselect, not OK, drives the call, so isDeselect arrives True.
        vm.DeselectCommand.Execute(Nothing)
        ' The coordinate system arrives as its name, not as an index.
        Assert.Equal(New Object() {"GLOBAL", True, False, True}, sent)
    End Sub

    ''' <summary>
    ''' View > Set Display Options. (Set 3D View, Set Limits and Set 2D View look up their canvases in the view in
    ''' their constructors, so they cannot be driven without a window.)
    ''' </summary>
    <Fact>
    Public Sub DisplayOptionsOKSendsTheOptionsForTheCurrentWindow()
        Dim sent As Object() = Nothing
        ' Only points, frames and joint restraints are reported to exist. Every other existence
        ' query answers False.
        CallBackDefinitions.GetViewMenuDisplayOptionsFromCurrentWindow = Function() True
        CallBackDefinitions.GetPointObjectsExist = Function() True
        CallBackDefinitions.GetFrameObjectsExist = Function() True
        CallBackDefinitions.GetCableObjectsExist = Function() False
        CallBackDefinitions.GetTendonObjectsExist = Function() False
        CallBackDefinitions.GetAreaObjectsExist = Function() False
        CallBackDefinitions.GetSolidObjectsExist = Function() False
        CallBackDefinitions.GetLinkObjectsOrLinkElementsExist = Function() False
        CallBackDefinitions.GetJointRestraintAssignsExist = Function() True
        CallBackDefinitions.GetJointSpringAssignsExist = Function() False
        CallBackDefinitions.GetFrameReleasesPartialFixityAssignsExist = Function() False
        ' The delegate has 42 parameters. frameLabels is the seventh and allWindows the last, and
        ' only those two are kept.
        CallBackDefinitions.SetViewMenuDisplayOptions = Function(a1, a2, a3, a4, a5, a6, frameLabels, a8, a9, a10, a11, a12, a13, a14, a15, a16, a17, a18, a19, a20, a21,
                                                                 a22, a23, a24, a25, a26, a27, a28, a29, a30, a31, a32, a33, a34, a35, a36, a37, a38, a39, a40, a41, allWindows)
                                                            sent = New Object() {frameLabels, allWindows}
                                                            Return True
                                                        End Function
        Dim vm As New DisplayOptionsViewModel(eViewAction.NoAction)
        vm.FrameLabels = True
        vm.OKCommand.Execute(Nothing)
        ' allWindows arrives False because the options are sent for the current window only.
        Assert.Equal(New Object() {True, False}, sent)
    End Sub

    ''' <summary>The program's start of the dialogs: its model is the current one, in its units.</summary>
    Private Shared Function ConnectedHost() As Host.HostApp
        ' Each call starts a new host on the same model file, copied to the test output directory.
        ' Connect then makes that host the one the dialogs hand their assignments to.
        Dim app = Host.HostApp.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.model.txt"))
        Host.SAP2000Dialogs.Connect(app)
        Return app
    End Function

    <Fact>
    Public Sub TypedLengthIsReadInTheHostModelsUnits()
        ' The returned host is not needed. Only the connection matters.
        ConnectedHost()
        Dim converter As New TextBoxUnitConverter
        ' ConvertBack is asserted only after a Convert that gives the value's unit type,
        ' DELTA_LENGTH. Typed 0.02 reads back as 0.02, so this model's length units need no
        ' scaling from the displayed text.
        converter.Convert(New Object() {0.001, CInt(cDisplayUnit.eType.DELTA_LENGTH)}, GetType(String), Nothing, CultureInfo.InvariantCulture)
        Assert.Equal(0.02, CDbl(converter.ConvertBack("0.02", New Type() {GetType(Double), GetType(Integer)}, Nothing, CultureInfo.InvariantCulture)(0)), 9)
    End Sub

    <Fact>
    Public Sub CableGravityOnAMistypedPatternIsNotAssigned()
        ConnectedHost()
        ' Assignments is shared by every connected test, so only the count is compared, not the
        ' contents.
        Dim before As Integer = Host.SAP2000Dialogs.Assignments.Count
        Dim vm As New AssignLoadsCableGravityViewModel(eViewAction.NoAction)
        ' The misspelt name matches no pattern in the host model, and no entry may be added.
        vm.SelectedLoadPatternName = "DAED"
        vm.MultiplierX = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(0, cDisplayUnit.eType.NONE)
        vm.MultiplierY = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(0, cDisplayUnit.eType.NONE)
        vm.MultiplierZ = New ZENLELIX.Core.UI.ViewModelBase.cValueDouble(-1, cDisplayUnit.eType.NONE)
        vm.OKCommand.Execute(Nothing)
        Assert.Equal(before, Host.SAP2000Dialogs.Assignments.Count)
    End Sub

    <Fact>
    Public Sub LayoutLinesAddNewHandsTheNewLineToTheHost()
        ConnectedHost()
        Dim vm As New LayoutLinesViewModel(eViewAction.NoAction)
        ' The host model has no general reference lines.
        Assert.False(vm.GenRefLinesExist)
        vm.AddNewCommand.Execute(Nothing)
        vm.OKCommand.Execute(Nothing)
        ' The entry gives the line count and then each line's name. The new line takes the name
        ' BLL1.
        Assert.Equal("SetLayoutLines 1 BLL1", Host.SAP2000Dialogs.Assignments.Last())
    End Sub

    <Fact>
    Public Sub DisplayFrameAssignsShowsTheModelsSections()
        ConnectedHost()
        Dim vm As New DisplayMiscAssignsFrameObjectsViewModel(eViewAction.NoAction)
        vm.AssignmentType = DisplayMiscAssignsFrameObjectsViewModel.eAssignmentType.SectionProperties
        vm.OKCommand.Execute(Nothing)
        ' Each frame is listed with its section in model order, separated by commas.
        Assert.Equal("DisplayMiscellaneousAssignsFrames SectionProperties C1 COL, B1 BEAM, C2 COL", Host.SAP2000Dialogs.Assignments.Last())
    End Sub

    ''' <summary>The plain view's choice list of load patterns (the view is made, not shown, on an STA thread).</summary>
    <Fact>
    Public Sub TendonLoadPatternIsChosenInThePlainViewsChoiceList()
        ' The failure is kept because an exception on another thread would not fail this test. The
        ' Assert.Null after Join reports it here.
        Dim failure As Exception = Nothing
        ' WPF elements can only be created on an STA thread, so the view gets its own STA thread.
        Dim viewThread As New Threading.Thread(
            Sub()
                Try
                    Dim load As New S_TendonLoad With {.Alive = True, .LoadPattern = 1}
                    Dim vm As New FrameSectionTendonLoadViewModel(Nothing, load, eViewAction.NoAction)
                    ' CurrentObject names the view model only while the view is constructed. It is
                    ' cleared afterwards so views built later do not see it.
                    TextBoxBinding.CurrentObject = vm
                    Dim view As New FrameSectionTendonLoadView
                    TextBoxBinding.CurrentObject = Nothing
                    view.DataContext = vm
                    ' This follows the view's layout: the third child of the DockPanel, then the
                    ' second child of that StackPanel. Reordering the view's panels breaks the
                    ' cast.
                    Dim choices As ComboBox = CType(CType(CType(view.Content, DockPanel).Children(2), StackPanel).Children(1), ComboBox)
                    ' The list items are pattern names, so selecting the string "LIVE" picks that
                    ' pattern.
                    choices.SelectedItem = "LIVE"
                    vm.OKCommand.Execute(Nothing)
                    ' LIVE maps to index 2 through GetIndex and GetLoadPatterns.
                    Assert.Equal(2, vm.OneTendonLoad.LoadPattern)
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        viewThread.SetApartmentState(Threading.ApartmentState.STA)
        viewThread.Start()
        viewThread.Join()
        Assert.Null(failure)
    End Sub

    <Fact>
    Public Sub TendonLoadOKTakesTheChosenLoadPattern()
        Dim load As New S_TendonLoad With {.Alive = True, .LoadPattern = 1}
        Dim vm As New FrameSectionTendonLoadViewModel(Nothing, load, eViewAction.NoAction)
        ' This is the same choice made through the view model's property, without any view.
        vm.SelectedLoadPatternName = "LIVE"
        vm.OKCommand.Execute(Nothing)
        Assert.Equal(2, vm.OneTendonLoad.LoadPattern)
        Assert.Equal("LIVE", vm.OneTendonLoad.LoadPatternName)
    End Sub

    <Fact>
    Public Sub LayoutLinesLineIsPickedFromItsList()
        Dim picked As String = Nothing
        ' The lambda runs in every view that is shown, so it branches on the view model's type.
        ' Each AddNew opens the line data dialog, which the first branch closes with OK. Two
        ' lines, BLL1 and BLL2, therefore exist when the list is used.
        RunHostDialogs("LayoutLines", Sub(view)
                                          If TypeOf view.DataContext Is LayoutLineDataViewModel Then
                                              Click(view, "OK")
                                          Else
                                              Click(view, "AddNew")
                                              Click(view, "AddNew")
                                              ' The always-true match takes the first ComboBox in
                                              ' the logical tree. Index 0 is the first line, BLL1.
                                              Find(Of ComboBox)(view, Function(c) True).SelectedIndex = 0
                                              picked = CType(view.DataContext, LayoutLinesViewModel).CurrentName
                                              ' Cancel is used, so the lines added here are not
                                              ' handed to the host.
                                              Click(view, "Cancel")
                                          End If
                                      End Sub)
        Assert.Equal("BLL1", picked)
    End Sub

    ''' <summary>The host has no general reference lines (the dialog refuses), and keeps the preferences it is handed.</summary>
    <Fact>
    Public Sub LayoutLinesGenRefLineAndPreferencesReachTheHost()
        ' SetPreferences opens the preferences dialog, and its OK hands the angles over before the
        ' main OK sends the lines. That gives the order asserted below.
        Dim sent As List(Of String) = RunHostDialogs("LayoutLines", Sub(view)
                                                                        If TypeOf view.DataContext Is LayoutPreferencesViewModel Then
                                                                            TypeInto(view, "NorthAngle", "30")
                                                                            TypeInto(view, "MaxSubtendedAngle", "5")
                                                                            Click(view, "OK")
                                                                        Else
                                                                            Click(view, "AddNewFromGenRefLine")
                                                                            Click(view, "SetPreferences")
                                                                            Click(view, "OK")
                                                                        End If
                                                                    End Sub)
        ' "SetLayoutLines 0 " ends in a space: the count 0 is followed by an empty list of names.
        ' The refused AddNewFromGenRefLine added no line.
        Assert.Equal({"SetBridgeMiscParameters 30 5", "SetLayoutLines 0 "}, sent)
    End Sub

    <Fact>
    Public Sub LayoutLinesCopyAndModifyWaitForACurrentLine()
        Dim enabledWithoutLine As Boolean() = Nothing
        Dim sent As List(Of String) = RunHostDialogs("LayoutLines", Sub(view)
                                                                        If TypeOf view.DataContext Is LayoutLineDataViewModel Then
                                                                            Click(view, "OK")
                                                                        Else
                                                                            ' Click only reports False and does nothing while a
                                                                            ' button is disabled. Before any line exists, both
                                                                            ' copy and modify are disabled. After AddNew,
                                                                            ' AddCopy makes BLL2 and ModifyShow reopens the data
                                                                            ' dialog, which closes with OK.
                                                                            enabledWithoutLine = {Click(view, "AddCopy"), Click(view, "ModifyShow")}
                                                                            Click(view, "AddNew")
                                                                            Click(view, "AddCopy")
                                                                            Click(view, "ModifyShow")
                                                                            Click(view, "OK")
                                                                        End If
                                                                    End Sub)
        Assert.Equal({False, False}, enabledWithoutLine)
        ' One SetLayoutLines entry carries both lines.
        Assert.Equal("SetLayoutLines 2 BLL1 BLL2", sent.Single())
    End Sub

    ''' <summary>The horizontal and vertical layout data dialogs show the line's segments and hand them back on closing.</summary>
    <Fact>
    Public Sub LayoutLineSegmentsShowAndComeBack()
        Dim line As S_BridgeLayout = Nothing
        RunHostDialogs("LayoutLines", Sub(view)
                                          ' FindName searches the view's name scope and gives
                                          ' Nothing in views without dgSegments. Only the two
                                          ' segment branches use the grid.
                                          Dim grid As DataGrid = TryCast(view.FindName("dgSegments"), DataGrid)
                                          If TypeOf view.DataContext Is HorizontalLayoutLineDataViewModel Then
                                              ' Grid row 0 is the line's first segment, which sits
                                              ' at HorizLayout(1) in the 1-based array.
                                              CType(grid.Items(0), HorizontalLayoutLineDataViewModel.cHorizontalLayoutRow).EndStation = 250
                                              ' The segment dialogs are closed with the window's
                                              ' Close, not with a button.
                                              view.Close()
                                          ElseIf TypeOf view.DataContext Is VerticalLayoutDataViewModel Then
                                              CType(grid.Items(0), VerticalLayoutDataViewModel.cVerticalLayoutRow).EndGrade = 0.05
                                              view.Close()
                                          ElseIf TypeOf view.DataContext Is LayoutLineDataViewModel Then
                                              Click(view, "HorizontalLayout")
                                              Click(view, "VerticalLayout")
                                              ' The line is read before Cancel, so it holds what
                                              ' the two segment dialogs handed back.
                                              line = CType(view.DataContext, LayoutLineDataViewModel).OneLayoutLine
                                              Click(view, "Cancel")
                                          Else
                                              Click(view, "AddNew")
                                              Click(view, "Cancel")
                                          End If
                                      End Sub)
        Assert.Equal(250.0, line.HorizLayout(1).EndStation)
        Assert.Equal(0.05, line.VertLayout(1).EndGrade)
    End Sub

    <Fact>
    Public Sub LayoutLineBearingTypedAsTextIsKept()
        Dim bearing As String = Nothing
        RunHostDialogs("LayoutLines", Sub(view)
                                          If TypeOf view.DataContext Is LayoutLineDataViewModel Then
                                              ' The bearing is typed with compass letters, and the
                                              ' assertion checks that the same text is kept.
                                              TypeInto(view, "InitialBearing", "N45E")
                                              Click(view, "OK")
                                          Else
                                              Click(view, "AddNew")
                                              ' This is read after AddNew's data dialog has closed
                                              ' with OK. Single requires that this line is the
                                              ' only one.
                                              bearing = CType(view.DataContext, LayoutLinesViewModel).LayoutLines.Single().HorizLayout(1).EndBearing
                                              Click(view, "Cancel")
                                          End If
                                      End Sub)
        Assert.Equal("N45E", bearing)
    End Sub

    ''' <summary>What a test does in each view of the dialogs that the host starts, once the view is shown.</summary>
    Private Shared s_InView As Action(Of ZENLELIX.Core.UI.ViewBase)
    ''' <summary>
    ''' Only the first exception from a view is kept.
    ''' </summary>
    Private Shared s_Failure As Exception

    ''' <summary>
    ''' The class handler fires for every ViewBase loaded in the process. BeginInvoke at Background
    ''' priority queues InView behind layout and rendering, so the action runs after the view has
    ''' finished loading.
    ''' </summary>
    Shared Sub New()
        Windows.EventManager.RegisterClassHandler(GetType(ZENLELIX.Core.UI.ViewBase), Windows.FrameworkElement.LoadedEvent, New Windows.RoutedEventHandler(
            Sub(sender, e) CType(sender, ZENLELIX.Core.UI.ViewBase).Dispatcher.BeginInvoke(Windows.Threading.DispatcherPriority.Background, New Action(Sub() InView(CType(sender, ZENLELIX.Core.UI.ViewBase))))))
    End Sub

    ''' <summary>
    ''' Starts a dialog group as the host does (Host.exe model Dialogs GROUP), acting in each of its views once it is
    ''' shown (a failure closes the view and fails the test); returns what the dialogs handed to the host.
    ''' </summary>
    Private Shared Function RunHostDialogs(ByVal group As String, ByVal inView As Action(Of ZENLELIX.Core.UI.ViewBase)) As List(Of String)
        Dim before As Integer = Host.SAP2000Dialogs.Assignments.Count
        s_InView = inView
        s_Failure = Nothing
        ' Run returns only after the whole dialog group has ended, and 0 is asserted as its
        ' result. s_InView is cleared afterwards, so views loaded later by other tests are
        ' ignored.
        Dim result As Integer = Host.SAP2000Dialogs.Run(Host.HostApp.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.model.txt")), group)
        s_InView = Nothing
        Assert.Null(s_Failure)
        Assert.Equal(0, result)
        ' Skip(before) keeps only the entries this run added.
        Return Host.SAP2000Dialogs.Assignments.Skip(before).ToList()
    End Function

    Private Shared Sub InView(ByVal view As ZENLELIX.Core.UI.ViewBase)
        If s_InView Is Nothing Then Exit Sub
        Try
            s_InView(view)
        Catch ex As Exception
            ' The first failure is kept because later ones may follow from it. Closing the view
            ' lets a modal dialog return, so Run can end instead of waiting for a user.
            If s_Failure Is Nothing Then s_Failure = ex
            If view.IsVisible Then view.Close()
        End Try
    End Sub

    ''' <summary>Clicks the view's button of that text if it is enabled; returns whether it was.</summary>
    Private Shared Function Click(ByVal view As ZENLELIX.Core.UI.ViewBase, ByVal text As String) As Boolean
        ' Equals(Object, Object) compares the content without throwing on non-string content. If
        ' no button matches, button is Nothing and the next line throws, which InView records as
        ' the failure.
        Dim button As Button = Find(Of Button)(view, Function(b) Equals(b.Content, text))
        Dim enabled As Boolean = button.IsEnabled
        ' The bound command is executed directly, without a click event. A disabled button is left
        ' alone and reported as False.
        If enabled Then button.Command.Execute(button.CommandParameter)
        Return enabled
    End Function

    ''' <summary>Types the text into the view's box of that value and leaves the box, as a user does.</summary>
    Private Shared Sub TypeInto(ByVal view As ZENLELIX.Core.UI.ViewBase, ByVal valueName As String, ByVal text As String)
        ' The box is found by the value name held in its TextBoxBinding attached property.
        Dim box As TextBox = Find(Of TextBox)(view, Function(b) TextBoxBinding.GetTextBoxBindingProperty(b) = valueName)
        box.Text = text
        ' UpdateSource pushes the text to the view model at once, which is what leaving the box
        ' would do.
        Windows.Data.BindingOperations.GetBindingExpressionBase(box, TextBox.TextProperty).UpdateSource()
    End Sub

    ''' <summary>The first element of the logical tree under root of type T that matches.</summary>
    Private Shared Function Find(Of T As Windows.DependencyObject)(ByVal root As Object, ByVal match As Func(Of T, Boolean)) As T
        ' Only nodes of type T are tested with match. The search is depth-first: each node is
        ' checked before its children, and children in order.
        Dim typed As T = TryCast(root, T)
        If typed IsNot Nothing AndAlso match(typed) Then Return typed
        ' GetChildren can also return plain objects, such as a button's string content. These have
        ' no children and are skipped.
        If TypeOf root Is Windows.DependencyObject Then
            For Each child As Object In Windows.LogicalTreeHelper.GetChildren(CType(root, Windows.DependencyObject))
                Dim found As T = Find(child, match)
                If found IsNot Nothing Then Return found
            Next
        End If
        Return Nothing
    End Function

End Class
