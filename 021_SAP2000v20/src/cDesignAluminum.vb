' Declares the COM interface a client uses to run aluminum frame design and read its outcome. The
' methods pair as Get and Set over the design code, combination auto-generation, deflection and
' strength combinations, groups and design sections, next to design runs, result queries and
' section verification. The two read-only properties return per-code objects typed cDAlAA_ASD_2000
' and cDAlAA_LRFD_2000. Every method except GetResultsAvailable returns an Integer, and data comes
' back through ByRef arguments.
Imports System.Runtime.InteropServices

''' <summary>
''' The GUID fixes this interface's COM identity, so changing it makes existing COM clients see a
''' different interface.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("207d5d05-a2d4-4ae2-bd80-54f783cb5ae9")>  _
Public Interface cDesignAluminum
	
	''' <summary>
	''' Late-bound callers dispatch on these DispIds, which do not follow declaration order
	''' (GetComboAutoGenerate is 20 and GetResultsAvailable is 22), so keep each number attached to
	''' its member when reordering or adding members.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	ReadOnly Property AA_ASD_2000() As cDAlAA_ASD_2000
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	ReadOnly Property AA_LRFD_2000() As cDAlAA_LRFD_2000
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function DeleteResults() As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function GetCode(ByRef CodeName As String) As Integer
	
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
	
	''' <summary>
	''' Name and the optional ItemType are the only inputs. NumberItems and the eight arrays are
	''' ByRef so the implementation can size and fill them. ItemType must stay last because it is
	''' Optional, and omitting it passes eItemType.Objects.
	''' </summary>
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
	
	<System.Runtime.InteropServices.DispIdAttribute(18)>  _
	Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(19)>  _
	Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
End Interface
