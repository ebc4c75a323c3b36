' Stand-in for the main analysis program's API (the program is not in this repository): the cable
' objects and cable properties that the template library's export writes (see ApiProxy.vb).

Public Class TemplateData
    Public Class Cable
        Public Name As String
        Public PointI, PointJ As String
        Public Prop As String
    End Class

    Public ReadOnly Cables As New List(Of Cable)
    ''' <summary>Cable property name to material and cross-section area.</summary>
    Public ReadOnly CableProps As New Dictionary(Of String, KeyValuePair(Of String, Double))(StringComparer.OrdinalIgnoreCase)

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
        Dim pi = Model.JointAt(CDbl(a(0)), CDbl(a(1)), CDbl(a(2)))
        Dim pj = Model.JointAt(CDbl(a(3)), CDbl(a(4)), CDbl(a(5)))
        Dim name As String = CStr(Arg(a, 8, ""))
        If name = "" Then
            name = HostModel.NextName(Templates.Cables.ConvertAll(Function(c) c.Name))
        ElseIf Templates.Cables.Exists(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) Then
            Return 1
        End If
        Templates.Cables.Add(New TemplateData.Cable With {.Name = name, .PointI = pi.Name, .PointJ = pj.Name, .Prop = CStr(Arg(a, 7, "Default"))})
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
        If CDbl(a(2)) <= 0 Then Return 1
        Templates.CableProps(CStr(a(0))) = New KeyValuePair(Of String, Double)(CStr(a(1)), CDbl(a(2)))
        Return 0
    End Function
End Class
