' Exposes point elements through the cPointElm interface by forwarding each call to ObjInner,
' inherited from cWrapper(Of cPointElm), with the same arguments in the same order, and returning
' the inner integer result untouched. Every implementing method is Private, so callers reach them
' only through a cPointElm reference. ByRef scalars and arrays pass straight through, so whatever
' the inner object writes into them, including arrays it allocates or resizes, reaches the caller
' directly. The two constructors only pass their argument on to the base class.
Imports System
Imports System.Runtime.InteropServices
Class wPointElm
	Inherits cWrapper(Of cPointElm)
	Implements cPointElm
	#Region "Methods"
	Private Function Count() As Integer Implements cPointElm.Count
		Return ObjInner.Count()
	End Function
	''' <summary>
	''' The Count passed on is this method's ByRef parameter, which shadows the Count function, so
	''' the number the inner call writes lands in the caller's variable; the Name default is passed
	''' explicitly.
	''' </summary>
	Private Function CountConstraint(ByRef Count As Integer, Optional ByVal Name As String = "") As Integer Implements cPointElm.CountConstraint
		Return ObjInner.CountConstraint(Count,Name)
	End Function
	''' <summary>
	''' Both optional filters take this wrapper's defaults and are always passed explicitly, so the
	''' inner object never applies defaults of its own for Name or LoadPat.
	''' </summary>
	Private Function CountLoadDispl(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer Implements cPointElm.CountLoadDispl
		Return ObjInner.CountLoadDispl(Count,Name,LoadPat)
	End Function
	Private Function CountLoadForce(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer Implements cPointElm.CountLoadForce
		Return ObjInner.CountLoadForce(Count,Name,LoadPat)
	End Function
	Private Function CountRestraint() As Integer Implements cPointElm.CountRestraint
		Return ObjInner.CountRestraint()
	End Function
	Private Function CountSpring() As Integer Implements cPointElm.CountSpring
		Return ObjInner.CountSpring()
	End Function
	''' <summary>
	''' The arrays are ByRef so arrays the inner object allocates or resizes replace the caller's
	''' own; nothing here checks their lengths against NumberItems.
	''' </summary>
	Private Function GetConnectivity(ByVal Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String, ByRef PointNumber() As Integer) As Integer Implements cPointElm.GetConnectivity
		Return ObjInner.GetConnectivity(Name,NumberItems,ObjectType,ObjectName,PointNumber)
	End Function
	''' <summary>
	''' When the caller omits ItemTypeElm, eItemTypeElm.Element from this signature is what the
	''' inner object receives.
	''' </summary>
	Private Function GetConstraint(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef ConstraintName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cPointElm.GetConstraint
		Return ObjInner.GetConstraint(Name,NumberItems,PointName,ConstraintName,ItemTypeElm)
	End Function
	''' <summary>
	''' CSys defaults to "Global" at this boundary; X, Y and Z are filled only by the inner call and
	''' come back through ByRef.
	''' </summary>
	Private Function GetCoordCartesian(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointElm.GetCoordCartesian
		Return ObjInner.GetCoordCartesian(Name,X,Y,Z,CSys)
	End Function
	''' <summary>
	''' Six of the ten output arrays are Double (U1 to R3), so the argument order must match the
	''' inner signature exactly; swapping two would exchange components silently with no type error.
	''' </summary>
	Private Function GetLoadDispl(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cPointElm.GetLoadDispl
		Return ObjInner.GetLoadDispl(Name,NumberItems,PointName,LoadPat,LcStep,CSys,U1,U2,U3,R1,R2,R3,ItemTypeElm)
	End Function
	''' <summary>
	''' Same pass-through as GetLoadDispl, with forces F1 to F3 and moments M1 to M3 in place of
	''' displacements; the same ordering hazard applies.
	''' </summary>
	Private Function GetLoadForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer Implements cPointElm.GetLoadForce
		Return ObjInner.GetLoadForce(Name,NumberItems,PointName,LoadPat,LcStep,CSys,F1,F2,F3,M1,M2,M3,ItemTypeElm)
	End Function
	Private Function GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double) As Integer Implements cPointElm.GetLocalAxes
		Return ObjInner.GetLocalAxes(Name,A,B,C)
	End Function
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPointElm.GetNameList
		Return ObjInner.GetNameList(NumberNames,MyName)
	End Function
	Private Function GetObj(ByVal Name As String, ByRef Obj As String, ByRef ObjType As Integer) As Integer Implements cPointElm.GetObj
		Return ObjInner.GetObj(Name,Obj,ObjType)
	End Function
	Private Function GetPatternValue(ByVal Name As String, ByVal PatternName As String, ByRef Value As Double) As Integer Implements cPointElm.GetPatternValue
		Return ObjInner.GetPatternValue(Name,PatternName,Value)
	End Function
	''' <summary>
	''' Value is ByRef, so the inner call may hand back a new Boolean array; the wrapper never
	''' inspects its length.
	''' </summary>
	Private Function GetRestraint(ByVal Name As String, ByRef Value() As Boolean) As Integer Implements cPointElm.GetRestraint
		Return ObjInner.GetRestraint(Name,Value)
	End Function
	Private Function GetSpring(ByVal Name As String, ByRef K() As Double) As Integer Implements cPointElm.GetSpring
		Return ObjInner.GetSpring(Name,K)
	End Function
	Private Function GetSpringCoupled(ByVal Name As String, ByRef K() As Double) As Integer Implements cPointElm.GetSpringCoupled
		Return ObjInner.GetSpringCoupled(Name,K)
	End Function
	Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer Implements cPointElm.GetTransformationMatrix
		Return ObjInner.GetTransformationMatrix(Name,Value)
	End Function
	Private Function IsSpringCoupled(ByVal Name As String, ByRef IsCoupled As Boolean) As Integer Implements cPointElm.IsSpringCoupled
		Return ObjInner.IsSpringCoupled(Name,IsCoupled)
	End Function
	#End Region
	''' <summary>
	''' Same pass-through as the region above; CSys again defaults to "Global" before being
	''' forwarded.
	''' </summary>
	Private Function GetCoordCylindrical(ByVal Name As String, ByRef R As Double, ByRef Theta As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointElm.GetCoordCylindrical
		Return ObjInner.GetCoordCylindrical(Name, R, Theta, Z, CSys)
	End Function

	Private Function GetCoordSpherical(ByVal Name As String, ByRef R As Double, ByRef A As Double, ByRef B As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointElm.GetCoordSpherical
		Return ObjInner.GetCoordSpherical(Name, R, A, B, CSys)
	End Function

	Private Function GetMergeNumber(ByVal Name As String, ByRef MergeNumber As Integer) As Integer Implements cPointElm.GetMergeNumber
		Return ObjInner.GetMergeNumber(Name, MergeNumber)
	End Function

	''' <summary>
	''' Passes objInner unchanged to the cWrapper base constructor; nothing here checks its type
	''' even though it is declared As Object.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	''' <summary>
	''' Alternative constructor that gives the base a channel name instead of an object; what the
	''' name is used for is decided in cWrapper.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
