' Exposes solid property operations through the cPropSolid interface. Each call is handed
' unchanged, in the same argument order, to the inner object reached through ObjInner, and its
' Integer result is returned as is. There is no state, validation or required call order in this
' class.
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class wPropSolid
    Inherits cWrapper(Of cPropSolid)
    Implements cPropSolid

    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropSolid.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    Private Function Count() As Integer Implements cPropSolid.Count
        Return ObjInner.Count()
    End Function
    Private Function Delete(ByVal Name As String) As Integer Implements cPropSolid.Delete
        Return ObjInner.Delete(Name)
    End Function
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPropSolid.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    ''' <summary>
    ''' A, B and C are three Double outputs and Incompatible is a Boolean, all filled between
    ''' MatProp and Color in that order.
    ''' </summary>
    Private Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Incompatible As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropSolid.GetProp
        Return ObjInner.GetProp(Name, MatProp, A, B, C, Incompatible, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Incompatible must be given, while Color, Notes and GUID are Optional. An omitted Color is
    ''' forwarded as -1.
    ''' </summary>
    Private Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, ByVal Incompatible As Boolean, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropSolid.SetProp
        Return ObjInner.SetProp(Name, MatProp, A, B, C, Incompatible, Color, Notes, GUID)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
