' Declares the COM interface for named sets. It covers reading and writing joint response-spectrum
' definitions, defining four kinds of bridge response, and listing sets with their types. Scalars
' are ByVal on the setters and ByRef on the getter, and arrays are ByRef throughout. Each setter's
' trailing options are Optional with defaults fixed here, so callers can omit them or pass them by
' name.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("01AA758E-A143-4026-AF32-99C83FA81185")> _
Public Interface cNamedSet

	<DispId(1)> Function GetJointRespSpec(Name As String, ByRef LoadCase As String, ByRef NumberJoints As Integer, ByRef JointNames() As String, ByRef CoordSys As String, ByRef Direction As Integer, ByRef Abscissa As Integer, ByRef Ordinate As Integer, ByRef DefaultFreq As Boolean, ByRef StructuralFreq As Boolean, ByRef NumberUserFreq As Integer, ByRef UserFreqValues() As Double, ByRef NumberDampValues As Integer, ByRef DampingValues() As Double, ByRef AbscissaPlotType As Integer, ByRef SpectrumWidening As Double, ByRef OrdinatePlotType As Integer, ByRef OrdinateScaleFactor As Double) As Integer
	''' <summary>
	''' Takes the same fields in the same order as GetJointRespSpec. The last four are Optional
	''' here, defaulting to 2, 0, 1 and 1.
	''' </summary>
	<DispId(2)> Function SetJointRespSpec(Name As String, LoadCase As String, NumberJoints As Integer, ByRef JointNames() As String, CoordSys As String, Direction As Integer, Abscissa As Integer, Ordinate As Integer, DefaultFreq As Boolean, StructuralFreq As Boolean, NumberUserFreq As Integer, ByRef UserFreqValues() As Double, NumberDampValues As Integer, ByRef DampingValues() As Double, Optional AbscissaPlotType As Integer = 2, Optional SpectrumWidening As Double = 0, Optional OrdinatePlotType As Integer = 1, Optional OrdinateScaleFactor As Double = 1) As Integer
	''' <summary>
	''' The three SetBridgeResponse force, stress and displacement methods share the same optional
	''' tail. Units defaults to kip_in_F, DistOpt to 0, TendonForce to False, CaseOpt to 1 and
	''' PhaseAngle to 0. iStep is a String.
	''' </summary>
	<DispId(3)> Function SetBridgeResponseForce(Name As String, BridgeObj As String, CaseCboName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseForce, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer
	<DispId(4)> Function SetBridgeResponseStress(Name As String, BridgeObj As String, CaseCboName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseStress, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer
	''' <summary>
	''' Displacement adds a TenthPoint flag and splits its response into separate DOF and location
	''' enums.
	''' </summary>
	<DispId(5)> Function SetBridgeResponseDisplacement(Name As String, BridgeObj As String, CaseCboName As String, TenthPoint As Boolean, ResultFor As eBridgeResponsePart, PartID As Integer, ResponseDOF As eBridgeResponseDisplDOF, ResponseLoc As eBridgeResponseDisplLoc, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer
	''' <summary>
	''' MultiValOpt is required in the other three bridge setters, but here it is Optional with
	''' default 1. This method also has no iStep.
	''' </summary>
	<DispId(6)> Function SetBridgeResponseDesignRating(Name As String, BridgeObj As String, RequestName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseDesignRating, Optional MultiValOpt As Integer = 1, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional ShowLimit1 As Boolean = False, Optional ShowLimit2 As Boolean = False) As Integer
	''' <summary>
	''' MyType is returned beside MyName. NSType defaults to eNamedSetType.All.
	''' </summary>
	<DispId(7)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As eNamedSetType, Optional NSType As eNamedSetType = eNamedSetType.All) As Integer
	
End Interface
