' Forwards cable-property calls, covering naming, counting, modifiers and the main property data,
' unchanged to the inner object from cWrapper, and returns its Integer result. The class holds
' nothing beyond what the base keeps, and both constructors only pass their argument on.
Option Strict Off
Option Explicit On

Friend Class wPropCable
    Inherits cWrapper(Of cPropCable)
    Implements cPropCable

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    Private Function Count() As Integer Implements cPropCable.Count
        Return ObjInner.Count()
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPropCable.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Private Function SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropCable.SetModifiers
        Return ObjInner.SetModifiers(Name, Value)
    End Function

    Private Function GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropCable.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cPropCable.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    Private Function Delete(Name As String) As Integer Implements cPropCable.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' MatProp, Area, Color, Notes and GUID come back ByRef in the same order SetProp takes them,
    ''' so a result read here can be written back by position.
    ''' </summary>
    Private Function GetProp(Name As String, ByRef MatProp As String, ByRef Area As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropCable.GetProp
        Return ObjInner.GetProp(Name, MatProp, Area, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' Color, Notes and GUID are optional here, but a call through cPropCable uses the interface's
    ''' defaults. The wrapper forwards whatever values arrive, including -1 for Color when that
    ''' default is in play.
    ''' </summary>
    Private Function SetProp(Name As String, MatProp As String, Area As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropCable.SetProp
        Return ObjInner.SetProp(Name, MatProp, Area, Color, Notes, GUID)
    End Function


End Class
