' Declares the COM entry point for analysis load cases. Shared members rename, count, list, delete
' and classify cases by name, and each read-only property hands out a separate interface for one
' kind of case. Count and GetNameList take an optional eLoadCaseType filter. Design type, design
' action and schedule name are each set and read by case name.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("47d70518-dca2-4dfb-96e5-812375fb91e5")> _
Public Interface cLoadCases

	<System.Runtime.InteropServices.DispId(1)> ReadOnly Property Buckling() As cCaseBuckling

	<System.Runtime.InteropServices.DispId(2)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	''' <summary>
	''' The CaseType default is written as 0 rather than as a named member. GetNameList uses the
	''' same default, so both calls filter alike when it is omitted.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function Count(Optional ByVal CaseType As eLoadCaseType = 0) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(5)> ReadOnly Property DirHistLinear() As cCaseDirectHistoryLinear

	<System.Runtime.InteropServices.DispId(6)> ReadOnly Property DirHistNonlinear() As cCaseDirectHistoryNonlinear

	<System.Runtime.InteropServices.DispId(7)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal CaseType As eLoadCaseType = 0) As Integer

	''' <summary>
	''' GetTypeOAPI_1 returns CaseType and SubType like GetTypeOAPI, plus DesignType,
	''' DesignTypeOption and Auto. A caller that needs only the first two can use the shorter
	''' GetTypeOAPI.
	''' </summary>
	<System.Runtime.InteropServices.DispId(27)> Function GetTypeOAPI_1(ByVal Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer

	<System.Runtime.InteropServices.DispId(10)> ReadOnly Property HyperStatic() As cCaseHyperStatic

	<System.Runtime.InteropServices.DispId(11)> ReadOnly Property ModalEigen() As cCaseModalEigen

	<System.Runtime.InteropServices.DispId(12)> ReadOnly Property ModalRitz() As cCaseModalRitz

	<System.Runtime.InteropServices.DispId(13)> ReadOnly Property ModHistLinear() As cCaseModalHistoryLinear

	<System.Runtime.InteropServices.DispId(14)> ReadOnly Property ModHistNonlinear() As cCaseModalHistoryNonlinear

	<System.Runtime.InteropServices.DispId(15)> ReadOnly Property ResponseSpectrum() As cCaseResponseSpectrum

	''' <summary>
	''' SetDesignType takes DesignTypeOption first and an optional DesignType that defaults to Dead.
	''' That is the reverse of the order in which GetTypeOAPI_1 returns these two values.
	''' </summary>
	<System.Runtime.InteropServices.DispId(16)> Function SetDesignType(ByVal Name As String, ByVal DesignTypeOption As Integer, Optional ByVal DesignType As eLoadPatternType = eLoadPatternType.Dead) As Integer

	<System.Runtime.InteropServices.DispId(18)> ReadOnly Property StaticLinear() As cCaseStaticLinear

	<System.Runtime.InteropServices.DispId(19)> ReadOnly Property StaticNonlinear() As cCaseStaticNonlinear

	<System.Runtime.InteropServices.DispId(20)> ReadOnly Property StaticNonlinearStaged() As cCaseStaticNonlinearStaged

	<System.Runtime.InteropServices.DispId(26)> Function GetTypeOAPI(ByVal Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer) As Integer

	<System.Runtime.InteropServices.DispId(28)> ReadOnly Property ExternalResults() As cCaseExternalResults

	<System.Runtime.InteropServices.DispId(21)> Function GetDesignAction(ByVal Name As String, ByRef DesignActionOption As Integer, ByRef DesignAction As eDesignActionType) As Integer

	<System.Runtime.InteropServices.DispId(22)> ReadOnly Property Moving() As cCaseMovingLoad

	<System.Runtime.InteropServices.DispId(23)> ReadOnly Property PSD() As cCasePowerSpectralDensity

	''' <summary>
	''' SetDesignAction follows GetDesignAction, with DesignAction optional and defaulting to
	''' LongTermComposite. It uses DispId 17 even though it is declared after DispId 23.
	''' </summary>
	<System.Runtime.InteropServices.DispId(17)> Function SetDesignAction(ByVal Name As String, ByVal DesignActionOption As Integer, Optional ByVal DesignAction As eDesignActionType = eDesignActionType.LongTermComposite) As Integer

	<System.Runtime.InteropServices.DispId(24)> ReadOnly Property StaticLinearMultistep() As cCaseStaticLinearMultistep

	<System.Runtime.InteropServices.DispId(25)> ReadOnly Property SteadyState() As cCaseSteadyState

	''' <summary>
	''' The schedule methods have unmarked parameters, which VB passes ByVal. Only ScheduleName in
	''' GetScheduleName is ByRef and returns a value.
	''' </summary>
	<System.Runtime.InteropServices.DispId(29)> Function GetScheduleName(LoadName As String, ByRef ScheduleName As String) As Integer

	<System.Runtime.InteropServices.DispId(30)> Function SetScheduleName(LoadName As String, ScheduleName As String) As Integer

End Interface
