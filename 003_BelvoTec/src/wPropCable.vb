' Exposes cable section operations through the cPropCable interface. Each call is handed to the
' inner object reached through ObjInner, with the arguments in the same order, and the Integer
' result comes back unchanged. No state is kept here and no call order is imposed. Data returns
' only through the ByRef parameters, and the members are Private, so callers reach them only
' through a cPropCable reference.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class wPropCable
    Inherits cWrapper(Of cPropCable)
    Implements cPropCable

    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropCable.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    Private Function Count() As Integer Implements cPropCable.Count
        Return ObjInner.Count()
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cPropCable.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' Value is a Double array passed ByRef in both GetModifiers and SetModifiers. Its length is
    ''' never checked here.
    ''' </summary>
    Private Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements cPropCable.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPropCable.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef Area As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropCable.GetProp
        Return ObjInner.GetProp(Name, MatProp, Area, Color, Notes, GUID)
    End Function
    Private Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements cPropCable.SetModifiers
        Return ObjInner.SetModifiers(Name, Value)
    End Function
    ''' <summary>
    ''' An omitted Color is forwarded as -1, and an omitted Notes or GUID as an empty string, so the
    ''' inner SetProp always receives all six arguments.
    ''' </summary>
    Private Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal Area As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropCable.SetProp
        Return ObjInner.SetProp(Name, MatProp, Area, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Hands the wrapped object and the version straight to the cWrapper constructor. Every method
    ''' above then reaches that object through ObjInner.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
