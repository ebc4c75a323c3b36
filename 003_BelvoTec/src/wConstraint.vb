' Exposes the constraint interface by forwarding each call to the inner object handed to the
' constructor and returning that call's integer result unchanged. No member checks, converts,
' caches or reorders anything, so argument and result rules are whatever the inner object applies.
' The class both wraps a BelvoTec.cConstraint and implements cConstraint, so it can stand in
' wherever the inner object was used. Every implementing function is Private, so callers reach
' these members only through a cConstraint reference, never through a wConstraint variable.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wConstraint
	Inherits cWrapper(Of BelvoTec.cConstraint)
	Implements cConstraint
	Private Function cConstraint_Delete(Name As String) As Integer Implements cConstraint.Delete
		Return ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' Axis and CSys are ByRef, so whatever the inner GetDiaphragm writes into them is what the
	''' caller gets back. If the inner call writes nothing, the caller keeps its own starting
	''' values, because the wrapper sets no fallback.
	''' </summary>
	Private Function cConstraint_GetDiaphragm(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetDiaphragm
		Return ObjInner.GetDiaphragm(Name, Axis, CSys)
	End Function
	''' <summary>
	''' Both optional parameters are always forwarded, defaults included, so the inner SetDiaphragm
	''' gets an explicit axis and coordinate system name and never an omitted argument. SetBeam,
	''' SetPlate and SetRod below follow the same pattern.
	''' </summary>
	Private Function cConstraint_SetDiaphragm(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetDiaphragm
		Return ObjInner.SetDiaphragm(Name, Axis, CSys)
	End Function
	''' <summary>
	''' The count and the names come back through the two ByRef arguments. Because MyName is passed
	''' by reference, the caller may receive a different array from the one it passed in.
	''' </summary>
	Private Function cConstraint_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cConstraint.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	Private Function cConstraint_ChangeName(Name As String, newName As String) As Integer Implements cConstraint.ChangeName
		Return ObjInner.ChangeName(Name, newName)
	End Function
	''' <summary>
	''' The optional filter defaults to zero converted to eConstraintType and is always passed on,
	''' so the inner Count never sees a missing argument.
	''' </summary>
	Private Function cConstraint_Count(Optional ConstraintType As eConstraintType = CType(0, eConstraintType)) As Integer Implements cConstraint.Count
		Return ObjInner.Count(ConstraintType)
	End Function
	Private Function cConstraint_GetBeam(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetBeam
		Return ObjInner.GetBeam(Name, Axis, CSys)
	End Function
	''' <summary>
	''' GetBody, GetEqual, GetLine and GetLocal all return their settings in a Boolean array through
	''' Value. Of the four, only GetLocal takes no coordinate system name.
	''' </summary>
	Private Function cConstraint_GetBody(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetBody
		Return ObjInner.GetBody(Name, Value, CSys)
	End Function
	Private Function cConstraint_GetConstraintType(Name As String, ByRef ConstraintType As eConstraintType) As Integer Implements cConstraint.GetConstraintType
		Return ObjInner.GetConstraintType(Name, ConstraintType)
	End Function
	Private Function cConstraint_GetEqual(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetEqual
		Return ObjInner.GetEqual(Name, Value, CSys)
	End Function
	Private Function cConstraint_GetLine(Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer Implements cConstraint.GetLine
		Return ObjInner.GetLine(Name, Value, CSys)
	End Function
	Private Function cConstraint_GetLocal(Name As String, ByRef Value() As Boolean) As Integer Implements cConstraint.GetLocal
		Return ObjInner.GetLocal(Name, Value)
	End Function
	Private Function cConstraint_GetPlate(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetPlate
		Return ObjInner.GetPlate(Name, Axis, CSys)
	End Function
	Private Function cConstraint_GetRod(Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer Implements cConstraint.GetRod
		Return ObjInner.GetRod(Name, Axis, CSys)
	End Function
	Private Function cConstraint_GetSpecialRigidDiaphragmList(ByRef Num As Integer, ByRef Diaph() As String) As Integer Implements cConstraint.GetSpecialRigidDiaphragmList
		Return ObjInner.GetSpecialRigidDiaphragmList(Num, Diaph)
	End Function
	''' <summary>
	''' Tolerance is ByRef here, so it is an output like Value and CSys. On SetWeld it is taken by
	''' value.
	''' </summary>
	Private Function cConstraint_GetWeld(Name As String, ByRef Value() As Boolean, ByRef Tolerance As Double, ByRef CSys As String) As Integer Implements cConstraint.GetWeld
		Return ObjInner.GetWeld(Name, Value, Tolerance, CSys)
	End Function
	Private Function cConstraint_SetBeam(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetBeam
		Return ObjInner.SetBeam(Name, Axis, CSys)
	End Function
	''' <summary>
	''' Value is ByRef even on the setters, so any change the inner call makes to the array is
	''' visible to the caller afterwards.
	''' </summary>
	Private Function cConstraint_SetBody(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetBody
		Return ObjInner.SetBody(Name, Value, CSys)
	End Function
	Private Function cConstraint_SetEqual(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetEqual
		Return ObjInner.SetEqual(Name, Value, CSys)
	End Function
	Private Function cConstraint_SetLine(Name As String, ByRef Value() As Boolean, Optional CSys As String = "Global") As Integer Implements cConstraint.SetLine
		Return ObjInner.SetLine(Name, Value, CSys)
	End Function
	Private Function cConstraint_SetLocal(Name As String, ByRef Value() As Boolean) As Integer Implements cConstraint.SetLocal
		Return ObjInner.SetLocal(Name, Value)
	End Function
	Private Function cConstraint_SetPlate(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetPlate
		Return ObjInner.SetPlate(Name, Axis, CSys)
	End Function
	Private Function cConstraint_SetRod(Name As String, Optional Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional CSys As String = "Global") As Integer Implements cConstraint.SetRod
		Return ObjInner.SetRod(Name, Axis, CSys)
	End Function
	Private Function cConstraint_SetWeld(Name As String, ByRef Value() As Boolean, Tolerance As Double, Optional CSys As String = "Global") As Integer Implements cConstraint.SetWeld
		Return ObjInner.SetWeld(Name, Value, Tolerance, CSys)
	End Function
	''' <summary>
	''' objInner is typed Object and goes to the base constructor together with version. No member
	''' of this class reads version directly.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
