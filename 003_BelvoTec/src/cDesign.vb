' Declares COM-visible design interfaces: concrete frame design, concrete shell design, steel
' frame design, and a results branch that leads to design forces. Callers reach the code-specific
' interfaces through read-only properties. They drive design through methods such as SetCode,
' StartDesign, the summary and verify queries, and DeleteResults. Every method returns an Integer
' and passes its data through ByRef parameters, except GetResultsAvailable, which returns a
' Boolean directly. DispIds are fixed per member and do not follow declaration order, so both the
' order and the numbers must stay stable.
Imports System.Runtime.InteropServices

''' <summary>
''' This Guid identifies the concrete frame design interface. Clients compiled against it depend on
''' it and on the member declaration order staying unchanged.
''' </summary>
<Guid("B7DC2094-D84C-488E-A3EA-06B7E29F32AA")> _
Public Interface cDesignConcrete

    ''' <summary>
    ''' Each code property is read-only and returns another interface. Callers navigate, for
    ''' example, to Eurocode_2_2004 and then call members on the object it returns.
    ''' </summary>
    <DispId(5)> ReadOnly Property ACI318_08_IBC2009() As cDCoACI318_08_IBC2009

    <DispId(16)> ReadOnly Property Eurocode_2_2004() As cDCoEurocode_2_2004

    ''' <summary>
    ''' CodeName is ByRef because it is the output. SetCode takes the same value ByVal.
    ''' </summary>
    <DispId(17)> Function GetCode(ByRef CodeName As String) As Integer

    <DispId(19)> Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer

    ''' <summary>
    ''' This is the only member here that returns its answer directly, as a Boolean, instead of
    ''' returning an Integer with ByRef outputs.
    ''' </summary>
    <DispId(48)> Function GetResultsAvailable() As Boolean

    ''' <summary>
    ''' Every array after NumberItems is ByRef, so the implementation can replace it. ItemType is
    ''' the trailing Optional parameter, and its eItemType.Objects default is baked into callers.
    ''' </summary>
    <DispId(20)> Function GetSummaryResultsBeam(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Location() As Double, ByRef TopCombo() As String, ByRef TopArea() As Double, ByRef BotCombo() As String, ByRef BotArea() As Double, ByRef VMajorCombo() As String, ByRef VMajorArea() As Double, ByRef TLCombo() As String, ByRef TLArea() As Double, ByRef TTCombo() As String, ByRef TTArea() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' It has the same pattern as GetSummaryResultsBeam, with a different set of ByRef output
    ''' arrays, including the integer MyOption array.
    ''' </summary>
    <DispId(21)> Function GetSummaryResultsColumn(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyOption() As Integer, ByRef Location() As Double, ByRef PMMCombo() As String, ByRef PMMArea() As Double, ByRef PMMRatio() As Double, ByRef VMajorCombo() As String, ByRef AVMajor() As Double, ByRef VMinorCombo() As String, ByRef AVMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(22)> Function GetSummaryResultsJoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LCJSRatioMajor() As String, ByRef JSRatioMajor() As Double, ByRef LCJSRatioMinor() As String, ByRef JSRatioMinor() As Double, ByRef LCBCCRatioMajor() As String, ByRef BCCRatioMajor() As Double, ByRef LCBCCRatioMinor() As String, ByRef BCCRatioMinor() As Double, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' SetCode is the ByVal counterpart of GetCode's ByRef CodeName.
    ''' </summary>
    <DispId(30)> Function SetCode(ByVal CodeName As String) As Integer

    <DispId(31)> Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer

    <DispId(32)> Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' StartDesign takes no parameters. Any outcome is visible only through its Integer return and
    ''' through later queries such as the summary and verify methods.
    ''' </summary>
    <DispId(34)> Function StartDesign() As Integer

    <DispId(51)> ReadOnly Property SP63_13330_2012() As cDCoSP63133302011

    <DispId(52)> ReadOnly Property ACI318_14() As cDCoACI318_14

    <DispId(54)> ReadOnly Property ACI318_19() As cDCoACI318_19

    <DispId(12)> ReadOnly Property CSA_A23_3_04() As cDCoCSA_A23_3_04

    <DispId(60)> ReadOnly Property CSA_A23_3_14() As cDCoCSA_A23_3_14

    <DispId(61)> ReadOnly Property CSA_A23_3_19() As cDCoCSA_A23_3_19

    <DispId(38)> ReadOnly Property ACI318_11() As cDCoACI318_11

    <DispId(62)> ReadOnly Property ACI350_20() As cDCoACI350_20

    <DispId(14)> Function DeleteResults() As Integer

    <DispId(46)> Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer

    <DispId(18)> Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(47)> Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer

    ''' <summary>
    ''' It returns NumberItems and the MyName array ByRef, plus two further Integer outputs.
    ''' </summary>
    <DispId(36)> Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer

    <DispId(37)> Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(29)> Function ResetOverwrites() As Integer

    ''' <summary>
    ''' Declared here with DispId 1, although the first member of the interface carries 5.
    ''' Late-bound callers go by these numbers, not by position.
    ''' </summary>
    <DispId(1)> ReadOnly Property AASHTO_Concrete_07() As cDCoAASHTO_07

    <DispId(44)> ReadOnly Property AASHTO_Concrete_12() As cDCoAASHTO_12

    <DispId(45)> ReadOnly Property AASHTO_Concrete_14() As cDCoAASHTO_14

    <DispId(59)> ReadOnly Property Indian_IRC_112_2020() As cDCoIndian_IRC_112_2020

    <DispId(10)> ReadOnly Property Chinese_2002() As cDCoChinese_2002

    <DispId(11)> ReadOnly Property Chinese_2010() As cDCoChinese_2010


End Interface
''' <summary>
''' This Guid identifies the shell design interface. DispIds 7 and 8 are declared before 2, so
''' vtable order and DispId order differ here as well.
''' </summary>
<Guid("67838C63-31C1-4C37-8545-667441785473")> _
Public Interface cDesignConcreteShell
    ''' <summary>
    ''' Both code properties and DesignRequest are read-only and lead to further interfaces. GetCode
    ''' and SetCode pass CodeName ByRef and ByVal, as in cDesignConcrete.
    ''' </summary>
    <DispId(1)> ReadOnly Property Eurocode_2_2004() As cDConcShellEurocode_2_2004
    <DispId(7)> ReadOnly Property ACI350_20() As cDConcShellACI350_20
    <DispId(8)> ReadOnly Property DesignRequest() As cDConcreteShellDesignRequest
    <DispId(2)> Function GetCode(ByRef CodeName As String) As Integer
    <DispId(3)> Function SetCode(ByVal CodeName As String) As Integer
    <DispId(4)> Function StartDesign() As Integer
    <DispId(5)> Function ResetOverwrites() As Integer
    <DispId(6)> Function DeleteResults() As Integer
End Interface
''' <summary>
''' This Guid identifies the steel design interface. It repeats the concrete pattern and adds
''' deflection combos, groups, targets and detail results.
''' </summary>
<Guid("230E843B-2497-4153-A39E-1FADAC13E302")> _
Public Interface cDesignSteel

    <DispId(5)> ReadOnly Property AISC360_05_IBC2006() As cDStAISC360_05_IBC2006

    <DispId(13)> ReadOnly Property Canadian_S16_09() As cDStCanadian_S16_09

    <DispId(17)> Function DeleteResults() As Integer

    <DispId(19)> ReadOnly Property Eurocode_3_2005() As cDStEurocode_3_2005

    <DispId(20)> Function GetCode(ByRef CodeName As String) As Integer

    <DispId(21)> Function GetComboDeflection(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(22)> Function GetComboStrength(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(23)> Function GetDesignSection(ByVal Name As String, ByRef PropName As String) As Integer

    <DispId(24)> Function GetGroup(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(65)> Function GetResultsAvailable() As Boolean

    ''' <summary>
    ''' The outputs are parallel ByRef arrays after NumberItems. RatioType is an Integer array,
    ''' while the other numeric outputs are Double arrays.
    ''' </summary>
    <DispId(25)> Function GetSummaryResults(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Ratio() As Double, ByRef RatioType() As Integer, ByRef Location() As Double, ByRef ComboName() As String, ByRef ErrorSummary() As String, ByRef WarningSummary() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Active is a single ByRef Boolean, not an array, so the getter returns one flag for the whole
    ''' target set.
    ''' </summary>
    <DispId(26)> Function GetTargetDispl(ByRef NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, ByRef Active As Boolean) As Integer

    <DispId(27)> Function GetTargetPeriod(ByRef NumberItems As Integer, ByRef ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, ByRef Active As Boolean) As Integer

    <DispId(33)> Function ResetOverwrites() As Integer

    <DispId(34)> Function SetAutoSelectNull(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(35)> Function SetCode(ByVal CodeName As String) As Integer

    <DispId(36)> Function SetComboDeflection(ByVal Name As String, ByVal Selected As Boolean) As Integer

    <DispId(37)> Function SetComboStrength(ByVal Name As String, ByVal Selected As Boolean) As Integer

    <DispId(38)> Function SetDesignSection(ByVal Name As String, ByVal PropName As String, ByVal LastAnalysis As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(39)> Function SetGroup(ByVal Name As String, ByVal Selected As Boolean) As Integer

    ''' <summary>
    ''' NumberItems is ByVal here, but ByRef in GetTargetDispl. Active is Optional with a default of
    ''' True, and that default is compiled into callers.
    ''' </summary>
    <DispId(40)> Function SetTargetDispl(ByVal NumberItems As Integer, ByRef LoadCase() As String, ByRef Point() As String, ByRef Displ() As Double, _
    Optional ByVal Active As Boolean = True) As Integer

    ''' <summary>
    ''' ModalCase is a single ByVal string, while Mode and Period are ByRef arrays sized for
    ''' NumberItems. Active defaults to True, as in SetTargetDispl.
    ''' </summary>
    <DispId(41)> Function SetTargetPeriod(ByVal NumberItems As Integer, ByVal ModalCase As String, ByRef Mode() As Integer, ByRef Period() As Double, _
    Optional ByVal Active As Boolean = True) As Integer

    <DispId(42)> Function StartDesign() As Integer

    <DispId(45)> Function VerifyPassed(ByRef NumberItems As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MyName() As String) As Integer

    <DispId(46)> Function VerifySections(ByRef NumberItems As Integer, ByRef MyName() As String) As Integer

    <DispId(68)> ReadOnly Property SP16_13330_2011() As cDStSP16_13330_2011

    <DispId(72)> ReadOnly Property Canadian_S16_14() As cDStCanadian_S16_14

    <DispId(73)> ReadOnly Property Canadian_S16_19() As cDStCanadian_S16_19

    <DispId(48)> ReadOnly Property AISC360_10() As cDStAISC360_10

    <DispId(67)> ReadOnly Property AISC360_16() As cDStAISC360_16

    <DispId(75)> ReadOnly Property EN1993_1_1_2005() As cDStEN1993_1_1_2005

    <DispId(77)> ReadOnly Property AISC360_22() As cDStAISC360_22

    <DispId(2)> ReadOnly Property AISC_ASD89() As cDStAISC_ASD89

    <DispId(63)> Function GetComboAutoGenerate(ByRef AutoGenerate As Boolean) As Integer

    ''' <summary>
    ''' ItemType is required here, not Optional as in the summary methods. Table and Field are plain
    ''' inputs, and the results come back in the ByRef count and arrays.
    ''' </summary>
    <DispId(54)> Function GetDetailResultsText(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Text() As String) As Integer

    ''' <summary>
    ''' It has the same inputs as GetDetailResultsText, but the values come back in a Double array
    ''' instead of a String array.
    ''' </summary>
    <DispId(55)> Function GetDetailResultsValue(ByVal Name As String, ByVal ItemType As eItemType, ByVal Table As Integer, ByVal Field As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef Value() As Double) As Integer

    <DispId(64)> Function SetComboAutoGenerate(ByVal AutoGenerate As Boolean) As Integer

    <DispId(78)> ReadOnly Property EN1993_1_1_2022() As cDStEN1993_1_1_2022

    <DispId(79)> ReadOnly Property SP16_13330_2017() As cDStSP16_13330_2017


End Interface
''' <summary>
''' This interface has only one member, the read-only DesignForces property. It is the path callers
''' take to reach cDesignForces.
''' </summary>
<Guid("53E0C694-7E67-4A33-9ECE-23817291BFEA")> _
Public Interface cDesignResults
    <DispId(1)> ReadOnly Property DesignForces() As cDesignForces
End Interface
<Guid("C6FCD8D4-A559-4A73-A444-5F36C65C22D1")> _
Public Interface cDesignForces

    ''' <summary>
    ''' The three members share one signature and differ only in name and DispId. Any parameter
    ''' change must be made to all three to keep them interchangeable for callers.
    ''' </summary>
    <DispId(1)> Function BeamDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(2)> Function BraceDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(3)> Function ColumnDesignForces(ByVal Name As String, ByRef NumberResults As Integer, ByRef FrameName() As String, ByRef ComboName() As String, ByRef Station() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer


End Interface
