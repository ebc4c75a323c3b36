' Implements the cAnalysisResults interface by forwarding each result query, with its arguments in
' the same order, to the wrapped inner object and handing back that call's Integer result
' unchanged. Counts and output arrays are ByRef on both sides, so whatever the inner call assigns
' lands directly in the caller's variables. The wrapper itself allocates, reads and checks
' nothing. Its only state of its own is m_Setup, built once in either constructor and served by
' the Setup property, while the bridge-result properties hand out the inner object's values
' unwrapped. Option Strict On forbids late binding, so each ObjInner call below must bind at
' compile time to a member of ObjInner's declared type.
Option Strict On

''' <summary>
''' The members are Private, so outside code reaches them only through a cAnalysisResults reference,
''' which can still call a Private member that implements the interface. Each member is bound to its
''' interface slot by its Implements clause, not by its own name. That is why properties named
''' cAnalysisResults_BASConcSlabResult and the like still fill the BASConcSlabResult slot and its
''' neighbours.
''' </summary>
Friend Class wAnalysisResults
    Inherits cWrapper(Of cAnalysisResults)
    Implements cAnalysisResults

    ''' <summary>
    ''' Both constructors assign this field and nothing else writes it, so Setup returns the same
    ''' instance for the object's whole lifetime.
    ''' </summary>
    Private m_Setup As wAnalysisResultsSetup

    '----------------------------------------------------------------------------------------
    ' Inner/Outer ROBOT GENERATED CODE START
    '----------------------------------------------------------------------------------------

    Private Function AreaForceShell(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F11() As Double, ByRef F22() As Double, ByRef F12() As Double, ByRef FMax() As Double, ByRef FMin() As Double, ByRef FAngle() As Double, ByRef FVM() As Double, ByRef M11() As Double, ByRef M22() As Double, ByRef M12() As Double, ByRef MMax() As Double, ByRef MMin() As Double, ByRef MAngle() As Double, ByRef V13() As Double, ByRef V23() As Double, ByRef VMax() As Double, ByRef VAngle() As Double) As Integer Implements cAnalysisResults.AreaForceShell
        ' Passes all 26 arguments straight through in declaration order. Forwarding is positional
        ' and many arrays share the type Double(), so swapping two of them (say F11 and F22) would
        ' still compile but would fill the caller's arrays with the wrong components. Any edit
        ' must keep the order identical to the inner signature.
        Return ObjInner.AreaForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F11, F22, F12, FMax, FMin, FAngle, FVM, M11, M22, M12, MMax, MMin, MAngle, V13, V23, VMax, VAngle)
    End Function

    ''' <summary>
    ''' Takes the same fifteen parameters, in the same order, as FrameJointForce, LinkJointForce,
    ''' AreaJointForcePlane and SolidJointForce. Only the inner member called differs, so pasting
    ''' one body into another compiles silently against the wrong query.
    ''' </summary>
    Private Function AreaJointForceShell(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForceShell
        ' NumberResults is ByRef, so the count the inner call writes reaches the caller without
        ' the wrapper ever reading it.
        Return ObjInner.AreaJointForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' The lower-case obj and elm here are the same identifiers as Obj and Elm elsewhere, since
    ''' Visual Basic names are case-insensitive; the casing has no effect on binding.
    ''' </summary>
    Private Function AreaStrainShell(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef e11top() As Double, ByRef e22top() As Double, ByRef g12top() As Double, ByRef emaxtop() As Double, ByRef emintop() As Double, ByRef eangletop() As Double, ByRef evmtop() As Double, ByRef e11bot() As Double, ByRef e22bot() As Double, ByRef g12bot() As Double, ByRef emaxbot() As Double, ByRef eminbot() As Double, ByRef eanglebot() As Double, ByRef evmbot() As Double, ByRef g13avg() As Double, ByRef g23avg() As Double, ByRef gmaxavg() As Double, ByRef gangleavg() As Double) As Integer Implements cAnalysisResults.AreaStrainShell
        ' The strain arrays come in three groups: seven top values, seven bottom values and four
        ' averaged values. All are ByRef, so the inner call may assign new arrays to the caller's
        ' variables rather than fill existing ones.
        Return ObjInner.AreaStrainShell(Name, ItemTypeElm, NumberResults, obj, elm, PointElm, LoadCase, StepType, StepNum, e11top, e22top, g12top, emaxtop, emintop, eangletop, evmtop, e11bot, e22bot, g12bot, emaxbot, eminbot, eanglebot, evmbot, g13avg, g23avg, gmaxavg, gangleavg)
    End Function

    ''' <summary>
    ''' Mirrors AreaStrainShell argument for argument, with S-named arrays in the e/g slots, 27
    ''' parameters in all.
    ''' </summary>
    Private Function AreaStressShell(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11Top() As Double, ByRef S22Top() As Double, ByRef S12Top() As Double, ByRef SMaxTop() As Double, ByRef SMinTop() As Double, ByRef SAngleTop() As Double, ByRef SVMTop() As Double, ByRef S11Bot() As Double, ByRef S22Bot() As Double, ByRef S12Bot() As Double, ByRef SMaxBot() As Double, ByRef SMinBot() As Double, ByRef SAngleBot() As Double, ByRef SVMBot() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShell
        ' The Integer status from the inner call is returned as is. The wrapper never inspects it,
        ' so any reaction to a failing call belongs to the caller.
        Return ObjInner.AreaStressShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11Top, S22Top, S12Top, SMaxTop, SMinTop, SAngleTop, SVMTop, S11Bot, S22Bot, S12Bot, SMaxBot, SMinBot, SAngleBot, SVMBot, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
    End Function

    ''' <summary>
    ''' Unlike the unlayered shell queries, this one inserts Layer, IntPtNum and IntPtLoc between
    ''' Elm and PointElm. IntPtNum is the one Integer() output in the list, and it must stay in that
    ''' position.
    ''' </summary>
    Private Function AreaStressShellLayered(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShellLayered
        ' Returns a single set of seven in-plane stress arrays instead of separate Top and Bot
        ' groups, followed by the four averaged arrays.
        Return ObjInner.AreaStressShellLayered(Name, ItemTypeElm, NumberResults, Obj, Elm, Layer, IntPtNum, IntPtLoc, PointElm, LoadCase, StepType, StepNum, S11, S22, S12, SMax, SMin, SAngle, SVM, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
    End Function

    ''' <summary>
    ''' Same 23-parameter layout as AreaStressShellLayered, with E and G strain arrays in the stress
    ''' slots.
    ''' </summary>
    Private Function AreaStrainShellLayered(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef E11() As Double, ByRef E22() As Double, ByRef G12() As Double, ByRef EMax() As Double, ByRef EMin() As Double, ByRef EAngle() As Double, ByRef EVM() As Double, ByRef G13avg() As Double, ByRef G23avg() As Double, ByRef GMaxavg() As Double, ByRef GAngleavg() As Double) As Integer Implements cAnalysisResults.AreaStrainShellLayered
        ' The layer and integration-point arrays are forwarded in the same slots as in the layered
        ' stress call, so both queries can be read side by side.
        Return ObjInner.AreaStrainShellLayered(Name, ItemTypeElm, NumberResults, obj, elm, Layer, IntPtNum, IntPtLoc, PointElm, LoadCase, StepType, StepNum, E11, E22, G12, EMax, EMin, EAngle, EVM, G13avg, G23avg, GMaxavg, GAngleavg)
    End Function

    ''' <summary>
    ''' Has no LoadCase, StepType or StepNum outputs, only PointElm and six component arrays.
    ''' AssembledJointMass_1 further down is the variant that adds a mass-source input and a
    ''' MassSource output.
    ''' </summary>
    Private Function AssembledJointMass(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass
        Return ObjInner.AssembledJointMass(Name, ItemTypeElm, NumberResults, PointElm, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' GX, GY and GZ are scalar Doubles, not arrays, so the inner call writes one value each. The
    ''' other nine ByRef outputs are arrays.
    ''' </summary>
    Private Function BaseReact(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResults.BaseReact
        ' ParamMy is forwarded in the slot between MX and MZ. Its name differs from its
        ' neighbours, but only its position decides what the inner call binds it to.
        Return ObjInner.BaseReact(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ)
    End Function

    ''' <summary>
    ''' Extends BaseReact's thirteen parameters with nine centroid arrays, appended after GZ. They
    ''' come three per force (FX, then FY, then FZ), each in X, Y, Z order, for 22 parameters in
    ''' all.
    ''' </summary>
    Private Function BaseReactWithCentroid(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double, ByRef XCentroidForFX() As Double, ByRef YCentroidForFX() As Double, ByRef ZCentroidForFX() As Double, ByRef XCentroidForFY() As Double, ByRef YCentroidForFY() As Double, ByRef ZCentroidForFY() As Double, ByRef XCentroidForFZ() As Double, ByRef YCentroidForFZ() As Double, ByRef ZCentroidForFZ() As Double) As Integer Implements cAnalysisResults.BaseReactWithCentroid
        ' A slip among the nine centroid arrays would compile, since all are Double(); their order
        ' here must match the inner signature exactly.
        Return ObjInner.BaseReactWithCentroid(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ, XCentroidForFX, YCentroidForFX, ZCentroidForFX, XCentroidForFY, YCentroidForFY, ZCentroidForFY, XCentroidForFZ, YCentroidForFZ, ZCentroidForFZ)
    End Function

    ''' <summary>
    ''' Takes no Name or ItemTypeElm, so nothing here selects an object. All five parameters are
    ''' ByRef.
    ''' </summary>
    Private Function BucklingFactor(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Factor() As Double) As Integer Implements cAnalysisResults.BucklingFactor
        Return ObjInner.BucklingFactor(NumberResults, LoadCase, StepType, StepNum, Factor)
    End Function

    ''' <summary>
    ''' The only query with station arrays: ObjSta follows Obj and ElmSta follows Elm, each paired
    ''' with the name array before it.
    ''' </summary>
    Private Function FrameForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef ObjSta() As Double, ByRef Elm() As String, ByRef ElmSta() As Double, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameForce
        ' P, V2, V3, T, M2 and M3 come last here. LinkForce, PanelZoneForce and SectionCutDesign
        ' use the same six names in the same order.
        Return ObjInner.FrameForce(Name, ItemTypeElm, NumberResults, Obj, ObjSta, Elm, ElmSta, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    Private Function FrameJointForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameJointForce
        ' Forwards to FrameJointForce, not FrameForce. The two differ in shape (PointElm here,
        ' station arrays there), so a mix-up would fail to compile only because of that shape
        ' difference.
        Return ObjInner.FrameJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Has no ItemTypeElm. GD and DType are String arrays and Value is the single Double result
    ''' array, eight parameters in all.
    ''' </summary>
    Private Function GeneralizedDispl(Name As String, ByRef NumberResults As Integer, ByRef GD() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef DType() As String, ByRef Value() As Double) As Integer Implements cAnalysisResults.GeneralizedDispl
        Return ObjInner.GeneralizedDispl(Name, NumberResults, GD, LoadCase, StepType, StepNum, DType, Value)
    End Function

    ''' <summary>
    ''' JointAcc, JointAccAbs, JointDispl, JointDisplAbs, JointVel, JointVelAbs, LinkDeformation and
    ''' ModeShape all take the same fourteen parameters. JointReact has the same shape with F1–M3 in
    ''' place of U1–R3. Each body must call its own namesake, because calling a sibling would
    ''' compile and return a different quantity.
    ''' </summary>
    Private Function JointAcc(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAcc
        ' There is no PointElm here, unlike the joint-force queries, so Elm is followed directly
        ' by LoadCase.
        Return ObjInner.JointAcc(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Forwards to JointAccAbs rather than JointAcc; the two bodies differ only in that member
    ''' name.
    ''' </summary>
    Private Function JointAccAbs(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAccAbs
        Return ObjInner.JointAccAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    Private Function JointDispl(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDispl
        ' U1–U3 precede R1–R3, the same order used by every fourteen-parameter query in this file.
        Return ObjInner.JointDispl(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Forwards to JointDisplAbs; the signature matches JointDispl exactly, so only the member name
    ''' tells them apart.
    ''' </summary>
    Private Function JointDisplAbs(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDisplAbs
        Return ObjInner.JointDisplAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Same layout as JointDispl, but the last six slots are named F1–F3 and M1–M3.
    ''' </summary>
    Private Function JointReact(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.JointReact
        Return ObjInner.JointReact(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Forwards to JointVel, with the shared fourteen-parameter layout.
    ''' </summary>
    Private Function JointVel(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVel
        Return ObjInner.JointVel(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Forwards to JointVelAbs; like the other Abs variants, it differs from its partner only in
    ''' the inner member called.
    ''' </summary>
    Private Function JointVelAbs(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVelAbs
        Return ObjInner.JointVelAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Uses the joint layout, with Obj and Elm but no PointElm, whereas LinkForce and
    ''' LinkJointForce below both add PointElm.
    ''' </summary>
    Private Function LinkDeformation(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.LinkDeformation
        Return ObjInner.LinkDeformation(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Combines the PointElm slot of LinkJointForce with the P–M3 component names of FrameForce,
    ''' fifteen parameters in all.
    ''' </summary>
    Private Function LinkForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkForce
        Return ObjInner.LinkForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' Identical in shape to LinkForce apart from the F1–M3 names; the inner member called is what
    ''' distinguishes them.
    ''' </summary>
    Private Function LinkJointForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkJointForce
        Return ObjInner.LinkJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Has no StepType or StepNum. ItemType and Item are String arrays, and Stat and Dyn are the
    ''' two Double arrays, six parameters in all.
    ''' </summary>
    Private Function ModalLoadParticipationRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef ItemType() As String, ByRef Item() As String, ByRef Stat() As Double, ByRef Dyn() As Double) As Integer Implements cAnalysisResults.ModalLoadParticipationRatios
        Return ObjInner.ModalLoadParticipationRatios(NumberResults, LoadCase, ItemType, Item, Stat, Dyn)
    End Function

    ''' <summary>
    ''' Seventeen parameters. After Period come the three translational arrays, then their three Sum
    ''' arrays, then the three rotational arrays, then their three Sum arrays.
    ''' </summary>
    Private Function ModalParticipatingMassRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef SumUX() As Double, ByRef SumUY() As Double, ByRef SumUZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef SumRX() As Double, ByRef SumRY() As Double, ByRef SumRZ() As Double) As Integer Implements cAnalysisResults.ModalParticipatingMassRatios
        Return ObjInner.ModalParticipatingMassRatios(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, SumUX, SumUY, SumUZ, RX, RY, RZ, SumRX, SumRY, SumRZ)
    End Function

    ''' <summary>
    ''' Shares the leading five parameters of ModalParticipatingMassRatios, through Period. It then
    ''' has six direction arrays without Sum companions, plus ModalMass and ModalStiff, thirteen in
    ''' all.
    ''' </summary>
    Private Function ModalParticipationFactors(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef ModalMass() As Double, ByRef ModalStiff() As Double) As Integer Implements cAnalysisResults.ModalParticipationFactors
        Return ObjInner.ModalParticipationFactors(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, RX, RY, RZ, ModalMass, ModalStiff)
    End Function

    ''' <summary>
    ''' After StepNum come four Double arrays (Period, Frequency, CircFreq, EigenValue), eight
    ''' parameters in all.
    ''' </summary>
    Private Function ModalPeriod(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef Frequency() As Double, ByRef CircFreq() As Double, ByRef EigenValue() As Double) As Integer Implements cAnalysisResults.ModalPeriod
        Return ObjInner.ModalPeriod(NumberResults, LoadCase, StepType, StepNum, Period, Frequency, CircFreq, EigenValue)
    End Function

    ''' <summary>
    ''' One of the fourteen-parameter joint-shaped queries; it must keep calling ModeShape on the
    ''' inner object.
    ''' </summary>
    Private Function ModeShape(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.ModeShape
        Return ObjInner.ModeShape(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Carries Elm but no Obj array, so it has thirteen parameters rather than the fourteen of the
    ''' joint queries.
    ''' </summary>
    Private Function PanelZoneDeformation(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.PanelZoneDeformation
        Return ObjInner.PanelZoneDeformation(Name, ItemTypeElm, NumberResults, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Like PanelZoneDeformation it lacks Obj, but it adds PointElm after Elm and uses the P–M3
    ''' component names.
    ''' </summary>
    Private Function PanelZoneForce(Name As String, ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.PanelZoneForce
        Return ObjInner.PanelZoneForce(Name, ItemTypeElm, NumberResults, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' The cut is identified by the SCut output array rather than a Name input. All eleven
    ''' parameters are ByRef.
    ''' </summary>
    Private Function SectionCutAnalysis(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutAnalysis
        Return ObjInner.SectionCutAnalysis(NumberResults, SCut, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Same shape as SectionCutAnalysis with P–M3 in place of F1–M3. Swapping the two bodies would
    ''' compile, so each must call its namesake.
    ''' </summary>
    Private Function SectionCutDesign(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutDesign
        Return ObjInner.SectionCutDesign(NumberResults, SCut, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' Returns the stored wrapper, never ObjInner.Setup directly, so callers always go through
    ''' wAnalysisResultsSetup. Under Option Strict, returning it as cAnalysisResultsSetup compiles
    ''' only as a widening conversion.
    ''' </summary>
    Private ReadOnly Property Setup As cAnalysisResultsSetup Implements cAnalysisResults.Setup
        Get
            Return m_Setup
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' Inner/Outer ROBOT GENERATED CODE END
    '----------------------------------------------------------------------------------------

    Private Function AreaJointForcePlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForcePlane
        ' Name and ItemTypeElm are marked ByVal explicitly here and in the members below. That is
        ' also the default when no modifier is written, so these behave exactly like the members
        ' above.
        Return ObjInner.AreaJointForcePlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Adds S33 between S22 and S12, which the shell stress queries do not have, giving seventeen
    ''' parameters.
    ''' </summary>
    Private Function AreaStressPlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double) As Integer Implements cAnalysisResults.AreaStressPlane
        Return ObjInner.AreaStressPlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, SMax, SMin, SAngle, SVM)
    End Function

    ''' <summary>
    ''' MassSourceName comes first, before Name, and the MassSource output sits between PointElm and
    ''' U1. Both positions differ from AssembledJointMass, so the two argument lists cannot be
    ''' copied into each other.
    ''' </summary>
    Private Function AssembledJointMass_1(ByVal MassSourceName As String, ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef MassSource() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass_1
        Return ObjInner.AssembledJointMass_1(MassSourceName, Name, ItemTypeElm, NumberResults, PointElm, MassSource, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Shares the fifteen-parameter joint-force layout with the shell, plane, frame and link
    ''' variants.
    ''' </summary>
    Private Function SolidJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SolidJointForce
        Return ObjInner.SolidJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Twenty-eight parameters: six strain components, then EMax, EMid, EMin and EVM, then nine
    ''' direction-cosine arrays. The cosines are grouped Max, Mid, Min, with components 1 to 3
    ''' within each group.
    ''' </summary>
    Private Function SolidStrain(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef obj() As String, ByRef elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef E11() As Double, ByRef E22() As Double, ByRef E33() As Double, ByRef G12() As Double, ByRef G13() As Double, ByRef G23() As Double, ByRef EMax() As Double, ByRef EMid() As Double, ByRef EMin() As Double, ByRef EVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer Implements cAnalysisResults.SolidStrain
        Return ObjInner.SolidStrain(Name, ItemTypeElm, NumberResults, obj, elm, PointElm, LoadCase, StepType, StepNum, E11, E22, E33, G12, G13, G23, EMax, EMid, EMin, EVM, DirCosMax1, DirCosMax2, DirCosMax3, DirCosMid1, DirCosMid2, DirCosMid3, DirCosMin1, DirCosMin2, DirCosMin3)
    End Function

    ''' <summary>
    ''' Same 28-parameter layout as SolidStrain with S-named arrays. The direction cosines follow
    ''' the same Max, Mid, Min grouping.
    ''' </summary>
    Private Function SolidStress(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef S13() As Double, ByRef S23() As Double, ByRef SMax() As Double, ByRef SMid() As Double, ByRef SMin() As Double, ByRef SVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer Implements cAnalysisResults.SolidStress
        Return ObjInner.SolidStress(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, S13, S23, SMax, SMid, SMin, SVM, DirCosMax1, DirCosMax2, DirCosMax3, DirCosMid1, DirCosMid2, DirCosMid3, DirCosMin1, DirCosMin2, DirCosMin3)
    End Function

    ''' <summary>
    ''' Every parameter is a scalar. LoadCase and StepNum are ByVal inputs here, unlike the ByRef
    ''' arrays of the same names elsewhere, and Label is the one ByRef output.
    ''' </summary>
    Private Function StepLabel(ByVal LoadCase As String, ByVal StepNum As Double, ByRef Label As String) As Integer Implements cAnalysisResults.StepLabel
        Return ObjInner.StepLabel(LoadCase, StepNum, Label)
    End Function

    ''' <summary>
    ''' NamedSet is a third ByVal input ahead of NumberResults. Dir is an Integer array, and there
    ''' are no StepType or StepNum outputs.
    ''' </summary>
    Private Function JointRespSpec(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByVal NamedSet As String, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef CoordSys() As String, ByRef Dir() As Integer, ByRef Damping() As Double, ByRef SpecWidening() As Double, ByRef AbscissaValue() As Double, ByRef OrdinateValue() As Double) As Integer Implements cAnalysisResults.JointRespSpec
        Return ObjInner.JointRespSpec(Name, ItemTypeElm, NamedSet, NumberResults, Obj, Elm, LoadCase, CoordSys, Dir, Damping, SpecWidening, AbscissaValue, OrdinateValue)
    End Function

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so the parameter objInner and the inherited
    ''' ObjInner are the same identifier. Inside this constructor the bare name means the Object
    ''' parameter, which is why the setup line must say Me.ObjInner to reach the member.
    ''' </summary>
    Public Sub New(objInner As Object)
        ' The base constructor runs first, as Visual Basic requires, so the next line reads
        ' ObjInner only after the base type has been initialised with objInner.
        MyBase.New(objInner)
        ' Wraps the inner object's own Setup member. This wrapper's Setup therefore reaches the
        ' inner setup through one extra layer rather than exposing it directly.
        m_Setup = New wAnalysisResultsSetup(Me.ObjInner.Setup)
    End Sub

    ''' <summary>
    ''' Alternative construction from a channel name instead of an existing inner object.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
        ' The setup wrapper receives the same channelName directly instead of being derived from
        ' ObjInner, so this constructor never reads ObjInner.Setup.
        m_Setup = New wAnalysisResultsSetup(channelName)
    End Sub

    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private ReadOnly Property cAnalysisResults_BASConcSlabResult() As cBASConcSlabResult Implements cAnalysisResults.BASConcSlabResult
        Get
            ' Returned unwrapped, unlike Setup, which hands out m_Setup. Each access reads
            ' ObjInner again, and nothing is cached.
            Return ObjInner.BASConcSlabResult
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASConcTBeamResult() As cBASConcTBeamResult Implements cAnalysisResults.BASConcTBeamResult
        Get
            ' Same direct pass-through as BASConcSlabResult: no wrapper and no caching.
            Return ObjInner.BASConcTBeamResult
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASConcSolidResult() As cBASConcSolidResult Implements cAnalysisResults.BASConcSolidResult
        Get
            ' Returns the inner object's value as is. Option Strict requires its declared type to
            ' convert to cBASConcSolidResult without narrowing.
            Return ObjInner.BASConcSolidResult
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASConcBox2Result() As cBASConcBox2Result Implements cAnalysisResults.BASConcBox2Result
        Get
            ' A direct read from ObjInner on every access, with no local copy.
            Return ObjInner.BASConcBox2Result
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASPrecastCompResult() As cBASPrecastCompResult Implements cAnalysisResults.BASPrecastCompResult
        Get
            ' The property name only has to be unique within the class; the Implements clause is
            ' what ties it to BASPrecastCompResult.
            Return ObjInner.BASPrecastCompResult
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASSteelICompResult() As cBASSteelICompResult Implements cAnalysisResults.BASSteelICompResult
        Get
            ' Forwards the inner value unchanged, like the other BAS properties.
            Return ObjInner.BASSteelICompResult
        End Get
    End Property
    Private ReadOnly Property cAnalysisResults_BASSteelUCompResult() As cBASSteelUCompResult Implements cAnalysisResults.BASSteelUCompResult
        Get
            ' Same unwrapped pass-through; only the inner member read differs from
            ' BASSteelICompResult.
            Return ObjInner.BASSteelUCompResult
        End Get
    End Property
    ''' <summary>
    ''' The six Boolean flags and ResponseType are ByVal inputs forwarded unchecked, ahead of
    ''' NumberResults. The outputs are the usual count, step arrays and F1–M3, nineteen parameters
    ''' in all.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutForces(ByVal Name As String, ByVal CutIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutForces
        Return ObjInner.BridgeSuperCutForces(Name, CutIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function
    ''' <summary>
    ''' CutIndex and PointIndex are ByVal inputs. The only result array after the step arrays is
    ''' Stress, eight parameters in all.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutLongitStress
        Return ObjInner.BridgeSuperCutLongitStress(Name, CutIndex, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function
    ''' <summary>
    ''' WebIndex, PointIndex, ShearFactor and TorsionFactor are ByVal inputs passed unchanged.
    ''' TypeCorresp is the one Integer array among the outputs, fourteen parameters in all.
    ''' </summary>
    Private Function cAnalysisResults_BridgeSuperCutPrincStressWeb(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByVal TorsionFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef TypeCorresp() As Integer) As Integer Implements cAnalysisResults.BridgeSuperCutPrincStressWeb
        Return ObjInner.BridgeSuperCutPrincStressWeb(Name, CutIndex, WebIndex, PointIndex, ShearFactor, TorsionFactor, NumberResults, LoadCase, StepType, StepNum, SMax, SMin, SAngle, TypeCorresp)
    End Function
End Class
