' Wraps an inner analysis-results object behind the cAnalysisResults interface. Each result query
' hands its arguments unchanged to ObjInner and returns the inner Integer status, with no local
' checking or reshaping. AssembledJointMass_1 is the one query that first runs a
' CheckVersionMethod gate. Seven sub-object properties build their wrapper on first read, from the
' inner sub-object fetched through SafeProp and from OAPIVersionNumberGUI, and cache it in a
' private field for later reads. The constructor must supply the inner object before any member is
' used; Option Strict Off allows late binding and implicit narrowing throughout.
Option Strict Off
Option Explicit On

''' <summary>
''' Friend limits the class to its own assembly, and every member below is Private with an
''' Implements clause, so callers reach them only through a cAnalysisResults reference and never
''' through wAnalysisResults directly.
''' </summary>
Friend Class wAnalysisResults
	Inherits cWrapper(Of cAnalysisResults)
	Implements cAnalysisResults

	' dependent objects
	Private m_Setup As wAnalysisResultsSetup
	''' <summary>
	''' Cached wrapper for the BASConcSlabResult sub-object; it stays Nothing until that property is
	''' first read, then the same instance is handed out on every later read.
	''' </summary>
	Private m_BASConcSlabResult As wBASConcSlabResult
	''' <summary>
	''' Cached wrapper for BASConcTBeamResult, filled lazily by its property getter and never reset
	''' afterwards.
	''' </summary>
	Private m_BASConcTBeamResult As wBASConcTBeamResult
	''' <summary>
	''' Cached wrapper for BASConcSolidResult, created once on first access by the matching getter.
	''' </summary>
	Private m_BASConcSolidResult As wBASConcSolidResult
	''' <summary>
	''' Cached wrapper for BASConcBox2Result; Nothing marks that it has not been requested yet.
	''' </summary>
	Private m_BASConcBox2Result As wBASConcBox2Result
	''' <summary>
	''' Cached wrapper for BASPrecastCompResult, built lazily the same way as the other dependent
	''' objects.
	''' </summary>
	Private m_BASPrecastCompResult As wBASPrecastCompResult
	''' <summary>
	''' Cached wrapper for BASSteelICompResult; the getter tests it for Nothing before building a
	''' new one.
	''' </summary>
	Private m_BASSteelICompResult As wBASSteelICompResult
	''' <summary>
	''' Cached wrapper for BASSteelUCompResult, the last of the lazily created dependent objects.
	''' </summary>
	Private m_BASSteelUCompResult As wBASSteelUCompResult
	
	''' <summary>
	''' Shell force query: every argument goes to the inner AreaForceShell in declared order.
	''' NumberResults and all output arrays are ByRef, so whatever the inner call assigns to them,
	''' including new array instances, reaches the caller, and its status is returned unchanged.
	''' </summary>
	Private Function cAnalysisResults_AreaForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F11() As Double, ByRef F22() As Double, ByRef F12() As Double, ByRef FMax() As Double, ByRef FMin() As Double, ByRef FAngle() As Double, ByRef FVM() As Double, ByRef M11() As Double, ByRef M22() As Double, ByRef M12() As Double, ByRef MMax() As Double, ByRef MMin() As Double, ByRef MAngle() As Double, ByRef V13() As Double, ByRef V23() As Double, ByRef VMax() As Double, ByRef VAngle() As Double) As Integer Implements cAnalysisResults.AreaForceShell
		' The wrapper neither allocates, resizes nor inspects the arrays; any sizing or filling is
		' left entirely to the inner call, and the same holds for every forwarding method below.
		Return ObjInner.AreaForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F11, F22, F12, FMax, FMin, FAngle, FVM, M11, M22, M12, MMax, MMin, MAngle, V13, V23, VMax, VAngle)
	End Function

	''' <summary>
	''' Joint force query for shell areas; Name and ItemTypeElm go in ByVal, and the object,
	''' element, point, load case, step and six force/moment arrays come back ByRef from the inner
	''' call.
	''' </summary>
	Private Function cAnalysisResults_AreaJointForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForceShell
		Return ObjInner.AreaJointForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Strain query for shells with top, bottom and averaged components; the lower-case parameter
	''' names are passed positionally, so only argument order, not spelling, matters for the inner
	''' call.
	''' </summary>
	Private Function cAnalysisResults_AreaStrainShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef e11top() As Double, ByRef e22top() As Double, ByRef g12top() As Double, ByRef emaxtop() As Double, ByRef emintop() As Double, ByRef eangletop() As Double, ByRef evmtop() As Double, ByRef e11bot() As Double, ByRef e22bot() As Double, ByRef g12bot() As Double, ByRef emaxbot() As Double, ByRef eminbot() As Double, ByRef eanglebot() As Double, ByRef evmbot() As Double, ByRef g13avg() As Double, ByRef g23avg() As Double, ByRef gmaxavg() As Double, ByRef gangleavg() As Double) As Integer Implements cAnalysisResults.AreaStrainShell
		Return ObjInner.AreaStrainShell(Name, ItemTypeElm, NumberResults, obj, elm, PointElm, LoadCase, StepType, StepNum, e11top, e22top, g12top, emaxtop, emintop, eangletop, evmtop, e11bot, e22bot, g12bot, emaxbot, eminbot, eanglebot, evmbot, g13avg, g23avg, gmaxavg, gangleavg)
	End Function

	''' <summary>
	''' Stress counterpart of AreaStrainShell, with the same top, bottom and average layout;
	''' arguments keep the interface order exactly, since a swap between similarly typed Double
	''' arrays would still compile and silently mix components.
	''' </summary>
	Private Function cAnalysisResults_AreaStressShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11Top() As Double, ByRef S22Top() As Double, ByRef S12Top() As Double, ByRef SMaxTop() As Double, ByRef SMinTop() As Double, ByRef SAngleTop() As Double, ByRef SVMTop() As Double, ByRef S11Bot() As Double, ByRef S22Bot() As Double, ByRef S12Bot() As Double, ByRef SMaxBot() As Double, ByRef SMinBot() As Double, ByRef SAngleBot() As Double, ByRef SVMBot() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShell
		Return ObjInner.AreaStressShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11Top, S22Top, S12Top, SMaxTop, SMinTop, SAngleTop, SVMTop, S11Bot, S22Bot, S12Bot, SMaxBot, SMinBot, SAngleBot, SVMBot, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
	End Function

	''' <summary>
	''' Layered shell stress query; Layer, IntPtNum and IntPtLoc sit between Elm and PointElm, and
	''' IntPtNum is the only Integer array here, so the forwarded order must match the inner
	''' signature position by position.
	''' </summary>
	Private Function cAnalysisResults_AreaStressShellLayered(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShellLayered
		Return ObjInner.AreaStressShellLayered(Name, ItemTypeElm, NumberResults, Obj, Elm, Layer, IntPtNum, IntPtLoc, PointElm, LoadCase, StepType, StepNum, S11, S22, S12, SMax, SMin, SAngle, SVM, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
	End Function

	''' <summary>
	''' Layered shell strain query, mirroring AreaStressShellLayered with strain and shear-strain
	''' arrays in place of stresses, forwarded in the same order.
	''' </summary>
	Private Function cAnalysisResults_AreaStrainShellLayered(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef E11() As Double, ByRef E22() As Double, ByRef G12() As Double, ByRef EMax() As Double, ByRef EMin() As Double, ByRef EAngle() As Double, ByRef EVM() As Double, ByRef G13avg() As Double, ByRef G23avg() As Double, ByRef GMaxavg() As Double, ByRef GAngleavg() As Double) As Integer Implements cAnalysisResults.AreaStrainShellLayered
		Return ObjInner.AreaStrainShellLayered(Name, ItemTypeElm, NumberResults, obj, elm, Layer, IntPtNum, IntPtLoc, PointElm, LoadCase, StepType, StepNum, E11, E22, G12, EMax, EMin, EAngle, EVM, G13avg, G23avg, GMaxavg, GAngleavg)
	End Function

	''' <summary>
	''' Assembled joint mass query without a mass-source selection; it returns PointElm plus six
	''' Double arrays by reference from the inner call.
	''' </summary>
	Private Function cAnalysisResults_AssembledJointMass(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass
		Return ObjInner.AssembledJointMass(Name, ItemTypeElm, NumberResults, PointElm, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Mass-source variant of AssembledJointMass: it takes MassSourceName ahead of Name and adds a
	''' MassSource output array before the six mass arrays.
	''' </summary>
	Private Function cAnalysisResults_AssembledJointMass_1(ByVal MassSourceName As String, ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef MassSource() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass_1
        ' When CheckVersionMethod with these arguments reports True, the method returns -99 at
        ' once and never calls the inner object, so NumberResults and every ByRef array keep
        ' whatever the caller passed in; callers should test for -99 before reading them.
        If CheckVersionMethod(0, 0, 0, 1.027, 1.027) = True Then Return -99

        ' Reached only when the version check returned something other than True; from here the
        ' call forwards exactly like the other queries.
        Return ObjInner.AssembledJointMass_1(MassSourceName, Name, ItemTypeElm, NumberResults, PointElm, MassSource, U1, U2, U3, R1, R2, R3)
    End Function

	''' <summary>
	''' Base reaction query; GX, GY and GZ are single ByRef Doubles rather than arrays, and ParamMy
	''' takes the place between MX and MZ, so it is forwarded in that slot.
	''' </summary>
	Private Function cAnalysisResults_BaseReact(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResults.BaseReact
		Return ObjInner.BaseReact(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ)
	End Function

	''' <summary>
	''' Extends BaseReact with nine centroid arrays, X, Y and Z for each of FX, FY and FZ, appended
	''' after GZ in the forwarded call.
	''' </summary>
	Private Function cAnalysisResults_BaseReactWithCentroid(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double, ByRef XCentroidForFX() As Double, ByRef YCentroidForFX() As Double, ByRef ZCentroidForFX() As Double, ByRef XCentroidForFY() As Double, ByRef YCentroidForFY() As Double, ByRef ZCentroidForFY() As Double, ByRef XCentroidForFZ() As Double, ByRef YCentroidForFZ() As Double, ByRef ZCentroidForFZ() As Double) As Integer Implements cAnalysisResults.BaseReactWithCentroid
		Return ObjInner.BaseReactWithCentroid(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ, XCentroidForFX, YCentroidForFX, ZCentroidForFX, XCentroidForFY, YCentroidForFY, ZCentroidForFY, XCentroidForFZ, YCentroidForFZ, ZCentroidForFZ)
	End Function

	''' <summary>
	''' Buckling factor query with no name or item-type input; only NumberResults and four output
	''' arrays cross the wrapper.
	''' </summary>
	Private Function cAnalysisResults_BucklingFactor(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Factor() As Double) As Integer Implements cAnalysisResults.BucklingFactor
		Return ObjInner.BucklingFactor(NumberResults, LoadCase, StepType, StepNum, Factor)
	End Function

	''' <summary>
	''' Frame force query; ObjSta follows Obj and ElmSta follows Elm, so the station arrays are
	''' interleaved with the name arrays rather than grouped after them.
	''' </summary>
	Private Function cAnalysisResults_FrameForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef ObjSta() As Double, ByRef Elm() As String, ByRef ElmSta() As Double, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameForce
		Return ObjInner.FrameForce(Name, ItemTypeElm, NumberResults, Obj, ObjSta, Elm, ElmSta, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
	End Function

	''' <summary>
	''' Frame joint force query, with the same ByRef layout as the other joint force queries for
	''' areas, links and solids.
	''' </summary>
	Private Function cAnalysisResults_FrameJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameJointForce
		Return ObjInner.FrameJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Generalized displacement query; it takes Name but no ItemTypeElm, and returns GD and DType
	''' string arrays beside the numeric Value array.
	''' </summary>
	Private Function cAnalysisResults_GeneralizedDispl(ByVal Name As String, ByRef NumberResults As Integer, ByRef GD() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef DType() As String, ByRef Value() As Double) As Integer Implements cAnalysisResults.GeneralizedDispl
		Return ObjInner.GeneralizedDispl(Name, NumberResults, GD, LoadCase, StepType, StepNum, DType, Value)
	End Function

	''' <summary>
	''' Joint acceleration query, relative form; it shares its signature with JointAccAbs,
	''' JointDispl, JointVel and their Abs forms, and differs only in which inner member is called.
	''' </summary>
	Private Function cAnalysisResults_JointAcc(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAcc
		Return ObjInner.JointAcc(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Absolute acceleration counterpart of JointAcc; the parameter lists are identical, so only
	''' the inner method name separates the two results.
	''' </summary>
	Private Function cAnalysisResults_JointAccAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAccAbs
		Return ObjInner.JointAccAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Joint displacement query; the U1 to U3 and R1 to R3 arrays come back by reference exactly as
	''' the inner call leaves them.
	''' </summary>
	Private Function cAnalysisResults_JointDispl(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDispl
		Return ObjInner.JointDispl(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Absolute displacement variant, forwarded with the same argument order as JointDispl.
	''' </summary>
	Private Function cAnalysisResults_JointDisplAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDisplAbs
		Return ObjInner.JointDisplAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Joint reaction query; it returns forces F1 to F3 and moments M1 to M3 instead of the U and R
	''' arrays of the motion queries.
	''' </summary>
	Private Function cAnalysisResults_JointReact(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.JointReact
		Return ObjInner.JointReact(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Joint velocity query, relative form, structured like JointAcc.
	''' </summary>
	Private Function cAnalysisResults_JointVel(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVel
		Return ObjInner.JointVel(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Absolute velocity counterpart of JointVel, forwarded without change.
	''' </summary>
	Private Function cAnalysisResults_JointVelAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVelAbs
		Return ObjInner.JointVelAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Link deformation query; it has no PointElm array, unlike LinkForce and LinkJointForce, so
	''' its outputs follow directly after Elm.
	''' </summary>
	Private Function cAnalysisResults_LinkDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.LinkDeformation
		Return ObjInner.LinkDeformation(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Link force query returning P, V2, V3, T, M2 and M3, the same component names the frame and
	''' panel-zone force queries use.
	''' </summary>
	Private Function cAnalysisResults_LinkForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkForce
		Return ObjInner.LinkForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
	End Function

	''' <summary>
	''' Link joint force query, with the F and M layout shared by the other joint force queries.
	''' </summary>
	Private Function cAnalysisResults_LinkJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkJointForce
		Return ObjInner.LinkJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Modal load participation query; instead of step arrays it returns ItemType and Item strings
	''' with static and dynamic ratio arrays.
	''' </summary>
	Private Function cAnalysisResults_ModalLoadParticipationRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef ItemType() As String, ByRef Item() As String, ByRef Stat() As Double, ByRef Dyn() As Double) As Integer Implements cAnalysisResults.ModalLoadParticipationRatios
		Return ObjInner.ModalLoadParticipationRatios(NumberResults, LoadCase, ItemType, Item, Stat, Dyn)
	End Function

	''' <summary>
	''' Modal participating mass ratio query; each direction has a per-mode array and a Sum array,
	''' forwarded in alternating groups of three, translations first, then rotations.
	''' </summary>
	Private Function cAnalysisResults_ModalParticipatingMassRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef SumUX() As Double, ByRef SumUY() As Double, ByRef SumUZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef SumRX() As Double, ByRef SumRY() As Double, ByRef SumRZ() As Double) As Integer Implements cAnalysisResults.ModalParticipatingMassRatios
		Return ObjInner.ModalParticipatingMassRatios(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, SumUX, SumUY, SumUZ, RX, RY, RZ, SumRX, SumRY, SumRZ)
	End Function

	''' <summary>
	''' Modal participation factor query; ModalMass and ModalStiff follow the six direction arrays
	''' in the forwarded call.
	''' </summary>
	Private Function cAnalysisResults_ModalParticipationFactors(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef ModalMass() As Double, ByRef ModalStiff() As Double) As Integer Implements cAnalysisResults.ModalParticipationFactors
		Return ObjInner.ModalParticipationFactors(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, RX, RY, RZ, ModalMass, ModalStiff)
	End Function

	''' <summary>
	''' Modal period query; Period, Frequency, CircFreq and EigenValue are separate output arrays
	''' filled by the inner call.
	''' </summary>
	Private Function cAnalysisResults_ModalPeriod(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef Frequency() As Double, ByRef CircFreq() As Double, ByRef EigenValue() As Double) As Integer Implements cAnalysisResults.ModalPeriod
		Return ObjInner.ModalPeriod(NumberResults, LoadCase, StepType, StepNum, Period, Frequency, CircFreq, EigenValue)
	End Function

	''' <summary>
	''' Mode shape query, with the same name, item-type and U/R array layout as the joint motion
	''' queries.
	''' </summary>
	Private Function cAnalysisResults_ModeShape(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.ModeShape
		Return ObjInner.ModeShape(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Panel zone deformation query; it has no Obj array, so Elm directly follows NumberResults.
	''' </summary>
	Private Function cAnalysisResults_PanelZoneDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.PanelZoneDeformation
		Return ObjInner.PanelZoneDeformation(Name, ItemTypeElm, NumberResults, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
	End Function

	''' <summary>
	''' Panel zone force query; like the deformation query it omits Obj, but it adds PointElm before
	''' LoadCase.
	''' </summary>
	Private Function cAnalysisResults_PanelZoneForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.PanelZoneForce
		Return ObjInner.PanelZoneForce(Name, ItemTypeElm, NumberResults, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
	End Function

	''' <summary>
	''' Section cut analysis query; it takes no Name, returns every cut through the SCut array, and
	''' reports F1 to F3 and M1 to M3.
	''' </summary>
	Private Function cAnalysisResults_SectionCutAnalysis(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutAnalysis
		Return ObjInner.SectionCutAnalysis(NumberResults, SCut, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Design form of the section cut query; the same cut and step arrays are paired with P, V2,
	''' V3, T, M2 and M3 instead of F and M components.
	''' </summary>
	Private Function cAnalysisResults_SectionCutDesign(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutDesign
		Return ObjInner.SectionCutDesign(NumberResults, SCut, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
	End Function

	''' <summary>
	''' Read-only access to the setup sub-object, which is wrapped once and cached in m_Setup.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_Setup() As cAnalysisResultsSetup Implements cAnalysisResults.Setup
		Get
			' The Nothing test makes the first read build the wrapper; every later read returns
			' that same instance, so SafeProp reads the inner Setup only once per wrapper.
			If m_Setup Is Nothing Then
				' SafeProp receives a lambda that selects Setup from the inner cAnalysisResults,
				' and the wrapper is given OAPIVersionNumberGUI as its version, the same pattern
				' every dependent property below follows.
				m_Setup = New wAnalysisResultsSetup(SafeProp(Function(t As cAnalysisResults) t.Setup), OAPIVersionNumberGUI)
			End If
			Return m_Setup
		End Get
	End Property

	''' <summary>
	''' Plane joint force query for areas, forwarded with the same argument layout as
	''' AreaJointForceShell.
	''' </summary>
	Private Function cAnalysisResults_AreaJointForcePlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForcePlane
        Return ObjInner.AreaJointForcePlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function
	
	''' <summary>
	''' Plane stress query; it carries S33 between S22 and S12, which the shell stress queries do
	''' not, so the array order differs from AreaStressShell.
	''' </summary>
	Private Function cAnalysisResults_AreaStressPlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double) As Integer Implements cAnalysisResults.AreaStressPlane
        Return ObjInner.AreaStressPlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, SMax, SMin, SAngle, SVM)
	End Function

	''' <summary>
	''' Solid joint force query, forwarded like the area and frame joint force queries.
	''' </summary>
	Private Function cAnalysisResults_SolidJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SolidJointForce
		Return ObjInner.SolidJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
	End Function

	''' <summary>
	''' Solid strain query; after the six strain components and the principal values it forwards
	''' nine direction cosine arrays, three for each principal direction.
	''' </summary>
	Private Function cAnalysisResults_SolidStrain(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef E11() As Double, ByRef E22() As Double, ByRef E33() As Double, ByRef G12() As Double, ByRef G13() As Double, ByRef G23() As Double, ByRef EMax() As Double, ByRef EMid() As Double, ByRef EMin() As Double, ByRef EVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer Implements cAnalysisResults.SolidStrain
        Return ObjInner.SolidStrain(Name, ItemTypeElm, NumberResults, obj, elm, PointElm, LoadCase, StepType, StepNum, E11, E22, E33, G12, G13, G23, EMax, EMid, EMin, EVM, DirCosMax1, DirCosMax2, DirCosMax3, DirCosMid1, DirCosMid2, DirCosMid3, DirCosMin1, DirCosMin2, DirCosMin3)
	End Function

	''' <summary>
	''' Solid stress query with the same structure as SolidStrain, stress components in place of
	''' strains.
	''' </summary>
	Private Function cAnalysisResults_SolidStress(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef S13() As Double, ByRef S23() As Double, ByRef SMax() As Double, ByRef SMid() As Double, ByRef SMin() As Double, ByRef SVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer Implements cAnalysisResults.SolidStress
		Return ObjInner.SolidStress(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, S13, S23, SMax, SMid, SMin, SVM, DirCosMax1, DirCosMax2, DirCosMax3, DirCosMid1, DirCosMid2, DirCosMid3, DirCosMin1, DirCosMin2, DirCosMin3)
	End Function

	''' <summary>
	''' Step label lookup: a single LoadCase and StepNum go in ByVal and one Label string comes back
	''' ByRef; no arrays are involved.
	''' </summary>
	Private Function cAnalysisResults_StepLabel(ByVal LoadCase As String, ByVal StepNum As Double, ByRef Label As String) As Integer Implements cAnalysisResults.StepLabel
		Return ObjInner.StepLabel(LoadCase, StepNum, Label)
	End Function
	
	''' <summary>
	''' Joint response spectrum query; NamedSet is an extra ByVal input after ItemTypeElm, and Dir
	''' is returned as an Integer array among the Double outputs.
	''' </summary>
	Private Function cAnalysisResults_JointRespSpec(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByVal NamedSet As String, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef CoordSys() As String, ByRef Dir() As Integer, ByRef Damping() As Double, ByRef SpecWidening() As Double, ByRef AbscissaValue() As Double, ByRef OrdinateValue() As Double) As Integer Implements cAnalysisResults.JointRespSpec
		Return ObjInner.JointRespSpec(Name, ItemTypeElm, NamedSet, NumberResults, Obj, Elm, LoadCase, CoordSys, Dir, Damping, SpecWidening, AbscissaValue, OrdinateValue)
	End Function
	
	''' <summary>
	''' Lazily wrapped BASConcSlabResult sub-object, cached in m_BASConcSlabResult after the first
	''' read.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASConcSlabResult() As cBASConcSlabResult Implements cAnalysisResults.BASConcSlabResult
		Get
			If m_BASConcSlabResult Is Nothing Then
				' Built from the inner sub-object selected by the lambda and the GUI version,
				' matching the Setup pattern.
				m_BASConcSlabResult = New wBASConcSlabResult(SafeProp(Function(t As cAnalysisResults) t.BASConcSlabResult), OAPIVersionNumberGUI)
			End If
			Return m_BASConcSlabResult
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASConcTBeamResult sub-object; repeated reads return the cached instance.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASConcTBeamResult() As cBASConcTBeamResult Implements cAnalysisResults.BASConcTBeamResult
		Get
			If m_BASConcTBeamResult Is Nothing Then
				m_BASConcTBeamResult = New wBASConcTBeamResult(SafeProp(Function(t As cAnalysisResults) t.BASConcTBeamResult), OAPIVersionNumberGUI)
			End If
			Return m_BASConcTBeamResult
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASConcSolidResult sub-object, created on first access only.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASConcSolidResult() As cBASConcSolidResult Implements cAnalysisResults.BASConcSolidResult
		Get
			If m_BASConcSolidResult Is Nothing Then
				m_BASConcSolidResult = New wBASConcSolidResult(SafeProp(Function(t As cAnalysisResults) t.BASConcSolidResult), OAPIVersionNumberGUI)
			End If
			Return m_BASConcSolidResult
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASConcBox2Result sub-object, cached after the first read.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASConcBox2Result() As cBASConcBox2Result Implements cAnalysisResults.BASConcBox2Result
		Get
			If m_BASConcBox2Result Is Nothing Then
				m_BASConcBox2Result = New wBASConcBox2Result(SafeProp(Function(t As cAnalysisResults) t.BASConcBox2Result), OAPIVersionNumberGUI)
			End If
			Return m_BASConcBox2Result
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASPrecastCompResult sub-object following the same create-once rule.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASPrecastCompResult() As cBASPrecastCompResult Implements cAnalysisResults.BASPrecastCompResult
		Get
			If m_BASPrecastCompResult Is Nothing Then
				m_BASPrecastCompResult = New wBASPrecastCompResult(SafeProp(Function(t As cAnalysisResults) t.BASPrecastCompResult), OAPIVersionNumberGUI)
			End If
			Return m_BASPrecastCompResult
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASSteelICompResult sub-object, cached in m_BASSteelICompResult.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASSteelICompResult() As cBASSteelICompResult Implements cAnalysisResults.BASSteelICompResult
		Get
			If m_BASSteelICompResult Is Nothing Then
				m_BASSteelICompResult = New wBASSteelICompResult(SafeProp(Function(t As cAnalysisResults) t.BASSteelICompResult), OAPIVersionNumberGUI)
			End If
			Return m_BASSteelICompResult
		End Get
	End Property	

	''' <summary>
	''' Lazily wrapped BASSteelUCompResult sub-object, the last of the cached dependent wrappers.
	''' </summary>
	Private ReadOnly Property cAnalysisResults_BASSteelUCompResult() As cBASSteelUCompResult Implements cAnalysisResults.BASSteelUCompResult
		Get
			If m_BASSteelUCompResult Is Nothing Then
				m_BASSteelUCompResult = New wBASSteelUCompResult(SafeProp(Function(t As cAnalysisResults) t.BASSteelUCompResult), OAPIVersionNumberGUI)
			End If
			Return m_BASSteelUCompResult
		End Get
	End Property	

	''' <summary>
	''' Hands the inner object and the version straight to the cWrapper base; no dependent wrapper
	''' is created here, since each one is built on first use.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub

    ''' <summary>
    ''' Bridge superstructure cut force query; the six ResultF and ResultM Booleans and ResponseType
    ''' are ByVal inputs forwarded ahead of NumberResults, and the F and M arrays return by
    ''' reference.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutForces(ByVal Name As String, ByVal CutIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutForces
        Return ObjInner.BridgeSuperCutForces(Name, CutIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Longitudinal stress query at one cut and point, given by CutIndex and PointIndex, returning
    ''' a single Stress array beside the step arrays.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutLongitStress
        Return ObjInner.BridgeSuperCutLongitStress(Name, CutIndex, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    ''' <summary>
    ''' Principal web stress query; WebIndex, PointIndex, ShearFactor and TorsionFactor are
    ''' forwarded as inputs, and TypeCorresp comes back as an Integer array after SAngle.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutPrincStressWeb(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByVal TorsionFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef TypeCorresp() As Integer) As Integer Implements cAnalysisResults.BridgeSuperCutPrincStressWeb
        Return ObjInner.BridgeSuperCutPrincStressWeb(Name, CutIndex, WebIndex, PointIndex, ShearFactor, TorsionFactor, NumberResults, LoadCase, StepType, StepNum, SMax, SMin, SAngle, TypeCorresp)
    End Function

End Class
