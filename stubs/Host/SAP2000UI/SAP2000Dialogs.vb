' Host stand-in (main program), part 017: the program's WPF dialogs (017_SAP2000UI). The program answers the
' dialogs' callbacks (CallBackDefinitions) from its model, takes the assignments they hand over, and starts a
' dialog by creating its view model, which shows the view (modally, or non-modally where the given code does,
' with the window loop running until the view closes). WPF does not run under Mono: start this on Windows
' (Host.exe model-file Dialogs GROUP); elsewhere Run says so and returns 1.
Imports CSIMDIForm.SAP2000Form
Imports SAP2000UI
Imports ZENLELIX.Core.UI

Public Module SAP2000Dialogs

    ''' <summary>What the dialogs handed over to the program, one line each.</summary>
    Public ReadOnly Assignments As New List(Of String)

    ''' <summary>The layout lines of the bridge model (none until the Layout Lines dialog defines some).</summary>
    Private s_LayoutLines As S_BridgeLayout() = {Nothing}

    ''' <summary>The bridge layout preferences (north direction, curve discretization) that Set Preferences hands over.</summary>
    Private s_BridgeMiscParameters As S_BridgeMiscParameters

    ''' <summary>The 3D view of the program's window: plan, elevation and aperture angles (the default 3-d view).</summary>
    Private s_ViewAngles As Double() = {225.0, 35.0, 60.0}

    ''' <summary>
    ''' Connects the dialogs to the program: its model as the current one, in its units; the licence check
    ''' (always refused), the model's load patterns and load cases, and the callbacks of the dialogs that Run starts.
    ''' </summary>
    Public Sub Connect(ByVal app As HostApp)
        Dim model As HostModel = app.Model
        Dim current As New ZENLELIX.ZenvoTia.cObjectModel(True, TemplatesStart.CoreUnits(TemplatesStart.DatabaseUnits(app))) With {.Alive = True}
        ZENLELIX.ZenvoTia.xApplication.ObjectModels.Clear()
        ZENLELIX.ZenvoTia.xApplication.CurrentObjectModelIndex = ZENLELIX.ZenvoTia.xApplication.ObjectModels.Add(current)
        ZENLELIX.ZenvoTia.xProject.ProgramName = "SAP2000"
        CoreCallBackDefinitions.CheckMyLicense = AddressOf app.CheckMyLicense
        ZENLELIX.Core.UI.ViewModelBase.ModelIsUnlockedShared = True
        CallBackDefinitions.GetTranslation = Function(text, node) text

        Dim patternNames As List(Of String) = model.Patterns.Keys.ToList()
        CallBackDefinitions.GetLoadPatterns = Function(ByRef n As Integer, ByRef patterns As LOADPATTERNARRAY())
                                                  n = patternNames.Count
                                                  ReDim patterns(n)
                                                  For i As Integer = 1 To n
                                                      patterns(i) = New LOADPATTERNARRAY With {.Name = patternNames(i - 1), .alive = True}
                                                  Next
                                                  Return True
                                              End Function
        CallBackDefinitions.GetCoordSystems = Function(ByRef n As Integer, ByRef systems As COORDSYSTEMARRAY())
                                                  n = 1
                                                  ReDim systems(1)
                                                  systems(1) = New COORDSYSTEMARRAY With {.csname = "GLOBAL", .alive = True, .T = New Double(3, 3) {}}
                                                  systems(1).T(1, 1) = 1 : systems(1).T(2, 2) = 1 : systems(1).T(3, 3) = 1
                                                  Return True
                                              End Function
        CallBackDefinitions.GetIndex = Function(arrayName, num, xName)
                                           Select Case arrayName
                                               Case "LoadPattern" : Return patternNames.FindIndex(Function(p) String.Equals(p, xName, StringComparison.OrdinalIgnoreCase)) + 1
                                               Case "CoordSystem" : Return If(String.Equals(xName, "GLOBAL", StringComparison.OrdinalIgnoreCase), 1, 0)
                                           End Select
                                           Return 0
                                       End Function

        ' What is selected in the program's window: all frames, cables and joints of the model.
        SAPData.NumberSelectedFrameObjects = model.Frames.Count
        SAPData.NumberSelectedCableObjects = model.Frames.Count
        SAPData.NumberSelectedPointObjects = model.Joints.Count

        CallBackDefinitions.AssignCableReverseConnectivity = Function(orientation) Record("AssignCableReverseConnectivity", orientation)
        CallBackDefinitions.AssignLoadsCableGravity = Function(pattern, cSys, x, y, z, applyOption) pattern >= 1 AndAlso pattern <= patternNames.Count AndAlso Record("AssignLoadsCableGravity", patternNames(pattern - 1), cSys, x, y, z, applyOption)
        CallBackDefinitions.EditPointMerge = Function(tolerance) Record("EditPointMerge", tolerance)
        CallBackDefinitions.GetFrameObjectsExist = Function() model.Frames.Count > 0
        ' The frames' assigns that the model holds: their labels and section properties.
        CallBackDefinitions.DisplayMiscellaneousAssignsFrames = Function(assignmentType) Record("DisplayMiscellaneousAssignsFrames", assignmentType, String.Join(", ", model.Frames.Select(
            Function(f) f.Name & If(assignmentType = DisplayMiscAssignsFrameObjectsViewModel.eAssignmentType.SectionProperties, " " & f.Section,
                                    If(assignmentType = DisplayMiscAssignsFrameObjectsViewModel.eAssignmentType.Labels, "", " (none)")))))
        ' The model's own layout lines and preferences: none until the Layout Lines dialog sets them.
        s_LayoutLines = {Nothing}
        s_BridgeMiscParameters = Nothing
        CallBackDefinitions.GetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 n = UBound(s_LayoutLines)
                                                 lines = CType(s_LayoutLines.Clone(), S_BridgeLayout())
                                                 Return True
                                             End Function
        CallBackDefinitions.SetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 ReDim Preserve lines(n)
                                                 s_LayoutLines = CType(lines.Clone(), S_BridgeLayout())
                                                 Return Record("SetLayoutLines", n, String.Join(" ", s_LayoutLines.Skip(1).Where(Function(l) l.alive).Select(Function(l) l.name)))
                                             End Function
        CallBackDefinitions.GetInitializedLayoutLine = Function(ByRef line As S_BridgeLayout)
                                                           line = New S_BridgeLayout
                                                           line.Initialize()
                                                           line.csys = 1
                                                           Return True
                                                       End Function
        ' The model has no general reference lines to make layout lines of.
        CallBackDefinitions.GenRefLineExistsForLayoutLine = Function() False
        CallBackDefinitions.ShowLayoutLineFromGenRefLineForm = Function(ByRef line As S_BridgeLayout) False
        ' A layout line of its initial element alone: one point, at its reference point and initial station.
        CallBackDefinitions.FillLayoutLineStationsPoints = Function(ByRef line As S_BridgeLayout)
                                                               line.NumberBridgeLayoutPoints = 1
                                                               ReDim line.BridgeLayoutPoint(1)
                                                               line.BridgeLayoutPoint(1) = New S_BridgeLayoutPoint With {.x = line.gx, .y = line.gy, .z = line.gz, .station = line.HorizLayout(1).EndStation, .ShowThisPoint = True}
                                                               Return True
                                                           End Function
        CallBackDefinitions.GetPointObjects = Function(ByRef n As Integer, ByRef points As S_POINTOBJECTS())
                                                  n = model.Joints.Count
                                                  ReDim points(n)
                                                  For i As Integer = 1 To n
                                                      Dim j = model.Joints(i - 1)
                                                      points(i) = New S_POINTOBJECTS With {.Name = j.Name, .alive = True, .x = j.X, .y = j.Y, .z = j.Z}
                                                  Next
                                                  Return True
                                              End Function
        CallBackDefinitions.GetLineObjects = Function(ByRef n As Integer, ByRef lines As S_LINEOBJECTS())
                                                 n = model.Frames.Count
                                                 ReDim lines(n)
                                                 For i As Integer = 1 To n
                                                     lines(i) = New S_LINEOBJECTS With {.name = model.Frames(i - 1).Name, .alive = True, .LineType = 0}
                                                 Next
                                                 Return True
                                             End Function
        CallBackDefinitions.GetAreaObjects = Function(ByRef n As Integer, ByRef areas As S_AREAOBJECTS()) NoObjects(n, areas)
        CallBackDefinitions.GetSolidObjects = Function(ByRef n As Integer, ByRef solids As S_SOLIDOBJECTS()) NoObjects(n, solids)
        CallBackDefinitions.GetNLLinkObjects = Function(ByRef n As Integer, ByRef links As S_NLLINKOBJECTS()) NoObjects(n, links)
        CallBackDefinitions.SelectByLabels = Function(selectType, objectType, singleLabel, startLabel, endLabel, increment, labels, isDeselect) Record("SelectByLabels", selectType, objectType, singleLabel, startLabel, endLabel, increment, String.Join(",", labels), isDeselect)
        CallBackDefinitions.GetBridgeMiscParameters = Function(ByRef p As S_BridgeMiscParameters)
                                                          p = s_BridgeMiscParameters
                                                          Return True
                                                      End Function
        CallBackDefinitions.SetBridgeMiscParameters = Function(ByRef p As S_BridgeMiscParameters)
                                                          s_BridgeMiscParameters = p
                                                          Return Record("SetBridgeMiscParameters", p.NorthDirAngle, p.BridgeCurveMaxSubtendedAngle)
                                                      End Function
        CallBackDefinitions.OKToDeleteLayoutLine = Function(n As Integer, ByRef msg As String) True
        CallBackDefinitions.GetCurrentWindow3DViewSettings = Function(ByRef plan As Double, ByRef elevation As Double, ByRef aperture As Double)
                                                                 plan = s_ViewAngles(0) : elevation = s_ViewAngles(1) : aperture = s_ViewAngles(2)
                                                                 Return True
                                                             End Function
        CallBackDefinitions.Set3DView = Function(plan, elevation, aperture)
                                            s_ViewAngles = {plan, elevation, aperture}
                                            Return Record("Set3DView", plan, elevation, aperture)
                                        End Function
        CallBackDefinitions.InitializeSet3DViewDrawing = Function(plan As Double, elevation As Double, aperture As Double, ByRef xMin As Double, ByRef yMin As Double, ByRef xMax As Double, ByRef yMax As Double, ByRef ic As Integer(), ByRef jc As Integer(), ByRef kc As Integer(), ByRef lc As Integer(), ByRef colors As String(), ByRef x As Double(), ByRef y As Double(), ByRef axisX As Double(), ByRef axisY As Double())
                                                             Return ProjectModelBox(model, plan, elevation, xMin, yMin, xMax, yMax, ic, jc, kc, lc, colors, x, y, axisX, axisY)
                                                         End Function
    End Sub

    ''' <summary>
    ''' The Set 3D View preview: the model's bounding box seen from the plan and elevation angles (degrees) in
    ''' parallel projection (the aperture is not used). Corners 1-8 projected to x, y and their extent; faces 1-6
    ''' (corners ic, jc, lc, kc in turn) from the farthest to the nearest, so nearer faces are drawn over farther
    ''' ones; the projected global X, Y and Z axes 1-3.
    ''' </summary>
    Private Function ProjectModelBox(ByVal model As HostModel, ByVal plan As Double, ByVal elevation As Double, ByRef xMin As Double, ByRef yMin As Double, ByRef xMax As Double, ByRef yMax As Double, ByRef ic As Integer(), ByRef jc As Integer(), ByRef kc As Integer(), ByRef lc As Integer(), ByRef colors As String(), ByRef x As Double(), ByRef y As Double(), ByRef axisX As Double(), ByRef axisY As Double()) As Boolean
        Dim t As Double = plan * Math.PI / 180.0, p As Double = elevation * Math.PI / 180.0
        Dim right As Double() = {-Math.Sin(t), Math.Cos(t), 0.0}
        Dim up As Double() = {-Math.Sin(p) * Math.Cos(t), -Math.Sin(p) * Math.Sin(t), Math.Cos(p)}
        Dim toEye As Double() = {Math.Cos(p) * Math.Cos(t), Math.Cos(p) * Math.Sin(t), Math.Sin(p)}
        Dim lo As Double() = {0.0, 0.0, 0.0}, hi As Double() = {1.0, 1.0, 1.0}
        If model.Joints.Count > 0 Then
            lo = {model.Joints.Min(Function(j) j.X), model.Joints.Min(Function(j) j.Y), model.Joints.Min(Function(j) j.Z)}
            hi = {model.Joints.Max(Function(j) j.X), model.Joints.Max(Function(j) j.Y), model.Joints.Max(Function(j) j.Z)}
        End If
        ' corner k (1-8): bit 0 of k-1 takes the high x, bit 1 the high y, bit 2 the high z
        Dim corners(8)() As Double
        ReDim x(8), y(8), axisX(3), axisY(3)
        For k As Integer = 1 To 8
            corners(k) = {If(((k - 1) And 1) = 0, lo(0), hi(0)), If(((k - 1) And 2) = 0, lo(1), hi(1)), If(((k - 1) And 4) = 0, lo(2), hi(2))}
            x(k) = Dot(corners(k), right)
            y(k) = Dot(corners(k), up)
        Next
        xMin = x.Skip(1).Min() : xMax = x.Skip(1).Max() : yMin = y.Skip(1).Min() : yMax = y.Skip(1).Max()
        For i As Integer = 1 To 3
            axisX(i) = right(i - 1)
            axisY(i) = up(i - 1)
        Next
        ' the faces x low/high, y low/high, z low/high, each coloured after its axis
        Dim faces As Integer()() = {New Integer() {1, 3, 7, 5}, New Integer() {2, 4, 8, 6}, New Integer() {1, 2, 6, 5}, New Integer() {3, 4, 8, 7}, New Integer() {1, 2, 4, 3}, New Integer() {5, 6, 8, 7}}
        Dim faceColors As String() = {"LightPink", "LightPink", "LightGreen", "LightGreen", "LightBlue", "LightBlue"}
        Dim order As Integer() = Enumerable.Range(0, 6).OrderBy(Function(f) faces(f).Sum(Function(c) Dot(corners(c), toEye))).ToArray()
        ReDim ic(6), jc(6), kc(6), lc(6), colors(6)
        For n As Integer = 1 To 6
            Dim face As Integer() = faces(order(n - 1))
            ic(n) = face(0) : jc(n) = face(1) : lc(n) = face(2) : kc(n) = face(3)
            colors(n) = faceColors(order(n - 1))
        Next
        Return True
    End Function

    Private Function Dot(ByVal a As Double(), ByVal b As Double()) As Double
        Return a(0) * b(0) + a(1) * b(1) + a(2) * b(2)
    End Function

    ''' <summary>
    ''' A tendon load of a frame section's tendon layout, edited as the layout dialog does: the dialog sets its load
    ''' pattern (the first of the model until then) and hands the load back.
    ''' </summary>
    Private Function EditTendonLoad() As Object
        Dim load As New S_TendonLoad
        load.Initialize()
        load.Alive = True
        load.LoadPattern = 1
        Dim viewModel As New FrameSectionTendonLoadViewModel(Nothing, load, eViewAction.ShowModal)
        If Not viewModel.ViewCancelled Then Record("TendonLoad", load.LoadPattern, load.LoadPatternName)
        Return viewModel
    End Function

    ''' <summary>The model has no objects of this kind.</summary>
    Private Function NoObjects(Of T)(ByRef n As Integer, ByRef objects As T()) As Boolean
        n = 0
        ReDim objects(0)
        Return True
    End Function

    Private Function Record(ByVal callback As String, ParamArray values As Object()) As Boolean
        Assignments.Add(callback & " " & String.Join(" ", values))
        Return True
    End Function

    ''' <summary>
    ''' Starts one dialog of a group (Assign, AssignLoads, Select, Display, Edit, LayoutLines, View, Tendons) as the program does, on
    ''' an STA thread, and prints what it handed over; returns 0, or 1 for an unknown group or off Windows.
    ''' </summary>
    Public Function Run(ByVal app As HostApp, ByVal group As String) As Integer
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            Console.WriteLine("The program's WPF dialogs (Dialogs {0}) run on Windows only", group)
            Return 1
        End If
        Connect(app)
        Dim start As Func(Of Object)
        Select Case group
            Case "Assign" : start = Function() New AssignCableReverseConnectivityViewModel(eViewAction.ShowModal)
            Case "AssignLoads" : start = Function() New AssignLoadsCableGravityViewModel(eViewAction.ShowModal)
            Case "Select" : start = Function() New SelectLabelsViewModel(eViewAction.ShowNonmodal)
            Case "Display" : start = Function() New DisplayMiscAssignsFrameObjectsViewModel(eViewAction.Default)
            Case "Edit" : start = Function() New EditPointMergeViewModel(eViewAction.Default)
            Case "LayoutLines" : start = Function() New LayoutLinesViewModel(eViewAction.ShowModal)
            Case "View" : start = Function() New Set3DViewViewModel(eViewAction.Default)
            Case "Tendons" : start = AddressOf EditTendonLoad
            Case Else
                Console.WriteLine("Unknown dialog group {0}", group)
                Return 1
        End Select
        Dim dialogThread As New Threading.Thread(Sub() RunUntilClosed(start()))
        dialogThread.SetApartmentState(Threading.ApartmentState.STA)
        dialogThread.Start()
        dialogThread.Join()
        For Each line In Assignments
            Console.WriteLine(line)
        Next
        Return 0
    End Function

    ''' <summary>Runs the window loop while a non-modal view of the view model is open (a modal one has closed).</summary>
    Private Sub RunUntilClosed(ByVal viewModel As ZENLELIX.Core.UI.ViewModelBase)
        If viewModel.View Is Nothing OrElse Not viewModel.View.IsVisible Then Exit Sub
        Dim frame As New System.Windows.Threading.DispatcherFrame
        AddHandler viewModel.View.Closed, Sub() frame.Continue = False
        System.Windows.Threading.Dispatcher.PushFrame(frame)
    End Sub

End Module
