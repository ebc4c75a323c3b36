' Forwards every cGenDispl member to the inner object and returns the inner integer result
' untouched. Named definitions are created with Add, then given points with SetPoint, and are read
' back with CountPoint and GetPoint. Nothing in between is checked or stored by the wrapper.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wGenDispl
	Inherits cWrapper(Of cGenDispl)
	Implements cGenDispl
	Private Function cGenDispl_Add(Name As String, MyType As Integer) As Integer Implements cGenDispl.Add
		Return ObjInner.Add(Name, MyType)
	End Function
	Private Function cGenDispl_ChangeName(Name As String, NewName As String) As Integer Implements cGenDispl.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	Private Function cGenDispl_Count() As Integer Implements cGenDispl.Count
		Return ObjInner.Count()
	End Function
	''' <summary>
	''' The point count comes back through Count, which is separate from the integer that the
	''' function itself returns.
	''' </summary>
	Private Function cGenDispl_CountPoint(Name As String, ByRef Count As Integer) As Integer Implements cGenDispl.CountPoint
		Return ObjInner.CountPoint(Name, Count)
	End Function
	Private Function cGenDispl_Delete(Name As String) As Integer Implements cGenDispl.Delete
		Return ObjInner.Delete(Name)
	End Function
	Private Function cGenDispl_DeletePoint(Name As String, PointName As String) As Integer Implements cGenDispl.DeletePoint
		Return ObjInner.DeletePoint(Name, PointName)
	End Function
	Private Function cGenDispl_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cGenDispl.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' NumberItems and the seven arrays are all ByRef outputs filled by the inner call. The entries
	''' for one point share the same position across the arrays.
	''' </summary>
	Private Function cGenDispl_GetPoint(Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cGenDispl.GetPoint
		Return ObjInner.GetPoint(Name, NumberItems, PointName, U1, U2, U3, R1, R2, R3)
	End Function
	Private Function cGenDispl_GetTypeOAPI(name As String, ByRef MyType As Integer) As Integer Implements cGenDispl.GetTypeOAPI
		Return ObjInner.GetTypeOAPI(name, MyType)
	End Function
	''' <summary>
	''' SetPoint takes one point at a time, with its values in a single SF array, unlike GetPoint,
	''' which returns all points in separate per-component arrays.
	''' </summary>
	Private Function cGenDispl_SetPoint(Name As String, PointName As String, ByRef SF() As Double) As Integer Implements cGenDispl.SetPoint
		Return ObjInner.SetPoint(Name, PointName, SF)
	End Function
	''' <summary>
	''' SetType and SetTypeOAPI take the same arguments but go to different inner methods. Only the
	''' OAPI form has a matching getter here.
	''' </summary>
	Private Function cGenDispl_SetType(Name As String, MyType As Integer) As Integer Implements cGenDispl.SetType
		Return ObjInner.SetType(Name, MyType)
	End Function
	Private Function cGenDispl_SetTypeOAPI(Name As String, MyType As Integer) As Integer Implements cGenDispl.SetTypeOAPI
		Return ObjInner.SetTypeOAPI(Name, MyType)
	End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
