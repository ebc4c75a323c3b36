' Declares the COM contract for named groups. It counts, lists, renames, clears and deletes them,
' and lists the objects assigned to a group. It also reads or writes a group's color plus eleven
' Boolean flags. GetGroup returns those twelve values in the same order in which SetGroup accepts
' them.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("0e85b6ff-2f5b-454a-8845-34629ce32668")> _
Public Interface cGroup

	<DispId(3)> _
	Function Count() As Integer

	<DispId(4)> _
	Function Delete(ByVal Name As String) As Integer

	''' <summary>
	''' ObjectType and ObjectName come back as parallel arrays, with NumberItems returned alongside
	''' them.
	''' </summary>
	<DispId(5)> _
	Function GetAssignments(ByVal Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer

	<DispId(6)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<DispId(9)> _
	Function GetGroup(ByVal Name As String, ByRef Color As Integer, ByRef SpecifiedForSelection As Boolean, ByRef SpecifiedForSectionCutDefinition As Boolean, ByRef SpecifiedForSteelDesign As Boolean, ByRef SpecifiedForConcreteDesign As Boolean, ByRef SpecifiedForAluminumDesign As Boolean, ByRef SpecifiedForColdFormedDesign As Boolean, ByRef SpecifiedForStaticNLActiveStage As Boolean, ByRef SpecifiedForBridgeResponseOutput As Boolean, ByRef SpecifiedForAutoSeismicOutput As Boolean, ByRef SpecifiedForAutoWindOutput As Boolean, ByRef SpecifiedForMassAndWeight As Boolean) As Integer

	''' <summary>
	''' Only Name is required. An omitted Color arrives as -1, AutoSeismicOutput and AutoWindOutput
	''' as False, and the other nine flags as True. A bare call with just a name therefore passes
	''' nine of the eleven flags as True.
	''' </summary>
	<DispId(10)> _
	Function SetGroup(ByVal Name As String, Optional ByVal Color As Integer = -1, Optional ByVal SpecifiedForSelection As Boolean = True, Optional ByVal SpecifiedForSectionCutDefinition As Boolean = True, Optional ByVal SpecifiedForSteelDesign As Boolean = True, Optional ByVal SpecifiedForConcreteDesign As Boolean = True, Optional ByVal SpecifiedForAluminumDesign As Boolean = True, Optional ByVal SpecifiedForColdFormedDesign As Boolean = True, Optional ByVal SpecifiedForStaticNLActiveStage As Boolean = True, Optional ByVal SpecifiedForBridgeResponseOutput As Boolean = True, Optional ByVal SpecifiedForAutoSeismicOutput As Boolean = False, Optional ByVal SpecifiedForAutoWindOutput As Boolean = False, Optional ByVal SpecifiedForMassAndWeight As Boolean = True) As Integer

	''' <summary>
	''' Takes the current name first and the new name second.
	''' </summary>
	<DispId(1)> _
	Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<DispId(2)> _
	Function Clear(ByVal Name As String) As Integer

End Interface
