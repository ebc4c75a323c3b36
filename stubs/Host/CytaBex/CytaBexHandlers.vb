' Stand-in for the main analysis program's API (the program is not in this repository): the
' members that the load-optimisation plug-in 016_CytaBex calls and the host's base handlers
' (../Handlers.vb) do not serve. Load cases are the model's cases; a case's loads are its load
' patterns with their scale factors, so every "analysis" is the linear superposition of the unit
' responses that the model file gives per pattern. Settings of nonlinear and staged cases that the
' stand-in does not analyse (solution control, results saved, ...) are kept per case, so a copy of a
' case carries them.

Partial Public Class Handlers
    ''' <summary>case -> setting -> the values of its last Set call.</summary>
    Private ReadOnly m_CaseSettings As New Dictionary(Of String, Dictionary(Of String, Object()))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Staged cases: case -> stage definitions and the operations of each stage.</summary>
    Private ReadOnly m_Stages As New Dictionary(Of String, StagedCase)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Cases whose run flag is off.</summary>
    Private ReadOnly m_NotRun As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Private Class StagedCase
        Public Duration As Integer() = {}
        Public Output As Boolean() = {}
        Public OutputName As String() = {}
        Public Comment As String() = {}
        ''' <summary>stage (1-based) -> Operation, ObjectType, ObjectName, Age, MyType, MyName, ScaleFactor arrays.</summary>
        Public ReadOnly Data As New Dictionary(Of Integer, Object())
    End Class

    ' ---- helpers ----

    ''' <summary>Creates (or resets) a case of the given type with no loads.</summary>
    Private Function SetCase(ByVal name As String, ByVal caseType As String) As Integer
        Dim c = Model.FindCase(name)
        If c Is Nothing Then
            c = New HostModel.LoadCase With {.Name = name, .CaseType = caseType}
            Model.Cases.Add(c)
        Else
            c.CaseType = caseType
            c.Patterns.Clear()
        End If
        m_CaseSettings.Remove(name)
        m_Stages.Remove(name)
        Return 0
    End Function

    ''' <summary>Name, ByRef NumberItems, ByRef LoadType(), ByRef LoadName(), ByRef SF().</summary>
    Private Function GetLoads(ByVal a As Object()) As Integer
        Dim c = Model.FindCase(CStr(a(0)))
        If c Is Nothing Then Return 1
        a(1) = c.Patterns.Count
        ' Every item is reported with type "Load". The real API can also list acceleration loads
        ' as "Accel", but cases here cannot hold them because SetLoads turns down any other type.
        a(2) = Enumerable.Repeat("Load", c.Patterns.Count).ToArray
        a(3) = c.Patterns.ConvertAll(Function(p) p.Key).ToArray
        a(4) = c.Patterns.ConvertAll(Function(p) p.Value).ToArray
        Return 0
    End Function

    ''' <summary>Name, NumberLoads, LoadType(), LoadName(), SF(): the case's loads become these.</summary>
    Private Function SetLoads(ByVal a As Object()) As Integer
        Dim c = Model.FindCase(CStr(a(0)))
        If c Is Nothing Then Return 1
        Dim n = CInt(a(1))
        Dim types = DirectCast(a(2), String())
        Dim names = DirectCast(a(3), String())
        Dim sf = DirectCast(a(4), Double())
        c.Patterns.Clear()
        For i = 0 To n - 1
            ' An item whose type is not "Load" makes the call return 1. The real API also accepts
            ' "Accel" items, so a caller that passes acceleration loads gets a failure here and
            ' not on the real program.
            If Not String.Equals(types(i), "Load", StringComparison.OrdinalIgnoreCase) OrElse Not Model.Patterns.ContainsKey(names(i)) Then Return 1
            c.Patterns.Add(New KeyValuePair(Of String, Double)(names(i), sf(i)))
        Next
        Return 0
    End Function

    ''' <summary>Set&lt;setting&gt;(Name, values...): keeps the values for the case.</summary>
    Private Function SetSetting(ByVal setting As String, ByVal a As Object()) As Integer
        Dim name = CStr(a(0))
        If Model.FindCase(name) Is Nothing Then Return 1
        If Not m_CaseSettings.ContainsKey(name) Then m_CaseSettings(name) = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
        m_CaseSettings(name)(setting) = a.Skip(1).ToArray
        Return 0
    End Function

    ''' <summary>Get&lt;setting&gt;(Name, ByRef values...): the values last set; the defaults the caller passed otherwise.</summary>
    Private Function GetSetting(ByVal setting As String, ByVal a As Object()) As Integer
        Dim name = CStr(a(0))
        If Model.FindCase(name) Is Nothing Then Return 1
        Dim values As Object() = Nothing
        ' A setting that was never set leaves the caller's ByRef values as they came in. The real
        ' API returns the case's own default settings in that case.
        If m_CaseSettings.ContainsKey(name) AndAlso m_CaseSettings(name).TryGetValue(setting, values) Then
            For i = 0 To Math.Min(values.Length, a.Length - 1) - 1
                If values(i) IsNot Nothing Then a(i + 1) = values(i)
            Next
        End If
        Return 0
    End Function

    ''' <summary>A staged case's loads are the load operations (3, 4) of all its stages.</summary>
    Private Sub UpdateStagedLoads(ByVal name As String)
        Dim c = Model.FindCase(name)
        c.Patterns.Clear()
        For Each st In m_Stages(name).Data.Values
            Dim operation = DirectCast(st(0), Integer())
            Dim myType = DirectCast(st(4), String())
            Dim myName = DirectCast(st(5), String())
            Dim sf = DirectCast(st(6), Double())
            For i = 0 To operation.Length - 1
                ' Each load operation adds its pattern and scale factor for the whole model,
                ' whatever ObjectType and ObjectName it names. In the real staged analysis, the
                ' pattern is applied only to the named objects or group, stage by stage, and
                ' operation 3 loads only the objects added in that stage.
                If (operation(i) = 3 OrElse operation(i) = 4) AndAlso String.Equals(myType(i), "Load", StringComparison.OrdinalIgnoreCase) Then
                    c.Patterns.Add(New KeyValuePair(Of String, Double)(myName(i), sf(i)))
                End If
            Next
        Next
    End Sub

    ' ---- model root and file ----

    ''' <summary>FileName: the model is written as a model file of the stand-in's format.</summary>
    Public Function File_Save(ByVal a As Object()) As Object
        Dim target = If(a.Length > 0 AndAlso Not String.IsNullOrEmpty(CStr(a(0))), CStr(a(0)), Model.FileName)
        If String.IsNullOrEmpty(IO.Path.GetExtension(target)) Then target &= ".txt"
        target = IO.Path.GetFullPath(target)
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Using w As New IO.StreamWriter(target)
            w.WriteLine("UNITS " & Model.Units)
            For Each j In Model.Joints
                w.WriteLine(String.Format(inv, "JOINT {0} {1} {2} {3}", j.Name, j.X, j.Y, j.Z))
            Next
            For Each f In Model.Frames
                w.WriteLine("FRAME {0} {1} {2} {3}", f.Name, f.PointI, f.PointJ, f.Section)
            Next
            For Each p In Model.Patterns
                w.WriteLine("PATTERN {0} {1}", p.Key, p.Value)
            Next
            For Each c In Model.Cases
                w.WriteLine("CASE {0} {1}{2}", c.Name, c.CaseType, String.Concat(c.Patterns.ConvertAll(Function(p) String.Format(inv, " {0} {1}", p.Key, p.Value))))
            Next
            For Each unit In {New KeyValuePair(Of String, Dictionary(Of String, Dictionary(Of String, Double())))("DISPL", Model.UnitDispl),
                              New KeyValuePair(Of String, Dictionary(Of String, Dictionary(Of String, Double())))("REACT", Model.UnitReact)}
                For Each p In unit.Value
                    For Each item In p.Value
                        w.WriteLine(String.Format(inv, "{0} {1} {2} {3}", unit.Key, p.Key, item.Key, String.Join(" ", item.Value.Select(Function(v) v.ToString("R", inv)))))
                    Next
                Next
            Next
            For Each p In Model.UnitForce
                For Each fr In p.Value
                    For Each st In fr.Value
                        w.WriteLine(String.Format(inv, "FORCE {0} {1} {2} {3}", p.Key, fr.Key, st.Key, String.Join(" ", st.Value.Select(Function(v) v.ToString("R", inv)))))
                    Next
                Next
            Next
        End Using
        Model.FileName = target
        Return 0
    End Function

    ' ---- objects: the model's joints and frames (their names serve as GUIDs); it holds no cables,
    ' tendons, links, generalised displacements or bridges ----

    Public Function PointObj_GetGUID(ByVal a As Object()) As Object
        If Model.FindJoint(CStr(a(0))) Is Nothing Then Return 1
        a(1) = CStr(a(0))
        Return 0
    End Function

    Public Function FrameObj_GetGUID(ByVal a As Object()) As Object
        If Model.FindFrame(CStr(a(0))) Is Nothing Then Return 1
        a(1) = CStr(a(0))
        Return 0
    End Function

    Public Function CableObj_Count(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function TendonObj_Count(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function LinkObj_Count(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function GDispl_Count(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function BridgeObj_Count(ByVal a As Object()) As Object
        Return 0
    End Function

    Private Shared Function NoNames(ByVal a As Object()) As Integer
        a(0) = 0
        a(1) = New String() {}
        Return 0
    End Function

    Public Function CableObj_GetNameList(ByVal a As Object()) As Object
        Return NoNames(a)
    End Function

    Public Function TendonObj_GetNameList(ByVal a As Object()) As Object
        Return NoNames(a)
    End Function

    Public Function LinkObj_GetNameList(ByVal a As Object()) As Object
        Return NoNames(a)
    End Function

    Public Function GDispl_GetNameList(ByVal a As Object()) As Object
        Return NoNames(a)
    End Function

    Public Function BridgeObj_GetNameList(ByVal a As Object()) As Object
        Return NoNames(a)
    End Function

    Public Function CableObj_GetGUID(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function TendonObj_GetGUID(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function LinkObj_GetGUID(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function GDispl_GetTypeOAPI(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function BridgeAdvancedSuper_CountSuperCut(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function BridgeAdvancedSuper_GetSuperCutLocation(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function Results_LinkForce(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function Results_LinkDeformation(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function Results_GeneralizedDispl(ByVal a As Object()) As Object
        Return 1
    End Function

    Public Function Results_BridgeSuperCutForces(ByVal a As Object()) As Object
        Return 1
    End Function

    ' ---- load cases ----

    ''' <summary>Name, ByRef CaseType, ByRef SubType (nonlinear static: 1 plain, 2 staged), ByRef DesignType, ByRef DesignTypeOption, ByRef Auto.</summary>
    Public Function LoadCases_GetTypeOAPI_1(ByVal a As Object()) As Object
        Dim c = Model.FindCase(CStr(a(0)))
        If c Is Nothing Then Return 1
        a(1) = [Enum].Parse(a(1).GetType, c.CaseType, True)
        a(2) = If(m_Stages.ContainsKey(c.Name), 2, 1)
        If c.Patterns.Count > 0 AndAlso Model.Patterns.ContainsKey(c.Patterns(0).Key) AndAlso [Enum].IsDefined(a(3).GetType, Model.Patterns(c.Patterns(0).Key)) Then
            a(3) = [Enum].Parse(a(3).GetType, Model.Patterns(c.Patterns(0).Key), True)
        End If
        ' DesignTypeOption and Auto are always 0 here, so every case reads as having a
        ' program-determined design type and as not auto-created, whatever it would be in the real
        ' program.
        a(4) = 0
        a(5) = 0
        Return 0
    End Function

    Public Function LoadCases_StaticLinear_SetCase(ByVal a As Object()) As Object
        Return SetCase(CStr(a(0)), "LinearStatic")
    End Function

    Public Function LoadCases_StaticLinear_GetLoads(ByVal a As Object()) As Object
        Return GetLoads(a)
    End Function

    Public Function LoadCases_StaticLinear_SetLoads(ByVal a As Object()) As Object
        Return SetLoads(a)
    End Function

    Public Function LoadCases_StaticLinear_GetInitialCase(ByVal a As Object()) As Object
        Return GetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticLinear_SetInitialCase(ByVal a As Object()) As Object
        Return SetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetCase(ByVal a As Object()) As Object
        Return SetCase(CStr(a(0)), "NonlinearStatic")
    End Function

    Public Function LoadCases_StaticNonlinear_GetLoads(ByVal a As Object()) As Object
        Return GetLoads(a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetLoads(ByVal a As Object()) As Object
        Return SetLoads(a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetGeometricNonlinearity(ByVal a As Object()) As Object
        Return GetSetting("GeometricNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetGeometricNonlinearity(ByVal a As Object()) As Object
        Return SetSetting("GeometricNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetHingeUnloading(ByVal a As Object()) As Object
        Return GetSetting("HingeUnloading", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetHingeUnloading(ByVal a As Object()) As Object
        Return SetSetting("HingeUnloading", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetInitialCase(ByVal a As Object()) As Object
        Return GetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetInitialCase(ByVal a As Object()) As Object
        Return SetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetLoadApplication(ByVal a As Object()) As Object
        Return GetSetting("LoadApplication", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetLoadApplication(ByVal a As Object()) As Object
        Return SetSetting("LoadApplication", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetModalCase(ByVal a As Object()) As Object
        Return GetSetting("ModalCase", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetModalCase(ByVal a As Object()) As Object
        Return SetSetting("ModalCase", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetResultsSaved(ByVal a As Object()) As Object
        Return GetSetting("ResultsSaved", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetResultsSaved(ByVal a As Object()) As Object
        Return SetSetting("ResultsSaved", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetSolControlParameters(ByVal a As Object()) As Object
        Return GetSetting("SolControlParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetSolControlParameters(ByVal a As Object()) As Object
        Return SetSetting("SolControlParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinear_GetTargetForceParameters(ByVal a As Object()) As Object
        Return GetSetting("TargetForceParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinear_SetTargetForceParameters(ByVal a As Object()) As Object
        Return SetSetting("TargetForceParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetCase(ByVal a As Object()) As Object
        SetCase(CStr(a(0)), "NonlinearStatic")
        m_Stages(CStr(a(0))) = New StagedCase
        Return 0
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetGeometricNonlinearity(ByVal a As Object()) As Object
        Return GetSetting("GeometricNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetGeometricNonlinearity(ByVal a As Object()) As Object
        Return SetSetting("GeometricNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetHingeUnloading(ByVal a As Object()) As Object
        Return GetSetting("HingeUnloading", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetHingeUnloading(ByVal a As Object()) As Object
        Return SetSetting("HingeUnloading", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetInitialCase(ByVal a As Object()) As Object
        Return GetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetInitialCase(ByVal a As Object()) As Object
        Return SetSetting("InitialCase", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetMaterialNonlinearity(ByVal a As Object()) As Object
        Return GetSetting("MaterialNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetMaterialNonlinearity(ByVal a As Object()) As Object
        Return SetSetting("MaterialNonlinearity", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetResultsSaved(ByVal a As Object()) As Object
        Return GetSetting("ResultsSaved", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetResultsSaved(ByVal a As Object()) As Object
        Return SetSetting("ResultsSaved", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetSolControlParameters(ByVal a As Object()) As Object
        Return GetSetting("SolControlParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetSolControlParameters(ByVal a As Object()) As Object
        Return SetSetting("SolControlParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_GetTargetForceParameters(ByVal a As Object()) As Object
        Return GetSetting("TargetForceParameters", a)
    End Function

    Public Function LoadCases_StaticNonlinearStaged_SetTargetForceParameters(ByVal a As Object()) As Object
        Return SetSetting("TargetForceParameters", a)
    End Function

    ''' <summary>Name, ByRef NumberStages, ByRef Duration(), ByRef Output(), ByRef OutputName(), ByRef Comment().</summary>
    Public Function LoadCases_StaticNonlinearStaged_GetStageDefinitions_1(ByVal a As Object()) As Object
        If Not m_Stages.ContainsKey(CStr(a(0))) Then Return 1
        Dim s = m_Stages(CStr(a(0)))
        a(1) = s.Duration.Length
        a(2) = s.Duration.Clone
        a(3) = s.Output.Clone
        a(4) = s.OutputName.Clone
        a(5) = s.Comment.Clone
        Return 0
    End Function

    ''' <summary>Name, NumberStages, Duration(), Output(), OutputName(), Comment().</summary>
    Public Function LoadCases_StaticNonlinearStaged_SetStageDefinitions_1(ByVal a As Object()) As Object
        If Not m_Stages.ContainsKey(CStr(a(0))) Then Return 1
        Dim s = m_Stages(CStr(a(0)))
        Dim n = CInt(a(1))
        s.Duration = DirectCast(a(2), Integer()).Take(n).ToArray
        s.Output = DirectCast(a(3), Boolean()).Take(n).ToArray
        s.OutputName = DirectCast(a(4), String()).Take(n).ToArray
        s.Comment = DirectCast(a(5), String()).Take(n).ToArray
        s.Data.Clear()
        UpdateStagedLoads(CStr(a(0)))
        Return 0
    End Function

    ''' <summary>Name, Stage, ByRef NumberOperations, ByRef Operation(), ObjectType(), ObjectName(), Age(), MyType(), MyName(), SF().</summary>
    Public Function LoadCases_StaticNonlinearStaged_GetStageData_1(ByVal a As Object()) As Object
        If Not m_Stages.ContainsKey(CStr(a(0))) Then Return 1
        Dim s = m_Stages(CStr(a(0)))
        Dim stage = CInt(a(1))
        If stage < 1 OrElse stage > s.Duration.Length Then Return 1
        Dim d As Object() = Nothing
        If Not s.Data.TryGetValue(stage, d) Then d = New Object() {New Integer() {}, New String() {}, New String() {}, New Integer() {}, New String() {}, New String() {}, New Double() {}}
        a(2) = DirectCast(d(0), Integer()).Length
        For i = 0 To 6
            a(3 + i) = DirectCast(d(i), Array).Clone
        Next
        Return 0
    End Function

    ''' <summary>Name, Stage, NumberOperations, Operation(), ObjectType(), ObjectName(), Age(), MyType(), MyName(), SF().</summary>
    Public Function LoadCases_StaticNonlinearStaged_SetStageData_1(ByVal a As Object()) As Object
        If Not m_Stages.ContainsKey(CStr(a(0))) Then Return 1
        Dim s = m_Stages(CStr(a(0)))
        Dim stage = CInt(a(1))
        If stage < 1 OrElse stage > s.Duration.Length Then Return 1
        Dim n = CInt(a(2))
        s.Data(stage) = New Object() {
            DirectCast(a(3), Integer()).Take(n).ToArray, DirectCast(a(4), String()).Take(n).ToArray,
            DirectCast(a(5), String()).Take(n).ToArray, DirectCast(a(6), Integer()).Take(n).ToArray,
            DirectCast(a(7), String()).Take(n).ToArray, DirectCast(a(8), String()).Take(n).ToArray,
            DirectCast(a(9), Double()).Take(n).ToArray}
        UpdateStagedLoads(CStr(a(0)))
        Return 0
    End Function

    ' ---- analysis ----

    ''' <summary>Name, Run, All: with All every case takes the flag.</summary>
    Public Function Analyze_SetRunCaseFlag(ByVal a As Object()) As Object
        If a.Length > 2 AndAlso CBool(a(2)) Then
            m_NotRun.Clear()
            If Not CBool(a(1)) Then Model.Cases.ForEach(Sub(c) m_NotRun.Add(c.Name))
            Return 0
        End If
        If Model.FindCase(CStr(a(0))) Is Nothing Then Return 1
        If CBool(a(1)) Then m_NotRun.Remove(CStr(a(0))) Else m_NotRun.Add(CStr(a(0)))
        Return 0
    End Function

    ''' <summary>
    ''' ByRef NumberItems, ByRef CaseName(), ByRef Status(): results are superposed on demand, so a
    ''' case set to run is finished (4); one that is not is not run (1).
    ''' </summary>
    Public Function Analyze_GetCaseStatus(ByVal a As Object()) As Object
        a(0) = Model.Cases.Count
        a(1) = Model.Cases.ConvertAll(Function(c) c.Name).ToArray
        ' The status comes only from the run flag, so a case reads as finished (4) before any
        ' analysis has run. The real program reports 4 only once an analysis has run the case, and
        ' it can also report 2 (could not start) or 3 (not finished), which this stub never gives.
        a(2) = Model.Cases.ConvertAll(Function(c) If(m_NotRun.Contains(c.Name), 1, 4)).ToArray
        Return 0
    End Function

    Private m_OptionNLStatic As Integer = 3

    ''' <summary>Nonlinear static output option (1 envelopes, 2 step-by-step, 3 last step); superposition gives one result per case in each.</summary>
    Public Function Results_Setup_SetOptionNLStatic(ByVal a As Object()) As Object
        If CInt(a(0)) < 1 OrElse CInt(a(0)) > 3 Then Return 1
        m_OptionNLStatic = CInt(a(0))
        Return 0
    End Function
End Class
