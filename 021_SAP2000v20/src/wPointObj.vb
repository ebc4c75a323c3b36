' Adapts the cPointObj interface onto an inner object in the same way as the link wrapper. Each
' private Implements method forwards its arguments positionally to the same-named member of
' ObjInner and returns the Integer result as is, keeping no state and imposing no call order.
' Outputs, including arrays and counts, reach the caller only through the chain of ByRef
' parameters. Optional defaults differ between members, for example CSys "Local" versus "Global"
' and IsLocalCSys True versus False, and every one is passed explicitly. Option Strict Off permits
' late binding and implicit narrowing conversions throughout.
Option Strict Off
Option Explicit On
''' <summary>
''' As a Friend type with private interface methods, it is used only through cPointObj references.
''' It is created through one of the two constructors at the end.
''' </summary>
Friend Class wPointObj
	Inherits cWrapper(Of cPointObj)
	Implements cPointObj
	
	''' <summary>
	''' Name is ByRef, so the inner call can hand a name back. UserName, CSys, MergeOff and
	''' MergeNumber are forwarded with their defaults ("", "Global", False, 0) when the caller omits
	''' them.
	''' </summary>
	Private Function cPointObj_AddCartesian(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef Name As String, Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global", Optional ByVal MergeOff As Boolean = False, Optional ByVal MergeNumber As Integer = 0) As Integer Implements cPointObj.AddCartesian
		Return ObjInner.AddCartesian(X, Y, Z, Name, UserName, CSys, MergeOff, MergeNumber)
	End Function
	Private Function cPointObj_ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPointObj.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	''' <summary>
	''' The count is the return value itself, with no ByRef output.
	''' </summary>
	Private Function cPointObj_Count() As Integer Implements cPointObj.Count
		Return ObjInner.Count
	End Function
	''' <summary>
	''' Count is a ByRef output, separate from the Integer return value. Name and LoadPat default to
	''' empty strings, which are forwarded unchanged; their effect as filters is decided by the
	''' inner object.
	''' </summary>
	Private Function cPointObj_CountLoadDispl(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer Implements cPointObj.CountLoadDispl
		Return ObjInner.CountLoadDispl(Count, Name, LoadPat)
	End Function
	''' <summary>
	''' This mirrors CountLoadDispl. The result lands in Count and the return value is passed
	''' through as is.
	''' </summary>
	Private Function cPointObj_CountLoadForce(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer Implements cPointObj.CountLoadForce
		Return ObjInner.CountLoadForce(Count, Name, LoadPat)
	End Function
	''' <summary>
	''' Unlike CountLoadDispl, this count has no parameters and comes back directly as the return
	''' value. CountRestraint and CountSpring follow the same shape.
	''' </summary>
	Private Function cPointObj_CountPanelZone() As Integer Implements cPointObj.CountPanelZone
		Return ObjInner.CountPanelZone
	End Function
	Private Function cPointObj_CountRestraint() As Integer Implements cPointObj.CountRestraint
		Return ObjInner.CountRestraint
	End Function
	Private Function cPointObj_CountSpring() As Integer Implements cPointObj.CountSpring
		Return ObjInner.CountSpring
	End Function
	Private Function cPointObj_DeleteLoadDispl(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteLoadDispl
		Return ObjInner.DeleteLoadDispl(Name, LoadPat, ItemType)
	End Function
	Private Function cPointObj_DeleteLoadForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteLoadForce
		Return ObjInner.DeleteLoadForce(Name, LoadPat, ItemType)
	End Function
	''' <summary>
	''' Deletes in this file take Name plus an optional ItemType, and both are forwarded in that
	''' order.
	''' </summary>
	Private Function cPointObj_DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteMass
		Return ObjInner.DeleteMass(Name, ItemType)
	End Function
	Private Function cPointObj_DeletePanelZone(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeletePanelZone
		Return ObjInner.DeletePanelZone(Name, ItemType)
	End Function
	Private Function cPointObj_DeleteRestraint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteRestraint
		Return ObjInner.DeleteRestraint(Name, ItemType)
	End Function
	Private Function cPointObj_DeleteSpecialPoint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteSpecialPoint
		Return ObjInner.DeleteSpecialPoint(Name, ItemType)
	End Function
	Private Function cPointObj_DeleteSpring(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteSpring
		Return ObjInner.DeleteSpring(Name, ItemType)
	End Function
	''' <summary>
	''' CommonTo is a ByRef Integer written by the inner call.
	''' </summary>
	Private Function cPointObj_GetCommonTo(ByVal Name As String, ByRef CommonTo As Integer) As Integer Implements cPointObj.GetCommonTo
		Return ObjInner.GetCommonTo(Name, CommonTo)
	End Function
	''' <summary>
	''' ObjectType, ObjectName and PointNumber are ByRef arrays returned alongside NumberItems.
	''' ObjectType and PointNumber are both Integer arrays, so their order must stay as the inner
	''' member expects.
	''' </summary>
	Private Function cPointObj_GetConnectivity(ByVal Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String, ByRef PointNumber() As Integer) As Integer Implements cPointObj.GetConnectivity
		Return ObjInner.GetConnectivity(Name, NumberItems, ObjectType, ObjectName, PointNumber)
	End Function
	''' <summary>
	''' CSys defaults to "Global" and is always forwarded. X, Y and Z come back through ByRef.
	''' </summary>
	Private Function cPointObj_GetCoordCartesian(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointObj.GetCoordCartesian
		Return ObjInner.GetCoordCartesian(Name, X, Y, Z, CSys)
	End Function
	''' <summary>
	''' The shape is the same as GetCoordCartesian, with R, Theta and Z as the ByRef outputs.
	''' </summary>
	Private Function cPointObj_GetCoordCylindrical(ByVal Name As String, ByRef R As Double, ByRef Theta As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointObj.GetCoordCylindrical
		Return ObjInner.GetCoordCylindrical(Name, R, Theta, Z, CSys)
	End Function
	''' <summary>
	''' R, A and B are ByRef Double outputs. The optional CSys is forwarded as given.
	''' </summary>
	Private Function cPointObj_GetCoordSpherical(ByVal Name As String, ByRef R As Double, ByRef A As Double, ByRef B As Double, Optional ByVal CSys As String = "Global") As Integer Implements cPointObj.GetCoordSpherical
		Return ObjInner.GetCoordSpherical(Name, R, A, B, CSys)
	End Function
	Private Function cPointObj_GetElm(ByVal Name As String, ByRef Elm As String) As Integer Implements cPointObj.GetElm
		Return ObjInner.GetElm(Name, Elm)
	End Function
	Private Function cPointObj_GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cPointObj.GetGUID
		Return ObjInner.GetGUID(Name, GUID)
	End Function
	''' <summary>
	''' NumberItems and eleven ByRef arrays are forwarded in order: PointName, LoadPat, the Integer
	''' array LcStep, the String array CSys, and six Double arrays U1 to R3.
	''' </summary>
	Private Function cPointObj_GetLoadDispl(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.GetLoadDispl
		Return ObjInner.GetLoadDispl(Name, NumberItems, PointName, LoadPat, LcStep, CSys, U1, U2, U3, R1, R2, R3, ItemType)
	End Function
	''' <summary>
	''' This has the same layout as GetLoadDispl, with F1 to M3 in place of U1 to R3. Reordering
	''' same-typed arrays would compile but swap data.
	''' </summary>
	Private Function cPointObj_GetLoadForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.GetLoadForce
		Return ObjInner.GetLoadForce(Name, NumberItems, PointName, LoadPat, LcStep, CSys, F1, F2, F3, M1, M2, M3, ItemType)
	End Function
	''' <summary>
	''' Three angles A, B and C plus the Advanced flag come back ByRef, whereas the link wrapper
	''' returns a single angle.
	''' </summary>
	Private Function cPointObj_GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Advanced As Boolean) As Integer Implements cPointObj.GetLocalAxes
		Return ObjInner.GetLocalAxes(Name, A, B, C, Advanced)
	End Function
	''' <summary>
	''' M is a whole ByRef array, so a replacement array from the inner call reaches the caller.
	''' </summary>
	Private Function cPointObj_GetMass(ByVal Name As String, ByRef M() As Double) As Integer Implements cPointObj.GetMass
		Return ObjInner.GetMass(Name, M)
	End Function
	Private Function cPointObj_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cPointObj.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' Eight ByRef outputs of mixed types are forwarded: Integer, Double, Double, Double, String,
	''' Integer, Integer and Double. K1 and K2 are adjacent Doubles, so their order matters.
	''' </summary>
	Private Function cPointObj_GetPanelZone(ByVal Name As String, ByRef PropType As Integer, ByRef Thickness As Double, ByRef K1 As Double, ByRef K2 As Double, ByRef LinkProp As String, ByRef Connectivity As Integer, ByRef LocalAxisFrom As Integer, ByRef LocalAxisAngle As Double) As Integer Implements cPointObj.GetPanelZone
		Return ObjInner.GetPanelZone(Name, PropType, Thickness, K1, K2, LinkProp, Connectivity, LocalAxisFrom, LocalAxisAngle)
	End Function
	''' <summary>
	''' Value is a ByRef Boolean array.
	''' </summary>
	Private Function cPointObj_GetRestraint(ByVal Name As String, ByRef Value() As Boolean) As Integer Implements cPointObj.GetRestraint
		Return ObjInner.GetRestraint(Name, Value)
	End Function
	Private Function cPointObj_GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cPointObj.GetSelected
		Return ObjInner.GetSelected(Name, Selected)
	End Function
	Private Function cPointObj_GetSpecialPoint(ByVal Name As String, ByRef SpecialPoint As Boolean) As Integer Implements cPointObj.GetSpecialPoint
		Return ObjInner.GetSpecialPoint(Name, SpecialPoint)
	End Function
	''' <summary>
	''' GetSpring and GetSpringCoupled both take a ByRef Double array K but call different inner
	''' members. Which one is used decides what lands in K.
	''' </summary>
	Private Function cPointObj_GetSpring(ByVal Name As String, ByRef K() As Double) As Integer Implements cPointObj.GetSpring
		Return ObjInner.GetSpring(Name, K)
	End Function
	Private Function cPointObj_GetSpringCoupled(ByVal Name As String, ByRef K() As Double) As Integer Implements cPointObj.GetSpringCoupled
		Return ObjInner.GetSpringCoupled(Name, K)
	End Function
	Private Function cPointObj_GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements cPointObj.GetTransformationMatrix
		Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
	End Function
	''' <summary>
	''' IsCoupled is a ByRef Boolean written by the inner call.
	''' </summary>
	Private Function cPointObj_IsSpringCoupled(ByVal Name As String, ByRef IsCoupled As Boolean) As Integer Implements cPointObj.IsSpringCoupled
		Return ObjInner.IsSpringCoupled(Name, IsCoupled)
	End Function
	Private Function cPointObj_SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetGroupAssign
		Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
	End Function
	Private Function cPointObj_SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements cPointObj.SetGUID
		Return ObjInner.SetGUID(Name, GUID)
	End Function
	''' <summary>
	''' CSys defaults to "Local" here, but to "Global" in SetLoadForce. Omitting CSys therefore
	''' gives different frames for the two setters. Replace defaults to False.
	''' </summary>
	Private Function cPointObj_SetLoadDispl(ByVal Name As String, ByVal LoadPat As String, ByRef Value() As Double, Optional ByVal Replace As Boolean = False, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetLoadDispl
		Return ObjInner.SetLoadDispl(Name, LoadPat, Value, Replace, CSys, ItemType)
	End Function
	''' <summary>
	''' Value is a ByRef Double array. Replace defaults to False and CSys to "Global".
	''' </summary>
	Private Function cPointObj_SetLoadForce(ByVal Name As String, ByVal LoadPat As String, ByRef Value() As Double, Optional ByVal Replace As Boolean = False, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetLoadForce
		Return ObjInner.SetLoadForce(Name, LoadPat, Value, Replace, CSys, ItemType)
	End Function
	''' <summary>
	''' ItemType comes before IsLocalCSys and Replace, an order that differs from the load setters.
	''' IsLocalCSys defaults to True.
	''' </summary>
	Private Function cPointObj_SetMass(ByVal Name As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetMass
		Return ObjInner.SetMass(Name, M, ItemType, IsLocalCSys, Replace)
	End Function
	''' <summary>
	''' MatProp sits between Name and M. The other arguments follow the SetMass order and defaults.
	''' </summary>
	Private Function cPointObj_SetMassByVolume(ByVal Name As String, ByVal MatProp As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetMassByVolume
		Return ObjInner.SetMassByVolume(Name, MatProp, M, ItemType, IsLocalCSys, Replace)
	End Function
	''' <summary>
	''' This takes the same arguments, order and defaults as SetMass.
	''' </summary>
	Private Function cPointObj_SetMassByWeight(ByVal Name As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetMassByWeight
		Return ObjInner.SetMassByWeight(Name, M, ItemType, IsLocalCSys, Replace)
	End Function
	''' <summary>
	''' The eight inputs are passed by value, in the order GetPanelZone returns them, with ItemType
	''' appended.
	''' </summary>
	Private Function cPointObj_SetPanelZone(ByVal Name As String, ByVal PropType As Integer, ByVal Thickness As Double, ByVal K1 As Double, ByVal K2 As Double, ByVal LinkProp As String, ByVal Connectivity As Integer, ByVal LocalAxisFrom As Integer, ByVal LocalAxisAngle As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetPanelZone
		Return ObjInner.SetPanelZone(Name, PropType, Thickness, K1, K2, LinkProp, Connectivity, LocalAxisFrom, LocalAxisAngle, ItemType)
	End Function
	''' <summary>
	''' Value is a ByRef Boolean array, so the inner call could alter the caller's array.
	''' </summary>
	Private Function cPointObj_SetRestraint(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetRestraint
		Return ObjInner.SetRestraint(Name, Value, ItemType)
	End Function
	Private Function cPointObj_SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetSelected
		Return ObjInner.SetSelected(Name, Selected, ItemType)
	End Function
	Private Function cPointObj_SetSpecialPoint(ByVal Name As String, ByVal SpecialPoint As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetSpecialPoint
		Return ObjInner.SetSpecialPoint(Name, SpecialPoint, ItemType)
	End Function
	''' <summary>
	''' IsLocalCSys defaults to True here but to False in SetSpringCoupled. Callers that omit it get
	''' different frames in the two setters.
	''' </summary>
	Private Function cPointObj_SetSpring(ByVal Name As String, ByRef K() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetSpring
		Return ObjInner.SetSpring(Name, K, ItemType, IsLocalCSys, Replace)
	End Function
	''' <summary>
	''' The default IsLocalCSys of False differs from SetSpring. Replace defaults to False in both.
	''' </summary>
	Private Function cPointObj_SetSpringCoupled(ByVal Name As String, ByRef K() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = False, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetSpringCoupled
		Return ObjInner.SetSpringCoupled(Name, K, ItemType, IsLocalCSys, Replace)
	End Function
	Private Function cPointObj_GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cPointObj.GetGroupAssign
		Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
	End Function
	''' <summary>
	''' The three angles A, B and C match GetLocalAxes, and ItemType is added at the end.
	''' </summary>
	Private Function cPointObj_SetLocalAxes(ByVal Name As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetLocalAxes
		Return ObjInner.SetLocalAxes(Name, A, B, C, ItemType)
	End Function
	''' <summary>
	''' The array inputs are ByRef even in this setter, and the layout matches GetLocalAxesAdvanced
	''' plus ItemType.
	''' </summary>
	Private Function cPointObj_SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetLocalAxesAdvanced
		Return ObjInner.SetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
	End Function
	Private Function cPointObj_GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cPointObj.GetLocalAxesAdvanced
		Return ObjInner.GetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
	End Function
	''' <summary>
	''' Count is a ByRef output. Name defaults to an empty string and is forwarded as is.
	''' </summary>
	Private Function cPointObj_CountConstraint(ByRef Count As Integer, Optional ByVal Name As String = "") As Integer Implements cPointObj.CountConstraint
		Return ObjInner.CountConstraint(Count, Name)
	End Function
	Private Function cPointObj_DeleteConstraint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeleteConstraint
		Return ObjInner.DeleteConstraint(Name, ItemType)
	End Function
	''' <summary>
	''' PointName and ConstraintName are both ByRef String arrays, so their order must match the
	''' inner member.
	''' </summary>
	Private Function cPointObj_GetConstraint(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef ConstraintName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.GetConstraint
		Return ObjInner.GetConstraint(Name, NumberItems, PointName, ConstraintName, ItemType)
	End Function
	''' <summary>
	''' ConstraintName is ByRef even though it is an input, so the inner call can change the
	''' caller's variable. Replace defaults to True here, unlike the mass and spring setters, where
	''' it defaults to False.
	''' </summary>
	Private Function cPointObj_SetConstraint(ByVal Name As String, ByRef ConstraintName As String, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Replace As Boolean = True) As Integer Implements cPointObj.SetConstraint
		Return ObjInner.SetConstraint(Name, ConstraintName, ItemType, Replace)
	End Function
	Private Function cPointObj_DeletePatternValue(ByVal Name As String, ByVal PatternName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.DeletePatternValue
		Return ObjInner.DeletePatternValue(Name, PatternName, ItemType)
	End Function
	''' <summary>
	''' Value is a ByRef Double output.
	''' </summary>
	Private Function cPointObj_GetPatternValue(ByVal Name As String, ByVal PatternName As String, ByRef Value As Double) As Integer Implements cPointObj.GetPatternValue
		Return ObjInner.GetPatternValue(Name, PatternName, Value)
	End Function
	''' <summary>
	''' U and R are ByRef despite this being a setter, so the inner call can write to the caller's
	''' variables. Restriction defaults to 0 and Replace to False.
	''' </summary>
	Private Function cPointObj_SetPatternByPressure(ByVal Name As String, ByVal PatternName As String, ByVal Z As Double, ByVal W As Double, ByRef U As Double, ByRef R As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Restriction As Integer = 0, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetPatternByPressure
		Return ObjInner.SetPatternByPressure(Name, PatternName, Z, W, U, R, ItemType, Restriction, Replace)
	End Function
	''' <summary>
	''' A, B, C and D are all Double values passed by value, so only their position tells them
	''' apart.
	''' </summary>
	Private Function cPointObj_SetPatternByXYZ(ByVal Name As String, ByVal PatternName As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, ByVal D As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Restriction As Integer = 0, Optional ByVal Replace As Boolean = False) As Integer Implements cPointObj.SetPatternByXYZ
		Return ObjInner.SetPatternByXYZ(Name, PatternName, A, B, C, D, ItemType, Restriction, Replace)
	End Function
	''' <summary>
	''' This follows AddCartesian with R, Theta and Z as inputs, the same ByRef Name and the same
	''' defaults.
	''' </summary>
	Private Function cPointObj_AddCylindrical(ByVal R As Double, ByVal Theta As Double, ByVal Z As Double, ByRef Name As String, Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global", Optional ByVal MergeOff As Boolean = False, Optional ByVal MergeNumber As Integer = 0) As Integer Implements cPointObj.AddCylindrical
		Return ObjInner.AddCylindrical(R, Theta, Z, Name, UserName, CSys, MergeOff, MergeNumber)
	End Function
	Private Function cPointObj_AddSpherical(ByVal R As Double, ByVal A As Double, ByVal B As Double, ByRef Name As String, Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global", Optional ByVal MergeOff As Boolean = False, Optional ByVal MergeNumber As Integer = 0) As Integer Implements cPointObj.AddSpherical
		Return ObjInner.AddSpherical(R, A, B, Name, UserName, CSys, MergeOff, MergeNumber)
	End Function
	''' <summary>
	''' MergeNumber is a ByRef Integer output. It pairs with SetMergeNumber below.
	''' </summary>
	Private Function cPointObj_GetMergeNumber(ByVal Name As String, ByRef MergeNumber As Integer) As Integer Implements cPointObj.GetMergeNumber
		Return ObjInner.GetMergeNumber(Name, MergeNumber)
	End Function
	Private Function cPointObj_SetMergeNumber(ByVal Name As String, ByVal MergeNumber As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.SetMergeNumber
		Return ObjInner.SetMergeNumber(Name, MergeNumber, ItemType)
	End Function
	''' <summary>
	''' This is GetLoadForce with one more ByRef String array, GUID, placed after M3 and before
	''' ItemType.
	''' </summary>
	Private Function cPointObj_GetLoadForceWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cPointObj.GetLoadForceWithGUID
		Return ObjInner.GetLoadForceWithGUID(Name, NumberItems, PointName, LoadPat, LcStep, CSys, F1, F2, F3, M1, M2, M3, GUID, ItemType)
	End Function
	''' <summary>
	''' GUID is ByRef, so the inner call can write a value back. There is no ItemType parameter, so
	''' none is forwarded, unlike SetLoadForce.
	''' </summary>
	Private Function cPointObj_SetLoadForceWithGUID(ByVal Name As String, ByVal LoadPat As String, ByRef Value() As Double, ByRef GUID As String, Optional ByVal Replace As Boolean = False, Optional ByVal CSys As String = "Global") As Integer Implements cPointObj.SetLoadForceWithGUID
		Return ObjInner.SetLoadForceWithGUID(Name, LoadPat, Value, GUID, Replace, CSys)
	End Function
	''' <summary>
	''' Only Name and GUID are forwarded, with no ItemType.
	''' </summary>
	Private Function cPointObj_DeleteLoadForceWithGUID(ByVal Name As String, ByVal GUID As String) As Integer Implements cPointObj.DeleteLoadForceWithGUID
		Return ObjInner.DeleteLoadForceWithGUID(Name, GUID)
	End Function
	''' <summary>
	''' This overload is chosen when the argument's static type is not String, and it hands the
	''' value to the base constructor.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	''' <summary>
	''' This overload is chosen for an argument typed String, which goes to the base constructor as
	''' the channel name.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
