' Declares the COM-visible contract for named load combinations: adding, renaming, counting and
' deleting them, and reading or editing the list of entries each one holds. Each entry is
' identified by an eCNameType and a name, and carries a scale factor SF. Every member returns an
' Integer.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("6259e797-953c-482e-b4dd-d9595f5b7c4a")> _
Public Interface cCombo

	<DispId(1)> _
	Function Add(ByVal Name As String, ByVal ComboType As Integer) As Integer

	<DispId(2)> _
	Function AddDesignDefaultCombos(ByVal DesignSteel As Boolean, ByVal DesignConcrete As Boolean, ByVal DesignAluminum As Boolean, ByVal DesignColdFormed As Boolean) As Integer

	<DispId(6)> _
	Function Delete(ByVal Name As String) As Integer

	''' <summary>
	''' The entry to remove is named by both CNameType and CName, not by CName alone.
	''' </summary>
	<DispId(7)> _
	Function DeleteCase(ByVal Name As String, ByVal CNameType As eCNameType, ByVal CName As String) As Integer

	<DispId(8)> _
	Function GetCaseList(ByVal Name As String, ByRef NumberItems As Integer, ByRef CNameType() As eCNameType, ByRef CName() As String, ByRef SF() As Double) As Integer

	<DispId(10)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' Writes one entry per call. CNameType is ByRef even though it is an input, so the
	''' implementation can write back into the caller's variable.
	''' </summary>
	<DispId(13)> _
	Function SetCaseList(ByVal Name As String, ByRef CNameType As eCNameType, ByVal CName As String, ByVal SF As Double) As Integer
	''' <summary>
	''' DispIds 16 and 17 are declared among lower numbers. Dispatch goes by the number, so the IDs
	''' must stay unique and fixed, whatever the declaration order.
	''' </summary>
	<DispId(16)>
	Function GetTypeOAPI(ByVal name As String, ByRef ComboType As Integer) As Integer
	<DispId(3)> _
	Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<DispId(4)> _
	Function Count() As Integer

	<DispId(5)> _
	Function CountCase(ByVal Name As String, ByRef Count As Integer) As Integer

	<DispId(9)> _
	Function GetDesignType(ByVal Name As String, ByRef ComboDesignType As Integer) As Integer

	<DispId(11)> _
	Function GetNote(ByVal Name As String, ByRef Note As String) As Integer

	<DispId(14)> _
	Function SetNote(ByVal Name As String, ByVal Note As String) As Integer

	<DispId(15)> _
	Function SetType(ByVal Name As String, ByVal ComboType As Integer) As Integer
	<DispId(17)>
	Function SetTypeOAPI(ByVal Name As String, ByVal ComboType As Integer) As Integer
    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(18)> Function GetCaseList_1(ByVal Name As String, ByRef NumberItems As Integer, ByRef CNameType() As eCNameType, ByRef CName() As String, ByRef ModeNumber() As Integer, ByRef SF() As Double) As Integer
    ''' <summary>
    ''' Same as SetCaseList with a ModeNumber inserted before SF. GetCaseList_1 returns a matching
    ''' ModeNumber array between CName and SF.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> Function SetCaseList_1(ByVal Name As String, ByRef CNameType As eCNameType, ByVal CName As String, ByVal ModeNumber As Integer, ByVal SF As Double) As Integer
End Interface
