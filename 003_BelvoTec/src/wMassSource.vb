' Forwards mass source calls to the inner object and returns its integer result untouched. A
' default mass source can be chosen either through SetDefault or through the IsDefault argument of
' SetMassSource, and both routes end in the inner object.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wMassSource
	Inherits cWrapper(Of BelvoTec.cMassSource)
	Implements cMassSource
	Private Function cMassSource_ChangeName(Name As String, NewName As String) As Integer Implements cMassSource.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	Private Function cMassSource_Count() As Integer Implements cMassSource.Count
		Return ObjInner.Count()
	End Function
	Private Function cMassSource_Delete(Name As String) As Integer Implements cMassSource.Delete
		Return ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' Here Name is ByRef and is an output, unlike the Name parameter of every other member.
	''' </summary>
	Private Function cMassSource_GetDefault(ByRef Name As String) As Integer Implements cMassSource.GetDefault
		Return ObjInner.GetDefault(Name)
	End Function
	''' <summary>
	''' Three source flags, the default flag, and a count with two parallel arrays come back through
	''' ByRef. Entry i of SF goes with entry i of LoadPat.
	''' </summary>
	Private Function cMassSource_GetMassSource(Name As String, ByRef MassFromElements As Boolean, ByRef MassFromMasses As Boolean, ByRef MassFromLoads As Boolean, ByRef IsDefault As Boolean, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cMassSource.GetMassSource
		Return ObjInner.GetMassSource(Name, MassFromElements, MassFromMasses, MassFromLoads, IsDefault, NumberLoads, LoadPat, SF)
	End Function
	Private Function cMassSource_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cMassSource.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	Private Function cMassSource_SetDefault(Name As String) As Integer Implements cMassSource.SetDefault
		Return ObjInner.SetDefault(Name)
	End Function
	''' <summary>
	''' NumberLoads is taken by value and is not checked against the lengths of LoadPat or SF before
	''' forwarding.
	''' </summary>
	Private Function cMassSource_SetMassSource(Name As String, MassFromElements As Boolean, MassFromMasses As Boolean, MassFromLoads As Boolean, IsDefault As Boolean, NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cMassSource.SetMassSource
		Return ObjInner.SetMassSource(Name, MassFromElements, MassFromMasses, MassFromLoads, IsDefault, NumberLoads, LoadPat, SF)
	End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
