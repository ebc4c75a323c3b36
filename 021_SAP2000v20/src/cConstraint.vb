' Declares the COM-visible contract for named joint constraints. Each constraint kind has a
' Get/Set pair, and GetConstraintType reports which kind a Name holds. Diaphragm, Beam, Plate and
' Rod take an eConstraintAxis plus a coordinate system name. Body, Equal, Line, Local and Weld
' take a Boolean array Value instead.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("ed590937-f19c-4544-9d99-ea0b42fa0a39")> _
Public Interface cConstraint

	<DispId(3)> _
	Function Delete(ByVal Name As String) As Integer

	<DispId(7)> _
	Function GetDiaphragm(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

	<DispId(11)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' Omitting both optional arguments gives eConstraintAxis.AutoAxis and "Global", so
	''' SetDiaphragm(Name) equals SetDiaphragm(Name, eConstraintAxis.AutoAxis, "Global"). SetBeam,
	''' SetPlate and SetRod use the same defaults.
	''' </summary>
	<DispId(18)> _
	Function SetDiaphragm(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional ByVal CSys As String = "Global") As Integer

	<DispId(1)> _
	Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	''' <summary>
	''' With no argument, ConstraintType is the eConstraintType member whose value is 0.
	''' </summary>
	<DispId(2)> _
	Function Count(Optional ByVal ConstraintType As eConstraintType = CType(0, eConstraintType)) As Integer

	<DispId(4)> _
	Function GetBeam(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

	<DispId(5)> _
	Function GetBody(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

	<DispId(6)> _
	Function GetConstraintType(ByVal Name As String, ByRef ConstraintType As eConstraintType) As Integer

	<DispId(8)> _
	Function GetEqual(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

	<DispId(9)> _
	Function GetLine(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

	<DispId(10)> _
	Function GetLocal(ByVal Name As String, ByRef Value() As Boolean) As Integer

	<DispId(12)> _
	Function GetPlate(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

	<DispId(13)> _
	Function GetRod(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

	<DispId(14)> _
	Function GetSpecialRigidDiaphragmList(ByRef Num As Integer, ByRef Diaph() As String) As Integer

	''' <summary>
	''' Weld is the only kind that also carries a Tolerance. It is returned between Value and CSys
	''' here and passed by value to SetWeld.
	''' </summary>
	<DispId(15)> _
	Function GetWeld(ByVal Name As String, ByRef Value() As Boolean, ByRef Tolerance As Double, ByRef CSys As String) As Integer

	<DispId(16)> _
	Function SetBeam(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional ByVal CSys As String = "Global") As Integer

	<DispId(17)> _
	Function SetBody(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") As Integer

	<DispId(19)> _
	Function SetEqual(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") As Integer

	<DispId(20)> _
	Function SetLine(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") As Integer

	''' <summary>
	''' Local is the only Boolean-array kind without a coordinate system. SetBody, SetEqual, SetLine
	''' and SetWeld instead default CSys to "Global" when it is omitted.
	''' </summary>
	<DispId(21)> _
	Function SetLocal(ByVal Name As String, ByRef Value() As Boolean) As Integer

	<DispId(22)> _
	Function SetPlate(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional ByVal CSys As String = "Global") As Integer

	<DispId(23)> _
	Function SetRod(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis, Optional ByVal CSys As String = "Global") As Integer

	<DispId(24)> _
	Function SetWeld(ByVal Name As String, ByRef Value() As Boolean, ByVal Tolerance As Double, Optional ByVal CSys As String = "Global") As Integer
End Interface
