' Forwards rebar property calls to the inner object reached through ObjInner. Most methods first
' call CheckVersionMethod with fixed arguments. When it returns True, they return -99 without
' touching the inner object. GetRebarProps is the one member forwarded with no check.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class wPropRebar
    Inherits cWrapper(Of cPropRebar)
    Implements cPropRebar

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPropRebar.GetNameList
        ' GetNameList passes 0 as the first check argument, where the other guarded methods pass
        ' 1.005. The -99 short-circuit is the same.
        If CheckVersionMethod(0, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    ''' <summary>
    ''' No version check happens here, so this call always reaches the inner object.
    ''' </summary>
    Private Function GetRebarProps(ByVal Name As String, ByRef Area As Double, ByRef Diameter As Double) As Integer Implements cPropRebar.GetRebarProps
        Return ObjInner.GetRebarProps(Name, Area, Diameter)
    End Function
    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropRebar.ChangeName
        ' A True result ends the call with -99, so the inner ChangeName is never reached.
        ' Otherwise the inner code is returned.
        If CheckVersionMethod(1.005, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    Private Function Count() As Integer Implements cPropRebar.Count
        If CheckVersionMethod(1.005, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.Count()
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cPropRebar.Delete
        If CheckVersionMethod(1.005, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.Delete(Name)
    End Function
    Private Function GetProp(ByVal Name As String, ByRef Area As Double, ByRef Diameter As Double) As Integer Implements cPropRebar.GetProp
        If CheckVersionMethod(1.005, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.GetProp(Name, Area, Diameter)
    End Function
    Private Function SetProp(ByVal Name As String, ByVal Area As Double, ByVal Diameter As Double) As Integer Implements cPropRebar.SetProp
        If CheckVersionMethod(1.005, 1.005, 1.005, 0, 0) Then Return -99
        Return ObjInner.SetProp(Name, Area, Diameter)
    End Function
    ''' <summary>
    ''' Nothing is stored here; objInner and version go straight to the cWrapper constructor.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
