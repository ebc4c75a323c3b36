' Declares the COM interface for concrete frame design. Besides Get and Set pairs for the design
' code, design sections, strength combinations and combination auto-generation, it carries
' StartDesign, DeleteResults, ResetOverwrites and verification. It splits summary results into
' separate beam, column and joint queries, each returning many ByRef arrays. The remaining
' read-only properties each return an object typed to one concrete design code. Unlike the
' aluminum and cold-formed interfaces, it declares no deflection-combination, group or auto-select
' members, and all its methods except GetResultsAvailable return an Integer.
Imports System.Runtime.InteropServices

''' <summary>
''' The GUID is this interface's COM identity and must stay unchanged for existing clients to bind.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("283edb08-2829-47df-a66a-2871a49e53b4")>  _
Public Interface cDesignConcrete
	
	''' <summary>
	''' Members follow neither DispId order nor any grouping, and property and method DispIds
	''' interleave with gaps from 5 up to 51. Any reordering must keep each attribute with its
	''' member, or late-bound clients will call the wrong member.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(5)>  _
	ReadOnly Property ACI318_08_IBC2009() As cDCoACI318_08_IBC2009
	
	<System.Runtime.InteropServices.DispIdAttribute(16)>  _
	ReadOnly Property Eurocode_2_2004() As cDCoEurocode_2_2004
	
	<System.Runtime.InteropServices.DispIdAttribute(17)>  _
	Function GetCode(ByRef CodeName As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(19)>  _
	Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(48)>  _
	Function GetResultsAvailable() As Boolean
	
	''' <summary>
	''' Beam results come back as a combo-name array followed by a numeric array for each quantity
	''' (TopCombo with TopArea, BotCombo with BotArea, and so on), plus Location and the error and
	''' warning summaries. Every output is ByRef, and ItemType defaults to eItemType.Objects.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(20)>  _
	Function GetSummaryResultsBeam(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Location() As Double, ByRef TopCombo() As String, ByRef TopArea() As Double, ByRef BotCombo() As String, ByRef BotArea() As Double, ByRef VMajorCombo() As String, ByRef VMajorArea() As Double, ByRef TLCombo() As String, ByRef TLArea() As Double, ByRef TTCombo() As String, ByRef TTArea() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' The column query adds a MyOption Integer array and a PMMRatio array next to PMMArea, and
	''' pairs its shear outputs as VMajorCombo with AVMajor and VMinorCombo with AVMinor.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(21)>  _
	Function GetSummaryResultsColumn(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyOption() As Integer, ByRef Location() As Double, ByRef PMMCombo() As String, ByRef PMMArea() As Double, ByRef PMMRatio() As Double, ByRef VMajorCombo() As String, ByRef AVMajor() As Double, ByRef VMinorCombo() As String, ByRef AVMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' The joint query returns four name-and-ratio array pairs, each ratio array preceded by its
	''' LC-prefixed name array, and has no Location output.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(22)>  _
	Function GetSummaryResultsJoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LCJSRatioMajor() As String, ByRef JSRatioMajor() As Double, ByRef LCJSRatioMinor() As String, ByRef JSRatioMinor() As Double, ByRef LCBCCRatioMajor() As String, ByRef BCCRatioMajor() As Double, ByRef LCBCCRatioMinor() As String, ByRef BCCRatioMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(30)>  _
	Function SetCode(ByVal CodeName As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(32)>  _
	Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(34)>  _
	Function StartDesign() As Integer
	
	''' <summary>
	''' At 51, this property carries the highest DispId in the interface, and property DispIds
	''' elsewhere are not contiguous with the first two.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(51)>  _
	ReadOnly Property SP63_13330_2012() As cDCoSP63133302011
	
	<System.Runtime.InteropServices.DispIdAttribute(12)>  _
	ReadOnly Property CSA_A23_3_04() As cDCoCSA_A23_3_04
	
	<System.Runtime.InteropServices.DispIdAttribute(38)>  _
	ReadOnly Property ACI318_11() As cDCoACI318_11
	
	<System.Runtime.InteropServices.DispIdAttribute(14)>  _
	Function DeleteResults() As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(46)>  _
	Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(18)>  _
	Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(47)>  _
	Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(31)>  _
	Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(36)>  _
	Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(37)>  _
	Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(29)>  _
	Function ResetOverwrites() As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(11)>  _
	ReadOnly Property Chinese_2010() As cDCoChinese_2010
	
	<System.Runtime.InteropServices.DispIdAttribute(33)>  _
	ReadOnly Property Singapore_CP_65_99() As cDCoSingapore_CP_65_99
	
	<System.Runtime.InteropServices.DispIdAttribute(26)>  _
	ReadOnly Property KCI_1999() As cDCoKCI_1999
	
	<System.Runtime.InteropServices.DispIdAttribute(24)>  _
	ReadOnly Property Indian_IS_456_2000() As cDCoIndian_IS_456_2000
	
	<System.Runtime.InteropServices.DispIdAttribute(9)>  _
	ReadOnly Property BS8110_97() As cDCoBS8110_97
	
	<System.Runtime.InteropServices.DispIdAttribute(7)>  _
	ReadOnly Property AS_3600_09() As cDCoAS_3600_09
	
	<System.Runtime.InteropServices.DispIdAttribute(10)>  _
	ReadOnly Property Chinese_2002() As cDCoChinese_2002
	
	<System.Runtime.InteropServices.DispIdAttribute(43)>  _
	ReadOnly Property TS_500_2000() As cDCoTS_500_2000
	
	<System.Runtime.InteropServices.DispIdAttribute(40)>  _
	ReadOnly Property Italian_NTC_2008() As cDCoItalianNTC2008C
	
	<System.Runtime.InteropServices.DispIdAttribute(42)>  _
	ReadOnly Property NZS_3101_2006() As cDCoNZS_3101_2006
	
	<System.Runtime.InteropServices.DispIdAttribute(41)>  _
	ReadOnly Property Mexican_RCDF_2004() As cDCoMexican_RCDF_2004
	
	<System.Runtime.InteropServices.DispIdAttribute(39)>  _
	ReadOnly Property Hong_Kong_CP_2013() As cDCoHong_Kong_CP_2013
End Interface
