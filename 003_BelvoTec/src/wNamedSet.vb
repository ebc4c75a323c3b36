' Forwards named set calls to the inner object, returning its integer result. GetNameList is the
' exception: it runs a version check first and can return -99 without calling the inner object at
' all. The setters take long fixed argument lists, which are passed on strictly in declared order,
' with their optional values always filled.
Option Explicit On
Imports System.Runtime.CompilerServices
Friend Class wNamedSet
	Inherits cWrapper(Of BelvoTec.cNamedSet)
	Implements cNamedSet
	''' <summary>
	''' Eighteen arguments, seventeen of them ByRef, are forwarded in order. The two counts
	''' accompany their matching arrays, UserFreqValues and DampingValues.
	''' </summary>
	Private Function cNamedSet_GetJointRespSpec(Name As String, ByRef LoadCase As String, ByRef NumberJoints As Integer, ByRef JointNames() As String, ByRef CoordSys As String, ByRef Direction As Integer, ByRef Abscissa As Integer, ByRef Ordinate As Integer, ByRef DefaultFreq As Boolean, ByRef StructuralFreq As Boolean, ByRef NumberUserFreq As Integer, ByRef UserFreqValues() As Double, ByRef NumberDampValues As Integer, ByRef DampingValues() As Double, ByRef AbscissaPlotType As Integer, ByRef SpectrumWidening As Double, ByRef OrdinatePlotType As Integer, ByRef OrdinateScaleFactor As Double) As Integer Implements cNamedSet.GetJointRespSpec
		Return ObjInner.GetJointRespSpec(Name, LoadCase, NumberJoints, JointNames, CoordSys, Direction, Abscissa, Ordinate, DefaultFreq, StructuralFreq, NumberUserFreq, UserFreqValues, NumberDampValues, DampingValues, AbscissaPlotType, SpectrumWidening, OrdinatePlotType, OrdinateScaleFactor)
	End Function
	''' <summary>
	''' When the last four arguments are omitted, 2, 0, 1 and 1 are forwarded for the plot types,
	''' widening and scale factor.
	''' </summary>
	Private Function cNamedSet_SetJointRespSpec(Name As String, LoadCase As String, NumberJoints As Integer, ByRef JointNames() As String, CoordSys As String, Direction As Integer, Abscissa As Integer, Ordinate As Integer, DefaultFreq As Boolean, StructuralFreq As Boolean, NumberUserFreq As Integer, ByRef UserFreqValues() As Double, NumberDampValues As Integer, ByRef DampingValues() As Double, Optional AbscissaPlotType As Integer = 2, Optional SpectrumWidening As Double = 0, Optional OrdinatePlotType As Integer = 1, Optional OrdinateScaleFactor As Double = 1) As Integer Implements cNamedSet.SetJointRespSpec
		Return ObjInner.SetJointRespSpec(Name, LoadCase, NumberJoints, JointNames, CoordSys, Direction, Abscissa, Ordinate, DefaultFreq, StructuralFreq, NumberUserFreq, UserFreqValues, NumberDampValues, DampingValues, AbscissaPlotType, SpectrumWidening, OrdinatePlotType, OrdinateScaleFactor)
	End Function
	''' <summary>
	''' The force and stress setters share one parameter layout and differ only in the Response
	''' enum. Units defaults to kip_in_F, and the other four optional values default to 0, False, 1
	''' and 0.
	''' </summary>
	Private Function cNamedSet_SetBridgeResponseForce(Name As String, BridgeObj As String, CaseCboName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseForce, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer Implements cNamedSet.SetBridgeResponseForce
		Return ObjInner.SetBridgeResponseForce(Name, BridgeObj, CaseCboName, ResultFor, PartID, Response, MultiValOpt, iStep, Units, DistOpt, TendonForce, CaseOpt, PhaseAngle)
	End Function
	Private Function cNamedSet_SetBridgeResponseStress(Name As String, BridgeObj As String, CaseCboName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseStress, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer Implements cNamedSet.SetBridgeResponseStress
		Return ObjInner.SetBridgeResponseStress(Name, BridgeObj, CaseCboName, ResultFor, PartID, Response, MultiValOpt, iStep, Units, DistOpt, TendonForce, CaseOpt, PhaseAngle)
	End Function
	''' <summary>
	''' This takes two values where the force setter takes one Response: a DOF and a location. It
	''' also adds TenthPoint before ResultFor, which shifts the position of every later argument.
	''' </summary>
	Private Function cNamedSet_SetBridgeResponseDisplacement(Name As String, BridgeObj As String, CaseCboName As String, TenthPoint As Boolean, ResultFor As eBridgeResponsePart, PartID As Integer, ResponseDOF As eBridgeResponseDisplDOF, ResponseLoc As eBridgeResponseDisplLoc, MultiValOpt As Integer, iStep As String, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional TendonForce As Boolean = False, Optional CaseOpt As Integer = 1, Optional PhaseAngle As Double = 0) As Integer Implements cNamedSet.SetBridgeResponseDisplacement
		Return ObjInner.SetBridgeResponseDisplacement(Name, BridgeObj, CaseCboName, TenthPoint, ResultFor, PartID, ResponseDOF, ResponseLoc, MultiValOpt, iStep, Units, DistOpt, TendonForce, CaseOpt, PhaseAngle)
	End Function
	''' <summary>
	''' Here MultiValOpt is optional with a default of 1. The call has no step, tendon, case or
	''' phase arguments, and instead takes two ShowLimit flags.
	''' </summary>
	Private Function cNamedSet_SetBridgeResponseDesignRating(Name As String, BridgeObj As String, RequestName As String, ResultFor As eBridgeResponsePart, PartID As Integer, Response As eBridgeResponseDesignRating, Optional MultiValOpt As Integer = 1, Optional Units As eUnits = eUnits.kip_in_F, Optional DistOpt As Integer = 0, Optional ShowLimit1 As Boolean = False, Optional ShowLimit2 As Boolean = False) As Integer Implements cNamedSet.SetBridgeResponseDesignRating
		Return ObjInner.SetBridgeResponseDesignRating(Name, BridgeObj, RequestName, ResultFor, PartID, Response, MultiValOpt, Units, DistOpt, ShowLimit1, ShowLimit2)
	End Function
	Private Function cNamedSet_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As eNamedSetType, Optional NSType As eNamedSetType = eNamedSetType.All) As Integer Implements cNamedSet.GetNameList
		' The check runs before any inner call. When CheckVersionMethod returns True, the function
		' returns -99 and leaves every ByRef output exactly as the caller passed it.
		If (CheckVersionMethod(1.011, 1.011, 1.011, 0, 0)) Then
            Return -99
        End If
        ' This is reached only when the check returns False. NSType defaults to eNamedSetType.All
        ' when omitted.
        Return ObjInner.GetNameList(NumberNames, MyName, MyType, NSType)
    End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
