' Stand-in for the main analysis program's model members that the bridge-foundation entity calls
' (019's CBridgeFoundation.ApplyToSapModel through ModEntityFactory.PopulateSAPModel, and 010's
' MaterialsHandler and cSapModel): materials, frame and shell sections, frame springs, releases and
' groups, shells with area springs, joint restraints and springs, group definitions. Frames and
' joints go into the host model (HostModel.Frames / Joints); everything else is kept per model in
' FoundationData. Return values follow the API: 0 for success, nonzero for failure (as for a
' section or material that the model does not hold).

Imports System.Runtime.CompilerServices

''' <summary>What the host model holds for the foundation entity besides its joints and frames.</summary>
Public Class FoundationData
    Public Class Material
        Public Name As String
        Public MatType As Integer
        Public Grade As String
        Public GUID As String
    End Class

    Public Class Section
        Public Name As String
        Public PropType As Integer          ' eFramePropType: Box 6, Pipe 7, Rectangular 8, Circle 9, Variable (non-prismatic) 14
        Public Material As String
        Public T3, T2, Tw As Double
        Public StartSec, EndSec As String() ' non-prismatic: each segment's start and end sections
    End Class

    Public Class Spring
        Public Item As String
        Public Stiffness As Double
        Public LocalOneType As Integer      ' frames: 1 along the frame's axis, 2 in its 2-3 plane; areas: the face (-1 bottom, 1 to 4 edges)
        Public Angle As Double
    End Class

    Public Class Area
        Public Name As String
        Public Joints As String()
        Public Prop As String
    End Class

    Public ReadOnly Materials As New List(Of Material)
    Public ReadOnly Sections As New Dictionary(Of String, Section)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly ShellSections As New Dictionary(Of String, Double())(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly ShellMaterials As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly FrameSprings As New List(Of Spring)
    Public ReadOnly Releases As New Dictionary(Of String, Boolean())(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Areas As New List(Of Area)
    Public ReadOnly AreaSprings As New List(Of Spring)
    Public ReadOnly Restraints As New Dictionary(Of String, Boolean())(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly JointSprings As New Dictionary(Of String, Double())(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Members by type and name ("Frame 4", "Area 4").</summary>
    Public ReadOnly Groups As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly BridgeFlags As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>A new model holds the program's default concrete material, as the program's new models do.</summary>
    Public Sub New()
        Materials.Add(New Material With {.Name = "4000Psi", .MatType = SAP2000v20.eMatType.Concrete, .Grade = "f'c 4000 psi", .GUID = Guid.NewGuid().ToString()})
    End Sub

    Private Shared ReadOnly s_Data As New ConditionalWeakTable(Of HostModel, FoundationData)

    ''' <summary>The foundation data of a host model.</summary>
    Public Shared Function [Of](ByVal model As HostModel) As FoundationData
        Return s_Data.GetValue(model, Function(m) New FoundationData)
    End Function

    Public Sub AddToGroup(ByVal group As String, ByVal item As String)
        If Not Groups.ContainsKey(group) Then Groups(group) = New List(Of String)
        If Not Groups(group).Contains(item) Then Groups(group).Add(item)
    End Sub
End Class

