' Forwards each pattern call to the inner object and returns its integer result unchanged.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wPattern
	Inherits cWrapper(Of BelvoTec.cPattern)
	Implements cPattern
	Private Function cPattern_ChangeName(Name As String, NewName As String) As Integer Implements cPattern.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	Private Function cPattern_Count() As Integer Implements cPattern.Count
		' Count is invoked without parentheses. In Visual Basic this still calls the inner Count
		' with no arguments, just like Count() in the other wrappers.
		Return ObjInner.Count
	End Function
	Private Function cPattern_Delete(Name As String) As Integer Implements cPattern.Delete
		Return ObjInner.Delete(Name)
	End Function
	Private Function cPattern_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPattern.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	Private Function cPattern_SetPattern(Name As String) As Integer Implements cPattern.SetPattern
		Return ObjInner.SetPattern(Name)
	End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
