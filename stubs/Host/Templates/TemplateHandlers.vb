' Stand-in for the main analysis program's API (the program is not in this repository): the cable
' objects, cable properties and body constraints that the template library's export writes (see
' ApiProxy.vb). Like the program, it refuses (nonzero) an object whose property or material does not exist.

Public Class TemplateData
    Public Class Cable
        Public Name As String
        Public PointI, PointJ As String
        Public Prop As String
    End Class

    Public ReadOnly Cables As New List(Of Cable)
    ''' <summary>Cable property name to material and cross-section area.</summary>
    Public ReadOnly CableProps As New Dictionary(Of String, KeyValuePair(Of String, Double))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Body constraint name to its six constrained degrees of freedom (U1 U2 U3 R1 R2 R3).</summary>
    Public ReadOnly Bodies As New Dictionary(Of String, Boolean())(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Joint name to the constraints assigned to it.</summary>
    Public ReadOnly JointConstraints As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

    Private Shared ReadOnly s_Data As New Runtime.CompilerServices.ConditionalWeakTable(Of HostModel, TemplateData)

    Public Shared Function [Of](ByVal model As HostModel) As TemplateData
        Return s_Data.GetValue(model, Function(m) New TemplateData)
    End Function
End Class

Partial Public Class Handlers

    Public ReadOnly Property Templates As TemplateData
        Get
            Return TemplateData.Of(Model)
        End Get
    End Property

    ''' <summary>XI YI ZI XJ YJ ZJ, ByRef Name, PropName, UserName, CSys.</summary>
    Public Function CableObj_AddByCoord(ByVal a As Object()) As Object
        Dim prop As String = CStr(Arg(a, 7, "Default"))
        If prop <> "Default" AndAlso Not Templates.CableProps.ContainsKey(prop) Then Return 1
        Dim pi = Model.JointAt(CDbl(a(0)), CDbl(a(1)), CDbl(a(2)))
        Dim pj = Model.JointAt(CDbl(a(3)), CDbl(a(4)), CDbl(a(5)))
        Dim name As String = CStr(Arg(a, 8, ""))
        If name = "" Then
            name = HostModel.NextName(Templates.Cables.ConvertAll(Function(c) c.Name))
        ElseIf Templates.Cables.Exists(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) Then
            Return 1
        End If
        Templates.Cables.Add(New TemplateData.Cable With {.Name = name, .PointI = pi.Name, .PointJ = pj.Name, .Prop = CStr(a(7))})
        a(6) = name
        Return 0
    End Function

    Public Function CableObj_SetGroupAssign(ByVal a As Object()) As Object
        If Not Templates.Cables.Exists(Function(c) String.Equals(c.Name, CStr(a(0)), StringComparison.OrdinalIgnoreCase)) Then Return 1
        Found.AddToGroup(CStr(a(1)), CStr(a(0)))
        Return 0
    End Function

    ''' <summary>Name, MatProp, Area.</summary>
    Public Function PropCable_SetProp(ByVal a As Object()) As Object
        If CDbl(a(2)) <= 0 OrElse Not Found.Materials.Exists(Function(m) String.Equals(m.Name, CStr(a(1)), StringComparison.OrdinalIgnoreCase)) Then Return 1
        Templates.CableProps(CStr(a(0))) = New KeyValuePair(Of String, Double)(CStr(a(1)), CDbl(a(2)))
        Return 0
    End Function

    ''' <summary>Name, ByRef Value() (U1 U2 U3 R1 R2 R3), CSys.</summary>
    Public Function ConstraintDef_SetBody(ByVal a As Object()) As Object
        Dim value = DirectCast(a(1), Boolean())
        If value Is Nothing OrElse value.Length < 6 Then Return 1
        Templates.Bodies(CStr(a(0))) = value.Take(6).ToArray
        Return 0
    End Function

    ''' <summary>Name (a joint), ByRef ConstraintName, ItemType, Replace: the joint's constraints become this one unless Replace is off.</summary>
    Public Function PointObj_SetConstraint(ByVal a As Object()) As Object
        Dim joint = Model.FindJoint(CStr(a(0)))
        If joint Is Nothing OrElse Not Templates.Bodies.ContainsKey(CStr(a(1))) Then Return 1
        Dim list As List(Of String) = Nothing
        If CBool(Arg(a, 3, True)) OrElse Not Templates.JointConstraints.TryGetValue(joint.Name, list) Then list = New List(Of String)
        If Not list.Contains(CStr(a(1))) Then list.Add(CStr(a(1)))
        Templates.JointConstraints(joint.Name) = list
        Return 0
    End Function
End Class
