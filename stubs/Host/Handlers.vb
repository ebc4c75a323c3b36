' Stand-in for the main analysis program's API (the program is not in this repository): the
' handlers that ApiProxy dispatches to by name, <path>_<member>(args) — see ApiProxy.vb. Each
' part adds its own handlers in stubs/Host/<Part>/ as another "Partial Public Class Handlers".
' Return values follow the API: 0 for success, nonzero for failure.

Partial Public Class Handlers
    Private ReadOnly m_App As HostApp
    Private ReadOnly m_SelectedCases As New List(Of String)
    Private m_OutputAll As Boolean = True
    Private m_FunctionFolder As String = ""
    Private m_SteelCode As String = ""

    Public Sub New(ByVal app As HostApp)
        m_App = app
    End Sub

    Public ReadOnly Property Model As HostModel
        Get
            Return m_App.Model
        End Get
    End Property

    ' ---- application object (cOAPI) ----

    ''' <summary>
    ''' The API version the stand-in implements: the highest that the libraries' wrappers ask for
    ''' (BelvoTec checks members against it), so no called member is refused as too new.
    ''' </summary>
    Public Function OAPI_GetOAPIVersionNumber(ByVal a As Object()) As Object
        Return 2.009
    End Function

    Public Function OAPI_ApplicationStart(ByVal a As Object()) As Object
        Model.Units = a(0).ToString
        Return 0
    End Function

    Public Function OAPI_ApplicationExit(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function OAPI_Visible(ByVal a As Object()) As Object
        Return False
    End Function

    ' ---- model root (cSapModel) ----

    Public Function SapModel_InitializeNewModel(ByVal a As Object()) As Object
        Model.Joints.Clear()
        Model.Frames.Clear()
        Model.Patterns.Clear()
        Model.Cases.Clear()
        Model.UnitDispl.Clear()
        Model.UnitReact.Clear()
        Model.UnitForce.Clear()
        If a.Length > 0 AndAlso a(0) IsNot Nothing Then Model.Units = a(0).ToString
        Return 0
    End Function

    Public Function SapModel_GetPresentUnits(ByVal a As Object()) As Object
        Return Model.Units
    End Function

    Public Function SapModel_GetDatabaseUnits(ByVal a As Object()) As Object
        Return Model.Units
    End Function

    Public Function SapModel_SetPresentUnits(ByVal a As Object()) As Object
        Model.Units = a(0).ToString
        Return 0
    End Function

    Public Function SapModel_GetMergeTol(ByVal a As Object()) As Object
        a(0) = Model.MergeTol
        Return 0
    End Function

    Public Function SapModel_GetModelFilename(ByVal a As Object()) As Object
        Dim includePath = a.Length = 0 OrElse CBool(a(0))
        Return If(includePath, Model.FileName, IO.Path.GetFileName(Model.FileName))
    End Function

    Public Function SapModel_GetModelFilepath(ByVal a As Object()) As Object
        Return IO.Path.GetDirectoryName(Model.FileName)
    End Function

    ' ---- options and steel design ----

    Public Function Options_SetDefaultFunctionFolder(ByVal a As Object()) As Object
        m_FunctionFolder = CStr(a(0))
        Return 0
    End Function

    Public Function Options_GetDefaultFunctionFolder(ByVal a As Object()) As Object
        a(0) = m_FunctionFolder
        Return 0
    End Function

    Public Function DesignSteel_SetCode(ByVal a As Object()) As Object
        m_SteelCode = CStr(a(0))
        Return 0
    End Function

    Public Function DesignSteel_GetCode(ByVal a As Object()) As Object
        a(0) = m_SteelCode
        Return 0
    End Function

    ' ---- frames (cFrameObj) ----

    ''' <summary>XI YI ZI XJ YJ ZJ, ByRef Name, PropName, UserName, CSys: like the program, refused on a section that the model does not hold.</summary>
    Public Function FrameObj_AddByCoord(ByVal a As Object()) As Object
        If Not FrameSectionExists(a(7)) Then Return 1
        Dim pi = Model.JointAt(CDbl(a(0)), CDbl(a(1)), CDbl(a(2)))
        Dim pj = Model.JointAt(CDbl(a(3)), CDbl(a(4)), CDbl(a(5)))
        Return AddFrame(pi.Name, pj.Name, a, 6, CStr(a(7)), CStr(a(8)))
    End Function

    ''' <summary>Point1, Point2, ByRef Name, PropName, UserName.</summary>
    Public Function FrameObj_AddByPoint(ByVal a As Object()) As Object
        If Model.FindJoint(CStr(a(0))) Is Nothing OrElse Model.FindJoint(CStr(a(1))) Is Nothing OrElse Not FrameSectionExists(a(3)) Then Return 1
        Return AddFrame(CStr(a(0)), CStr(a(1)), a, 2, CStr(a(3)), CStr(a(4)))
    End Function

    ''' <summary>A section of the model file (HostModel.Sections, "Default" among them) or one added through PropFrame.</summary>
    Private Function FrameSectionExists(ByVal prop As Object) As Boolean
        Return Model.Sections.Contains(CStr(prop)) OrElse Found.Sections.ContainsKey(If(CStr(prop), ""))
    End Function

    Private Function AddFrame(ByVal pi As String, ByVal pj As String, ByVal a As Object(), ByVal nameIndex As Integer, ByVal prop As String, ByVal userName As String) As Integer
        Dim name = userName
        If String.IsNullOrEmpty(name) Then
            name = HostModel.NextName(Model.Frames.ConvertAll(Function(f) f.Name))
        ElseIf Model.FindFrame(name) IsNot Nothing Then
            Return 1
        End If
        Model.Frames.Add(New HostModel.Frame With {.Name = name, .PointI = pi, .PointJ = pj, .Section = prop})
        a(nameIndex) = name
        Return 0
    End Function

    ''' <summary>Name, ByRef Point1, ByRef Point2.</summary>
    Public Function FrameObj_GetPoints(ByVal a As Object()) As Object
        Dim f = Model.FindFrame(CStr(a(0)))
        If f Is Nothing Then Return 1
        a(1) = f.PointI
        a(2) = f.PointJ
        Return 0
    End Function

    Public Function FrameObj_GetNameList(ByVal a As Object()) As Object
        a(0) = Model.Frames.Count
        a(1) = Model.Frames.ConvertAll(Function(f) f.Name).ToArray
        Return 0
    End Function

    Public Function FrameObj_Count(ByVal a As Object()) As Object
        Return Model.Frames.Count
    End Function

    ' ---- joints (cPointObj) ----

    ''' <summary>X Y Z, ByRef Name, UserName, CSys, MergeOff, MergeNumber.</summary>
    Public Function PointObj_AddCartesian(ByVal a As Object()) As Object
        Dim userName = If(a.Length > 4, CStr(a(4)), "")
        Dim j As HostModel.Joint
        If String.IsNullOrEmpty(userName) Then
            j = Model.JointAt(CDbl(a(0)), CDbl(a(1)), CDbl(a(2)))
        ElseIf Model.FindJoint(userName) IsNot Nothing Then
            Return 1
        Else
            j = Model.AddJoint(userName, CDbl(a(0)), CDbl(a(1)), CDbl(a(2)))
        End If
        a(3) = j.Name
        Return 0
    End Function

    ''' <summary>Name, ByRef X, ByRef Y, ByRef Z, CSys.</summary>
    Public Function PointObj_GetCoordCartesian(ByVal a As Object()) As Object
        Dim j = Model.FindJoint(CStr(a(0)))
        If j Is Nothing Then Return 1
        a(1) = j.X
        a(2) = j.Y
        a(3) = j.Z
        Return 0
    End Function

    Public Function PointObj_GetNameList(ByVal a As Object()) As Object
        a(0) = Model.Joints.Count
        a(1) = Model.Joints.ConvertAll(Function(j) j.Name).ToArray
        Return 0
    End Function

    Public Function PointObj_Count(ByVal a As Object()) As Object
        Return Model.Joints.Count
    End Function

    ' ---- load patterns and cases ----

    Public Function LoadPatterns_GetNameList(ByVal a As Object()) As Object
        a(0) = Model.Patterns.Count
        a(1) = Model.Patterns.Keys.ToArray
        Return 0
    End Function

    ''' <summary>Name, MyType, SelfWTMultiplier, AddAnalysisCase (a linear static case of the pattern).</summary>
    Public Function LoadPatterns_Add(ByVal a As Object()) As Object
        Dim name = CStr(a(0))
        If Model.Patterns.ContainsKey(name) Then Return 1
        Model.Patterns(name) = a(1).ToString
        If a.Length < 4 OrElse CBool(a(3)) Then
            Dim c As New HostModel.LoadCase With {.Name = name, .CaseType = "LinearStatic"}
            c.Patterns.Add(New KeyValuePair(Of String, Double)(name, 1.0))
            Model.Cases.Add(c)
        End If
        Return 0
    End Function

    ''' <summary>ByRef NumberNames, ByRef MyName(), CaseType (0 = all).</summary>
    Public Function LoadCases_GetNameList(ByVal a As Object()) As Object
        Dim all = a.Length < 3 OrElse a(2) Is Nothing OrElse Convert.ToInt32(a(2)) = 0
        Dim names = Model.Cases.FindAll(Function(c) all OrElse String.Equals(c.CaseType, a(2).ToString, StringComparison.OrdinalIgnoreCase)).ConvertAll(Function(c) c.Name)
        a(0) = names.Count
        a(1) = names.ToArray
        Return 0
    End Function

    ' ---- analysis and results ----

    Public Function Analyze_RunAnalysis(ByVal a As Object()) As Object
        Return 0
    End Function

    Public Function Results_Setup_DeselectAllCasesAndCombosForOutput(ByVal a As Object()) As Object
        m_SelectedCases.Clear()
        m_OutputAll = False
        Return 0
    End Function

    ''' <summary>Name, Selected.</summary>
    Public Function Results_Setup_SetCaseSelectedForOutput(ByVal a As Object()) As Object
        Dim name = CStr(a(0))
        If Model.FindCase(name) Is Nothing Then Return 1
        m_SelectedCases.RemoveAll(Function(s) String.Equals(s, name, StringComparison.OrdinalIgnoreCase))
        If a.Length < 2 OrElse CBool(a(1)) Then m_SelectedCases.Add(name)
        Return 0
    End Function

    Private Function OutputCases() As List(Of HostModel.LoadCase)
        If m_OutputAll Then Return New List(Of HostModel.LoadCase)(Model.Cases)
        Return Model.Cases.FindAll(Function(c) m_SelectedCases.Exists(Function(s) String.Equals(s, c.Name, StringComparison.OrdinalIgnoreCase)))
    End Function

    ''' <summary>
    ''' Joint results of the output cases, superposed from the unit responses: Name, ItemTypeElm,
    ''' ByRef NumberResults, Obj(), Elm(), LoadCase(), StepType(), StepNum(), then six components.
    ''' </summary>
    Private Function JointResults(ByVal a As Object(), ByVal unit As Dictionary(Of String, Dictionary(Of String, Double()))) As Integer
        Dim joint = CStr(a(0))
        If Model.FindJoint(joint) Is Nothing Then Return 1
        Dim rows As New List(Of KeyValuePair(Of String, Double()))
        For Each c In OutputCases()
            Dim v = Model.Superpose(unit, c, joint)
            If v IsNot Nothing Then rows.Add(New KeyValuePair(Of String, Double())(c.Name, v))
        Next
        Dim n = rows.Count
        a(2) = n
        a(3) = Enumerable.Repeat(joint, n).ToArray
        a(4) = Enumerable.Repeat(joint, n).ToArray
        a(5) = rows.ConvertAll(Function(r) r.Key).ToArray
        a(6) = Enumerable.Repeat("", n).ToArray
        a(7) = New Double(n - 1) {}
        For k = 0 To 5
            Dim comp = k
            a(8 + k) = rows.ConvertAll(Function(r) r.Value(comp)).ToArray
        Next
        Return 0
    End Function

    Public Function Results_JointDispl(ByVal a As Object()) As Object
        Return JointResults(a, Model.UnitDispl)
    End Function

    Public Function Results_JointReact(ByVal a As Object()) As Object
        Return JointResults(a, Model.UnitReact)
    End Function

    ''' <summary>
    ''' Name, ItemTypeElm, ByRef NumberResults, Obj(), ObjSta(), Elm(), ElmSta(), LoadCase(),
    ''' StepType(), StepNum(), P(), V2(), V3(), T(), M2(), M3().
    ''' </summary>
    Public Function Results_FrameForce(ByVal a As Object()) As Object
        Dim frame = CStr(a(0))
        If Model.FindFrame(frame) Is Nothing Then Return 1
        Dim rows As New List(Of Tuple(Of String, Double, Double()))
        For Each c In OutputCases()
            For Each st In Model.SuperposeForces(c, frame)
                rows.Add(Tuple.Create(c.Name, st.Key, st.Value))
            Next
        Next
        Dim n = rows.Count
        a(2) = n
        a(3) = Enumerable.Repeat(frame, n).ToArray
        a(4) = rows.ConvertAll(Function(r) r.Item2).ToArray
        a(5) = Enumerable.Repeat(frame, n).ToArray
        a(6) = rows.ConvertAll(Function(r) r.Item2).ToArray
        a(7) = rows.ConvertAll(Function(r) r.Item1).ToArray
        a(8) = Enumerable.Repeat("", n).ToArray
        a(9) = New Double(n - 1) {}
        For k = 0 To 5
            Dim comp = k
            a(10 + k) = rows.ConvertAll(Function(r) r.Item3(comp)).ToArray
        Next
        Return 0
    End Function
End Class
