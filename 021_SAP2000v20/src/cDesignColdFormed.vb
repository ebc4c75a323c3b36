' Declares the COM interface for cold-formed frame design, with the same members, signatures and
' DispIds as the aluminum design interface. The only difference is that its two read-only
' properties return cDCdAISI_ASD96 and cDCdAISI_LRFD96 objects. A client sets or reads the code,
' combinations, groups and design sections, calls StartDesign, and reads results through ByRef
' outputs. All methods except GetResultsAvailable return an Integer.
Imports System.Runtime.InteropServices

''' <summary>
''' This GUID differs from the aluminum interface's, so COM treats the two as separate interfaces
''' even though their members match one for one.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("cc0271e0-22cc-4a42-bbf0-2324d409d1ac")>  _
Public Interface cDesignColdFormed
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	ReadOnly Property AISI_ASD96() As cDCdAISI_ASD96
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	ReadOnly Property AISI_LRFD96() As cDCdAISI_LRFD96
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function DeleteResults() As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function GetCode(ByRef CodeName As String) As Integer
	
	''' <summary>
	''' DispId 20 sits between 4 and 5 in declaration order. The numbers, not the order, bind
	''' late-bound calls, so keep them paired with their members.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(20)>  _
	Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(5)>  _
	Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(6)>  _
	Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(7)>  _
	Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(8)>  _
	Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(22)>  _
	Function GetResultsAvailable() As Boolean
	
	<System.Runtime.InteropServices.DispIdAttribute(9)>  _
	Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(10)>  _
	Function ResetOverwrites() As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(11)>  _
	Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(12)>  _
	Function SetCode(ByVal CodeName As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(21)>  _
	Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(13)>  _
	Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(14)>  _
	Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(15)>  _
	Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(16)>  _
	Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(17)>  _
	Function StartDesign() As Integer
	
	''' <summary>
	''' Unlike VerifySections, this returns two extra Integers, N1 and N2, alongside the count and
	''' the name array, and all four are ByRef.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(18)>  _
	Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(19)>  _
	Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
End Interface
