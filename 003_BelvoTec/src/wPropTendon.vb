' Exposes tendon property operations through the cPropTendon interface. Each call is passed
' straight to the inner object reached through ObjInner, keeping the argument order and returning
' its Integer result unchanged. Outputs reach the caller only through the ByRef parameters.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class wPropTendon
    Inherits cWrapper(Of cPropTendon)
    Implements cPropTendon

    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropTendon.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    Private Function Count() As Integer Implements cPropTendon.Count
        Return ObjInner.Count()
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cPropTendon.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPropTendon.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    ''' <summary>
    ''' ModelingOption is an Integer returned between MatProp and Area. The wrapper never interprets
    ''' its value.
    ''' </summary>
    Private Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef ModelingOption As Integer, ByRef Area As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropTendon.GetProp
        Return ObjInner.GetProp(Name, MatProp, ModelingOption, Area, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' ModelingOption is required and is forwarded uninterpreted. Color falls back to -1 when
    ''' omitted, and the inner call always gets all seven arguments.
    ''' </summary>
    Private Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal ModelingOption As Integer, ByVal Area As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropTendon.SetProp
        Return ObjInner.SetProp(Name, MatProp, ModelingOption, Area, Color, Notes, GUID)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