Partial Public Class Handlers

    Public ReadOnly Property Found As FoundationData
        Get
            Return FoundationData.Of(Model)
        End Get
    End Property

    ''' <summary>Writes a ByRef enum result in the caller's enum type (the proxy returns it as typed).</summary>
    Private Shared Sub SetEnumOut(ByVal a As Object(), ByVal i As Integer, ByVal value As Integer)
        If a(i) IsNot Nothing AndAlso a(i).GetType().IsEnum Then a(i) = [Enum].ToObject(a(i).GetType(), value) Else a(i) = value
    End Sub

    Private Shared Function Arg(ByVal a As Object(), ByVal i As Integer, ByVal defaultValue As Object) As Object
        If a.Length > i AndAlso a(i) IsNot Nothing Then Return a(i)
        Return defaultValue
    End Function

    ' ---- model root ----

    ''' <summary>A blank model: no objects, sections or assignments; the materials stay.</summary>
    Public Function File_NewBlank(ByVal a As Object()) As Object
        Model.Joints.Clear()
        Model.Frames.Clear()
        Found.Sections.Clear() : Found.ShellSections.Clear() : Found.ShellMaterials.Clear() : Found.FrameSprings.Clear() : Found.Releases.Clear() : Found.Areas.Clear()
        Found.AreaSprings.Clear() : Found.Restraints.Clear() : Found.JointSprings.Clear() : Found.Groups.Clear() : Found.BridgeFlags.Clear()
        Return 0
    End Function

    Public Function View_RefreshView(ByVal a As Object()) As Object
        Return 0
    End Function

    ''' <summary>Name, Color, then the "specified for" flags.</summary>
    Public Function GroupDef_SetGroup(ByVal a As Object()) As Object
        If Not Found.Groups.ContainsKey(CStr(a(0))) Then Found.Groups(CStr(a(0))) = New List(Of String)
        Return 0
    End Function

    ' ---- materials ----

    Private Function MaterialExists(ByVal name As Object) As Boolean
        Return Found.Materials.Exists(Function(m) String.Equals(m.Name, CStr(name), StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>ByRef Name, MatType, Region, Standard, Grade, UserName: the name is UserName, else the grade.</summary>
    Public Function PropMaterial_AddMaterial(ByVal a As Object()) As Object
        Dim name As String = CStr(Arg(a, 5, ""))
        If name = "" Then name = CStr(Arg(a, 4, ""))
        If name = "" Then Return 1
        If Not Found.Materials.Exists(Function(m) String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase)) Then
            Found.Materials.Add(New FoundationData.Material With {.Name = name, .MatType = CInt(Arg(a, 1, 0)), .Grade = CStr(Arg(a, 4, "")), .GUID = Guid.NewGuid().ToString()})
        End If
        a(0) = name
        Return 0
    End Function

    ''' <summary>ByRef NumberNames, ByRef MyName(), MatType (0: all).</summary>
    Public Function PropMaterial_GetNameList(ByVal a As Object()) As Object
        Dim t As Integer = CInt(Arg(a, 2, 0))
        Dim names = Found.Materials.FindAll(Function(m) t = 0 OrElse m.MatType = t).ConvertAll(Function(m) m.Name).ToArray
        a(0) = names.Length
        a(1) = names
        Return 0
    End Function

    ''' <summary>Name, ByRef MatType, ByRef Color, ByRef Notes, ByRef GUID.</summary>
    Public Function PropMaterial_GetMaterial(ByVal a As Object()) As Object
        Dim m = Found.Materials.Find(Function(x) String.Equals(x.Name, CStr(a(0)), StringComparison.OrdinalIgnoreCase))
        If m Is Nothing Then Return 1
        SetEnumOut(a, 1, m.MatType)
        If a.Length > 2 Then a(2) = -1
        If a.Length > 3 Then a(3) = ""
        If a.Length > 4 Then a(a.Length - 1) = m.GUID
        Return 0
    End Function

    ' ---- frame sections ----

    Private Function SetSection(ByVal name As String, ByVal propType As Integer, ByVal mat As String, ByVal t3 As Double, ByVal t2 As Double, ByVal tw As Double) As Integer
        If Not MaterialExists(mat) Then Return 1
        Found.Sections(name) = New FoundationData.Section With {.Name = name, .PropType = propType, .Material = mat, .T3 = t3, .T2 = t2, .Tw = tw}
        Return 0
    End Function

    Private Function GetSection(ByVal a As Object(), ByVal propType As Integer) As FoundationData.Section
        Dim s As FoundationData.Section = Nothing
        If Not Found.Sections.TryGetValue(CStr(a(0)), s) OrElse s.PropType <> propType Then Return Nothing
        a(1) = ""
        a(2) = s.Material
        Return s
    End Function

    Public Function PropFrame_GetNameList(ByVal a As Object()) As Object
        a(0) = Found.Sections.Count
        a(1) = Found.Sections.Keys.ToArray
        Return 0
    End Function

    ''' <summary>Name, ByRef PropType.</summary>
    Public Function PropFrame_GetTypeOAPI(ByVal a As Object()) As Object
        Dim s As FoundationData.Section = Nothing
        If Not Found.Sections.TryGetValue(CStr(a(0)), s) Then Return 1
        SetEnumOut(a, 1, s.PropType)
        Return 0
    End Function

    ''' <summary>Name, MatProp, T3, T2.</summary>
    Public Function PropFrame_SetRectangle(ByVal a As Object()) As Object
        Return SetSection(CStr(a(0)), SAP2000v20.eFramePropType.Rectangular, CStr(a(1)), CDbl(a(2)), CDbl(a(3)), 0)
    End Function

    ''' <summary>Name, MatProp, T3.</summary>
    Public Function PropFrame_SetCircle(ByVal a As Object()) As Object
        Return SetSection(CStr(a(0)), SAP2000v20.eFramePropType.Circle, CStr(a(1)), CDbl(a(2)), 0, 0)
    End Function

    ''' <summary>Name, MatProp, T3, TW.</summary>
    Public Function PropFrame_SetPipe(ByVal a As Object()) As Object
        Return SetSection(CStr(a(0)), SAP2000v20.eFramePropType.Pipe, CStr(a(1)), CDbl(a(2)), 0, CDbl(a(3)))
    End Function

    ''' <summary>Name, MatProp, T3, T2, TF, TW.</summary>
    Public Function PropFrame_SetTube(ByVal a As Object()) As Object
        Return SetSection(CStr(a(0)), SAP2000v20.eFramePropType.Box, CStr(a(1)), CDbl(a(2)), CDbl(a(3)), CDbl(a(5)))
    End Function

    ''' <summary>Name, NumberItems, StartSec(), EndSec(), MyLength(), MyType(), EI33(), EI22(): takes the first segment's start section, keeps the segments; refused where a segment's section is not held.</summary>
    Public Function PropFrame_SetNonPrismatic(ByVal a As Object()) As Object
        Dim startSec = TryCast(a(2), String()), endSec = TryCast(a(3), String())
        Dim first As FoundationData.Section = Nothing
        If startSec Is Nothing OrElse endSec Is Nothing OrElse startSec.Length = 0 OrElse Not Found.Sections.TryGetValue(startSec(0), first) Then Return 1
        If Not startSec.Concat(endSec).All(Function(n) Found.Sections.ContainsKey(If(n, ""))) Then Return 1
        Dim ret = SetSection(CStr(a(0)), SAP2000v20.eFramePropType.Variable, first.Material, first.T3, first.T2, first.Tw)
        If ret = 0 Then Found.Sections(CStr(a(0))).StartSec = startSec : Found.Sections(CStr(a(0))).EndSec = endSec
        Return ret
    End Function

    ''' <summary>Name, ByRef FileName, ByRef MatProp, ByRef T3, ByRef T2, ByRef Color, ByRef Notes, ByRef GUID.</summary>
    Public Function PropFrame_GetRectangle(ByVal a As Object()) As Object
        Dim s = GetSection(a, SAP2000v20.eFramePropType.Rectangular)
        If s Is Nothing Then Return 1
        a(3) = s.T3 : a(4) = s.T2
        Return 0
    End Function

    ''' <summary>Name, ByRef FileName, ByRef MatProp, ByRef T3, ByRef Color, ByRef Notes, ByRef GUID.</summary>
    Public Function PropFrame_GetCircle(ByVal a As Object()) As Object
        Dim s = GetSection(a, SAP2000v20.eFramePropType.Circle)
        If s Is Nothing Then Return 1
        a(3) = s.T3
        Return 0
    End Function

    ''' <summary>Name, ByRef FileName, ByRef MatProp, ByRef T3, ByRef TW, ...</summary>
    Public Function PropFrame_GetPipe(ByVal a As Object()) As Object
        Dim s = GetSection(a, SAP2000v20.eFramePropType.Pipe)
        If s Is Nothing Then Return 1
        a(3) = s.T3 : a(4) = s.Tw
        Return 0
    End Function

    ''' <summary>Name, ByRef FileName, ByRef MatProp, ByRef T3, ByRef T2, ByRef TF, ByRef TW, ...</summary>
    Public Function PropFrame_GetTube(ByVal a As Object()) As Object
        Dim s = GetSection(a, SAP2000v20.eFramePropType.Box)
        If s Is Nothing Then Return 1
        a(3) = s.T3 : a(4) = s.T2 : a(5) = s.Tw : a(6) = s.Tw
        Return 0
    End Function

    ''' <summary>Name, ShellType, MatProp, MatAng, Thickness, Bending.</summary>
    Public Function PropArea_SetShell(ByVal a As Object()) As Object
        If Not MaterialExists(a(2)) Then Return 1
        Found.ShellSections(CStr(a(0))) = New Double() {CDbl(a(1)), CDbl(a(4)), CDbl(a(5))}
        Found.ShellMaterials(CStr(a(0))) = CStr(a(2))
        Return 0
    End Function

    ' ---- frames ----

    Private Function FrameExists(ByVal name As Object) As Boolean
        Return Model.FindFrame(CStr(name)) IsNot Nothing
    End Function

    Public Function FrameObj_SetAutoMesh(ByVal a As Object()) As Object
        Return If(FrameExists(a(0)), 0, 1)
    End Function

    Public Function FrameObj_SetEndLengthOffset(ByVal a As Object()) As Object
        Return If(FrameExists(a(0)), 0, 1)
    End Function

    Public Function FrameObj_SetLocalAxes(ByVal a As Object()) As Object
        Return If(FrameExists(a(0)), 0, 1)
    End Function

    Public Function FrameObj_SetInsertionPoint(ByVal a As Object()) As Object
        Return If(FrameExists(a(0)), 0, 1)
    End Function

    ''' <summary>Name, II(), JJ(), StartValue(), EndValue(): kept as the twelve release flags.</summary>
    Public Function FrameObj_SetReleases(ByVal a As Object()) As Object
        If Not FrameExists(a(0)) Then Return 1
        Found.Releases(CStr(a(0))) = DirectCast(a(1), Boolean()).Concat(DirectCast(a(2), Boolean())).ToArray
        Return 0
    End Function

    ''' <summary>Name, MyType, S, SimpleSpringType, LinkProp, SpringLocalOneType, Dir, Plane23Angle, Vec(), Ang, Replace.</summary>
    Public Function FrameObj_SetSpring(ByVal a As Object()) As Object
        If Not FrameExists(a(0)) Then Return 1
        If CBool(Arg(a, 10, False)) Then Found.FrameSprings.RemoveAll(Function(s) String.Equals(s.Item, CStr(a(0)), StringComparison.OrdinalIgnoreCase))
        Found.FrameSprings.Add(New FoundationData.Spring With {.Item = CStr(a(0)), .Stiffness = CDbl(a(2)), .LocalOneType = CInt(a(5)), .Angle = CDbl(a(7))})
        Return 0
    End Function

    Public Function FrameObj_SetGroupAssign(ByVal a As Object()) As Object
        If Not FrameExists(a(0)) Then Return 1
        Found.AddToGroup(CStr(a(1)), "Frame " & CStr(a(0)))
        Return 0
    End Function

    Public Function FrameObj_SetBridgeObjectFoundationFlag(ByVal a As Object()) As Object
        If Not FrameExists(a(0)) Then Return 1
        Found.BridgeFlags(CStr(a(0))) = String.Format("{0} {1} {2} {3}", a(1), a(2), a(3), a(4))
        Return 0
    End Function

    ' ---- shells ----

    Private Function FindArea(ByVal name As Object) As FoundationData.Area
        Return Found.Areas.Find(Function(x) String.Equals(x.Name, CStr(name), StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>NumberPoints, X(), Y(), Z(), ByRef Name, PropName, UserName.</summary>
    Public Function AreaObj_AddByCoord(ByVal a As Object()) As Object
        Dim n As Integer = CInt(a(0))
        Dim x = DirectCast(a(1), Double()), y = DirectCast(a(2), Double()), z = DirectCast(a(3), Double())
        Dim prop As String = CStr(Arg(a, 5, "Default"))
        If n < 3 OrElse x.Length < n OrElse y.Length < n OrElse z.Length < n Then Return 1
        If prop <> "Default" AndAlso Not Found.ShellSections.ContainsKey(prop) Then Return 1
        Dim joints(n - 1) As String
        For i = 0 To n - 1
            joints(i) = Model.JointAt(x(i), y(i), z(i)).Name
        Next
        Dim name As String = CStr(Arg(a, 6, ""))
        If name = "" Then name = HostModel.NextName(Found.Areas.ConvertAll(Function(ar) ar.Name))
        If FindArea(name) IsNot Nothing Then Return 1
        Found.Areas.Add(New FoundationData.Area With {.Name = name, .Joints = joints, .Prop = prop})
        a(4) = name
        Return 0
    End Function

    Public Function AreaObj_Count(ByVal a As Object()) As Object
        Return Found.Areas.Count
    End Function

    Public Function AreaObj_SetProperty(ByVal a As Object()) As Object
        Dim ar = FindArea(a(0))
        If ar Is Nothing OrElse Not Found.ShellSections.ContainsKey(CStr(a(1))) Then Return 1
        ar.Prop = CStr(a(1))
        Return 0
    End Function

    ''' <summary>Name, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, Vec(), Ang, Replace.</summary>
    Public Function AreaObj_SetSpring(ByVal a As Object()) As Object
        If FindArea(a(0)) Is Nothing Then Return 1
        If CBool(Arg(a, 11, False)) Then Found.AreaSprings.RemoveAll(Function(s) String.Equals(s.Item, CStr(a(0)), StringComparison.OrdinalIgnoreCase))
        Found.AreaSprings.Add(New FoundationData.Spring With {.Item = CStr(a(0)), .Stiffness = CDbl(a(2)), .LocalOneType = CInt(a(5)), .Angle = CDbl(Arg(a, 10, 0.0))})
        Return 0
    End Function

    Public Function AreaObj_SetGroupAssign(ByVal a As Object()) As Object
        If FindArea(a(0)) Is Nothing Then Return 1
        Found.AddToGroup(CStr(a(1)), "Area " & CStr(a(0)))
        Return 0
    End Function

    Public Function AreaObj_SetBridgeObjectFoundationFlag(ByVal a As Object()) As Object
        If FindArea(a(0)) Is Nothing Then Return 1
        Found.BridgeFlags(CStr(a(0))) = String.Format("{0} {1} {2} {3}", a(1), a(2), a(3), a(4))
        Return 0
    End Function

    ' ---- joints ----

    ''' <summary>Name, Value() (U1 U2 U3 R1 R2 R3).</summary>
    Public Function PointObj_SetRestraint(ByVal a As Object()) As Object
        If Model.FindJoint(CStr(a(0))) Is Nothing Then Return 1
        Found.Restraints(CStr(a(0))) = DirectCast(a(1), Boolean()).ToArray
        Return 0
    End Function

    ''' <summary>Name, K() (U1 U2 U3 R1 R2 R3), ItemType, IsLocalCSys, Replace: added to what the joint has unless Replace.</summary>
    Public Function PointObj_SetSpring(ByVal a As Object()) As Object
        If Model.FindJoint(CStr(a(0))) Is Nothing Then Return 1
        Dim k = DirectCast(a(1), Double())
        Dim old As Double() = Nothing
        If CBool(Arg(a, 4, False)) OrElse Not Found.JointSprings.TryGetValue(CStr(a(0)), old) Then old = New Double(5) {}
        Found.JointSprings(CStr(a(0))) = Enumerable.Range(0, 6).Select(Function(i) old(i) + k(i)).ToArray
        Return 0
    End Function

End Class
