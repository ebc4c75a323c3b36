' Host stand-in (main program), part 017: the program's WPF dialogs (017_SAP2000UI). The program answers the
' dialogs' callbacks (CallBackDefinitions) from its model, takes the assignments they hand over, and starts a
' dialog by creating its view model, which shows the view modally. WPF does not run under Mono: start this on
' Windows (Host.exe model-file Dialogs GROUP).
Imports CSIMDIForm.SAP2000Form
Imports SAP2000UI
Imports ZENLELIX.Core.UI

Public Module SAP2000Dialogs

    ''' <summary>What the dialogs handed over to the program, one line each.</summary>
    Public ReadOnly Assignments As New List(Of String)

    ''' <summary>The layout lines of the bridge model (none until the Layout Lines dialog defines some).</summary>
    Private s_LayoutLines As S_BridgeLayout() = {Nothing}

    ''' <summary>
    ''' Connects the dialogs to the program: the licence check (always refused), the model's load patterns and
    ''' load cases, and the Assign/Edit/Display callbacks of the dialogs that Run starts.
    ''' </summary>
    Public Sub Connect(ByVal app As HostApp)
        Dim model As HostModel = app.Model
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
                                                  systems(1) = New COORDSYSTEMARRAY With {.csname = "GLOBAL", .alive = True}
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
        CallBackDefinitions.AssignLoadsCableGravity = Function(pattern, cSys, x, y, z, applyOption) Record("AssignLoadsCableGravity", patternNames(pattern - 1), cSys, x, y, z, applyOption)
        CallBackDefinitions.EditPointMerge = Function(tolerance) Record("EditPointMerge", tolerance)
        CallBackDefinitions.GetTendonObjectsExist = Function() False
        CallBackDefinitions.GetTendonTensionCompressionLimitAssignsExist = Function() False
        CallBackDefinitions.GetTendonMaterialTemperatureAssignsExist = Function() False
        CallBackDefinitions.GetTendonVehRespCompAssignsExist = Function() False
        CallBackDefinitions.DisplayMiscellaneousAssignsTendons = Function(assignmentType) Record("DisplayMiscellaneousAssignsTendons", assignmentType)
        CallBackDefinitions.GetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 n = UBound(s_LayoutLines)
                                                 lines = CType(s_LayoutLines.Clone(), S_BridgeLayout())
                                                 Return True
                                             End Function
        CallBackDefinitions.SetLayoutLines = Function(ByRef n As Integer, ByRef lines As S_BridgeLayout())
                                                 ReDim Preserve lines(n)
                                                 s_LayoutLines = CType(lines.Clone(), S_BridgeLayout())
                                                 Return Record("SetLayoutLines", n)
                                             End Function
        CallBackDefinitions.GetInitializedLayoutLine = Function(ByRef line As S_BridgeLayout)
                                                           line = New S_BridgeLayout
                                                           line.Initialize()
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
        CallBackDefinitions.GetBridgeMiscParameters = Function(ByRef p As S_BridgeMiscParameters) True
        CallBackDefinitions.OKToDeleteLayoutLine = Function(n As Integer, ByRef msg As String) True
    End Sub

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
    ''' Starts one dialog of a group (Assign, AssignLoads, Select, Display, Edit, LayoutLines) as the program does, on
    ''' an STA thread, and prints what it handed over; returns 0, or 1 for an unknown group.
    ''' </summary>
    Public Function Run(ByVal app As HostApp, ByVal group As String) As Integer
        Connect(app)
        Dim start As Func(Of Object)
        Select Case group
            Case "Assign" : start = Function() New AssignCableReverseConnectivityViewModel(eViewAction.ShowModal)
            Case "AssignLoads" : start = Function() New AssignLoadsCableGravityViewModel(eViewAction.ShowModal)
            Case "Select" : start = Function() New SelectLabelsViewModel(eViewAction.ShowModal)
            Case "Display" : start = Function() New DisplayMiscAssignsTendonObjectsViewModel(eViewAction.ShowModal)
            Case "Edit" : start = Function() New EditPointMergeViewModel(eViewAction.ShowModal)
            Case "LayoutLines" : start = Function() New LayoutLinesViewModel(eViewAction.ShowModal)
            Case Else
                Console.WriteLine("Unknown dialog group {0}", group)
                Return 1
        End Select
        Dim dialogThread As New Threading.Thread(Sub() start())
        dialogThread.SetApartmentState(Threading.ApartmentState.STA)
        dialogThread.Start()
        dialogThread.Join()
        For Each line In Assignments
            Console.WriteLine(line)
        Next
        Return 0
    End Function

End Module
