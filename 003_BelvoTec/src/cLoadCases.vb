' Declares the COM entry point for analysis cases. ReadOnly properties hand out one typed
' interface per case kind. The functions here rename, delete, count, list and classify cases by
' Name. Optional case-type filters default to CType(0, eLoadCaseType), and a few members come in
' suffixed variants with identical parameter lists but separate DispIds.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("A12C90C0-2514-4D12-AADD-39D8D070407D")> _
Public Interface cLoadCases
	
	<DispId(1)> ReadOnly Property Buckling() As cCaseBuckling
	<DispId(2)> Function ChangeName(Name As String, NewName As String) As Integer
	''' <summary>
	''' Option Strict rejects an implicit Integer-to-enum conversion, so the default value has to be
	''' written as CType(0, eLoadCaseType).
	''' </summary>
	<DispId(3)> Function Count(Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer
	<DispId(4)> Function Delete(Name As String) As Integer
	<DispId(5)> ReadOnly Property DirHistLinear() As cCaseDirectHistoryLinear
	<DispId(6)> ReadOnly Property DirHistNonlinear() As cCaseDirectHistoryNonlinear
	<DispId(7)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer
	<DispId(26)> Function GetTypeOAPI(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer) As Integer
	<DispId(10)> ReadOnly Property HyperStatic() As cCaseHyperStatic
	<DispId(11)> ReadOnly Property ModalEigen() As cCaseModalEigen
	<DispId(12)> ReadOnly Property ModalRitz() As cCaseModalRitz
	<DispId(13)> ReadOnly Property ModHistLinear() As cCaseModalHistoryLinear
	<DispId(14)> ReadOnly Property ModHistNonlinear() As cCaseModalHistoryNonlinear
	<DispId(15)> ReadOnly Property ResponseSpectrum() As cCaseResponseSpectrum
	<DispId(16)> Function SetDesignType(Name As String, DesignTypeOption As Integer, Optional DesignType As eLoadPatternType = eLoadPatternType.Dead) As Integer
	<DispId(18)> ReadOnly Property StaticLinear() As cCaseStaticLinear
	<DispId(19)> ReadOnly Property StaticNonlinear() As cCaseStaticNonlinear
	<DispId(20)> ReadOnly Property StaticNonlinearStaged() As cCaseStaticNonlinearStaged
	''' <summary>
	''' GetTypeOAPI_1 and GetTypeOAPI_2 have identical parameter lists, yet they are separate COM
	''' members with DispIds 27 and 32. Changing one does not change the other.
	''' </summary>
	<DispId(27)> Function GetTypeOAPI_1(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer
	<DispId(28)> ReadOnly Property ExternalResults() As cCaseExternalResults
	''' <summary>
	''' DesignActionOption and DesignAction are returned as a pair, matching the pair of parameters
	''' that SetDesignAction takes.
	''' </summary>
	<DispId(21)> Function GetDesignAction(Name As String, ByRef DesignActionOption As Integer, ByRef DesignAction As eDesignActionType) As Integer
	<DispId(22)> ReadOnly Property Moving() As cCaseMovingLoad
	<DispId(23)> ReadOnly Property PSD() As cCasePowerSpectralDensity
	''' <summary>
	''' When DesignAction is omitted, it defaults to eDesignActionType.LongTermComposite.
	''' </summary>
	<DispId(17)> Function SetDesignAction(Name As String, DesignActionOption As Integer, Optional DesignAction As eDesignActionType = eDesignActionType.LongTermComposite) As Integer
	<DispId(24)> ReadOnly Property StaticLinearMultistep() As cCaseStaticLinearMultistep
	<DispId(31)> ReadOnly Property StaticNonlinearMultistep() As cCaseStaticNonlinearMultistep
	<DispId(25)> ReadOnly Property SteadyState() As cCaseSteadyState
	<DispId(29)> Function GetScheduleName(LoadName As String, ByRef ScheduleName As String) As Integer
	<DispId(30)> Function SetScheduleName(LoadName As String, ScheduleName As String) As Integer
	
	<DispId(32)> Function GetTypeOAPI_2(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer
	''' <summary>
	''' Has the same parameters and default filter as GetNameList, but binds through DispId 33
	''' instead of 7.
	''' </summary>
	<DispId(33)> Function GetNameList_1(ByRef NumberNames As Integer, ByRef MyName() As String, Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer
	
End Interface
