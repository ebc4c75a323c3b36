''' <summary>
''' Passes each cAnalysisResults call on to the program's results; Setup and the bridge results are
''' wrapped once, in the constructors.
''' </summary>
Friend Class wAnalysisResults
    Inherits cWrapper(Of cAnalysisResults)
    Implements cAnalysisResults
    ''' <summary>
    ''' All seven fields are assigned only in the constructors. Setup and each bridge result
    ''' property therefore hand back the same wrapper every time.
    ''' </summary>
    Private m_Setup As wAnalysisResultsSetup
    Private m_BASConcBox2Result As wBASConcBox2Result
    Private m_BASPrecastCompResult As wBASPrecastCompResult
    Private m_BASSteelICompResult As wBASSteelICompResult
    Private m_BASSteelUCompResult As wBASSteelUCompResult
    Private m_BASConcSlabResult As wBASConcSlabResult
    Private m_BASConcSolidResult As wBASConcSolidResult

    ''' <summary>
    ''' Each part is read from ObjInner once, after the base constructor. An exception from any read
    ''' ends construction, and a part the program hands out later is not picked up.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_Setup = New wAnalysisResultsSetup(ObjInner.Setup)
        m_BASConcBox2Result = New wBASConcBox2Result(ObjInner.BASConcBox2Result)
        m_BASPrecastCompResult = New wBASPrecastCompResult(ObjInner.BASPrecastCompResult)
        m_BASSteelICompResult = New wBASSteelICompResult(ObjInner.BASSteelICompResult)
        m_BASSteelUCompResult = New wBASSteelUCompResult(ObjInner.BASSteelUCompResult)
        m_BASConcSlabResult = New wBASConcSlabResult(ObjInner.BASConcSlabResult)
        m_BASConcSolidResult = New wBASConcSolidResult(ObjInner.BASConcSolidResult)
    End Sub

    ''' <summary>
    ''' Nothing is read from an inner object here. All seven part wrappers get this channelName, so
    ''' the results, their setup and the bridge results share one channel.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_Setup = New wAnalysisResultsSetup(channelName)
        m_BASConcBox2Result = New wBASConcBox2Result(channelName)
        m_BASPrecastCompResult = New wBASPrecastCompResult(channelName)
        m_BASSteelICompResult = New wBASSteelICompResult(channelName)
        m_BASSteelUCompResult = New wBASSteelUCompResult(channelName)
        m_BASConcSlabResult = New wBASConcSlabResult(channelName)
        m_BASConcSolidResult = New wBASConcSolidResult(channelName)
    End Sub

    ''' <summary>
    ''' Every result call follows one pattern. The inputs go in ByVal, while NumberResults and each
    ''' array go in ByRef and are passed straight on, so whatever the inner call leaves in them
    ''' reaches the caller's own variables. The wrapper sizes, clears and checks nothing, and it
    ''' returns the inner Integer unchanged. Arguments are matched by position: F11, F22 and F12 are
    ''' all Double(), so a swap would compile yet exchange the caller's results.
    ''' </summary>
    Private Function AreaForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F11() As Double, ByRef F22() As Double, ByRef F12() As Double, ByRef FMax() As Double, ByRef FMin() As Double, ByRef FAngle() As Double, ByRef FVM() As Double, ByRef M11() As Double, ByRef M22() As Double, ByRef M12() As Double, ByRef MMax() As Double, ByRef MMin() As Double, ByRef MAngle() As Double, ByRef V13() As Double, ByRef V23() As Double, ByRef VMax() As Double, ByRef VAngle() As Double) As Integer Implements cAnalysisResults.AreaForceShell
        Return ObjInner.AreaForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F11, F22, F12, FMax, FMin, FAngle, FVM, M11, M22, M12, MMax, MMin, MAngle, V13, V23, VMax, VAngle)
    End Function

    ''' <summary>
    ''' Obj, Elm and PointElm come before LoadCase, StepType and StepNum, followed by F1 to M3.
    ''' FrameJointForce, LinkJointForce, SolidJointForce and AreaJointForcePlane share this exact
    ''' layout, so their bodies differ only in the inner member called.
    ''' </summary>
    Private Function AreaJointForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForceShell
        Return ObjInner.AreaJointForceShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' The outputs after StepNum come in three groups: seven Top arrays, seven Bot arrays, then
    ''' four Avg arrays. All of them are Double(), so shifting a group by one place would misplace
    ''' whole columns without any compile error.
    ''' </summary>
    Private Function AreaStressShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11Top() As Double, ByRef S22Top() As Double, ByRef S12Top() As Double, ByRef SMaxTop() As Double, ByRef SMinTop() As Double, ByRef SAngleTop() As Double, ByRef SVMTop() As Double, ByRef S11Bot() As Double, ByRef S22Bot() As Double, ByRef S12Bot() As Double, ByRef SMaxBot() As Double, ByRef SMinBot() As Double, ByRef SAngleBot() As Double, ByRef SVMBot() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShell
        Return ObjInner.AreaStressShell(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11Top, S22Top, S12Top, SMaxTop, SMinTop, SAngleTop, SVMTop, S11Bot, S22Bot, S12Bot, SMaxBot, SMinBot, SAngleBot, SVMBot, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
    End Function

    ''' <summary>
    ''' Unlike the other area calls, Layer, IntPtNum and IntPtLoc sit between Elm and PointElm.
    ''' IntPtNum is an Integer() among String() and Double() arrays, so the compiler checks its
    ''' place, but not the places of its neighbours.
    ''' </summary>
    Private Function AreaStressShellLayered(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer Implements cAnalysisResults.AreaStressShellLayered
        Return ObjInner.AreaStressShellLayered(Name, ItemTypeElm, NumberResults, Obj, Elm, Layer, IntPtNum, IntPtLoc, PointElm, LoadCase, StepType, StepNum, S11, S22, S12, SMax, SMin, SAngle, SVM, S13Avg, S23Avg, SMaxAvg, SAngleAvg)
    End Function

    ''' <summary>
    ''' There are no LoadCase, StepType or StepNum arrays here; the outputs are PointElm followed by
    ''' the six arrays U1 to R3.
    ''' </summary>
    Private Function AssembledJointMass(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass
        Return ObjInner.AssembledJointMass(Name, ItemTypeElm, NumberResults, PointElm, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Takes no Name and no ItemTypeElm. GX, GY and GZ are single ByRef Doubles, not arrays, so
    ''' each comes back as one value rather than one value per result.
    ''' </summary>
    Private Function BaseReact(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer Implements cAnalysisResults.BaseReact
        Return ObjInner.BaseReact(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ)
    End Function

    ''' <summary>
    ''' The first thirteen parameters match BaseReact one for one. Nine centroid arrays follow: X, Y
    ''' and Z for FX, then for FY, then for FZ.
    ''' </summary>
    Private Function BaseReactWithCentroid(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double, ByRef XCentroidForFX() As Double, ByRef YCentroidForFX() As Double, ByRef ZCentroidForFX() As Double, ByRef XCentroidForFY() As Double, ByRef YCentroidForFY() As Double, ByRef ZCentroidForFY() As Double, ByRef XCentroidForFZ() As Double, ByRef YCentroidForFZ() As Double, ByRef ZCentroidForFZ() As Double) As Integer Implements cAnalysisResults.BaseReactWithCentroid
        Return ObjInner.BaseReactWithCentroid(NumberResults, LoadCase, StepType, StepNum, FX, FY, FZ, MX, ParamMy, MZ, GX, GY, GZ, XCentroidForFX, YCentroidForFX, ZCentroidForFX, XCentroidForFY, YCentroidForFY, ZCentroidForFY, XCentroidForFZ, YCentroidForFZ, ZCentroidForFZ)
    End Function

    ''' <summary>
    ''' The smallest result call: besides NumberResults and the load case columns, it fills only
    ''' Factor.
    ''' </summary>
    Private Function BucklingFactor(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Factor() As Double) As Integer Implements cAnalysisResults.BucklingFactor
        Return ObjInner.BucklingFactor(NumberResults, LoadCase, StepType, StepNum, Factor)
    End Function

    ''' <summary>
    ''' ObjSta follows Obj and ElmSta follows Elm, both as Double(). Then come P, V2, V3, T, M2 and
    ''' M3, the same order that LinkForce, PanelZoneForce and SectionCutDesign use.
    ''' </summary>
    Private Function FrameForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef ObjSta() As Double, ByRef Elm() As String, ByRef ElmSta() As Double, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameForce
        Return ObjInner.FrameForce(Name, ItemTypeElm, NumberResults, Obj, ObjSta, Elm, ElmSta, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' Same layout as AreaJointForceShell; only the inner member differs.
    ''' </summary>
    Private Function FrameJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.FrameJointForce
        Return ObjInner.FrameJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Takes no ItemTypeElm. GD and DType are String(), and Value is the only Double() output
    ''' besides StepNum.
    ''' </summary>
    Private Function GeneralizedDispl(ByVal Name As String, ByRef NumberResults As Integer, ByRef GD() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef DType() As String, ByRef Value() As Double) As Integer Implements cAnalysisResults.GeneralizedDispl
        Return ObjInner.GeneralizedDispl(Name, NumberResults, GD, LoadCase, StepType, StepNum, DType, Value)
    End Function

    ''' <summary>
    ''' JointAcc, JointAccAbs, JointDispl, JointDisplAbs, JointVel, JointVelAbs, LinkDeformation and
    ''' ModeShape share one signature, so the compiler cannot tell them apart. Each body must call
    ''' the inner member of its own name, or the caller receives a different quantity with no error.
    ''' </summary>
    Private Function JointAcc(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAcc
        Return ObjInner.JointAcc(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Differs from JointAcc only in the inner member it calls.
    ''' </summary>
    Private Function JointAccAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointAccAbs
        Return ObjInner.JointAccAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Same signature as JointAcc: U1 to U3, then R1 to R3.
    ''' </summary>
    Private Function JointDispl(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDispl
        Return ObjInner.JointDispl(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Pairs with JointDispl, and the two differ only in the inner member.
    ''' </summary>
    Private Function JointDisplAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointDisplAbs
        Return ObjInner.JointDisplAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Same shape as the joint motion calls, but with F1 to M3 in place of U1 to R3.
    ''' </summary>
    Private Function JointReact(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.JointReact
        Return ObjInner.JointReact(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Shares the joint motion signature, so only the inner member's name decides what is filled.
    ''' </summary>
    Private Function JointVel(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVel
        Return ObjInner.JointVel(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Pairs with JointVel, and the two differ only in the inner member.
    ''' </summary>
    Private Function JointVelAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.JointVelAbs
        Return ObjInner.JointVelAbs(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Has no PointElm, unlike LinkForce and LinkJointForce. Its arrays therefore line up with the
    ''' joint motion calls rather than with the other link calls.
    ''' </summary>
    Private Function LinkDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.LinkDeformation
        Return ObjInner.LinkDeformation(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Adds PointElm after Elm, then uses the frame force order, P to M3.
    ''' </summary>
    Private Function LinkForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkForce
        Return ObjInner.LinkForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' Uses the joint force layout of AreaJointForceShell.
    ''' </summary>
    Private Function LinkJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.LinkJointForce
        Return ObjInner.LinkJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Has neither StepType nor StepNum. After LoadCase come ItemType and Item as String(), then
    ''' Stat and Dyn.
    ''' </summary>
    Private Function ModalLoadParticipationRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef ItemType() As String, ByRef Item() As String, ByRef Stat() As Double, ByRef Dyn() As Double) As Integer Implements cAnalysisResults.ModalLoadParticipationRatios
        Return ObjInner.ModalLoadParticipationRatios(NumberResults, LoadCase, ItemType, Item, Stat, Dyn)
    End Function

    ''' <summary>
    ''' The twelve arrays after Period run in groups of three: UX to UZ, their sums, RX to RZ, then
    ''' their sums. Every one is Double(), so only their order keeps each sum in its column.
    ''' </summary>
    Private Function ModalParticipatingMassRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef SumUX() As Double, ByRef SumUY() As Double, ByRef SumUZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef SumRX() As Double, ByRef SumRY() As Double, ByRef SumRZ() As Double) As Integer Implements cAnalysisResults.ModalParticipatingMassRatios
        Return ObjInner.ModalParticipatingMassRatios(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, SumUX, SumUY, SumUZ, RX, RY, RZ, SumRX, SumRY, SumRZ)
    End Function

    ''' <summary>
    ''' Starts like ModalParticipatingMassRatios but has no sums: UX to RZ, then ModalMass and
    ''' ModalStiff.
    ''' </summary>
    Private Function ModalParticipationFactors(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef ModalMass() As Double, ByRef ModalStiff() As Double) As Integer Implements cAnalysisResults.ModalParticipationFactors
        Return ObjInner.ModalParticipationFactors(NumberResults, LoadCase, StepType, StepNum, Period, UX, UY, UZ, RX, RY, RZ, ModalMass, ModalStiff)
    End Function

    ''' <summary>
    ''' After the load case columns come Period, Frequency, CircFreq and EigenValue, all as
    ''' Double().
    ''' </summary>
    Private Function ModalPeriod(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef Frequency() As Double, ByRef CircFreq() As Double, ByRef EigenValue() As Double) As Integer Implements cAnalysisResults.ModalPeriod
        Return ObjInner.ModalPeriod(NumberResults, LoadCase, StepType, StepNum, Period, Frequency, CircFreq, EigenValue)
    End Function

    ''' <summary>
    ''' Shares the joint motion signature with JointDispl and the others.
    ''' </summary>
    Private Function ModeShape(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.ModeShape
        Return ObjInner.ModeShape(Name, ItemTypeElm, NumberResults, Obj, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Starts at Elm. There is no Obj array, so each later argument sits one place earlier than in
    ''' the joint calls.
    ''' </summary>
    Private Function PanelZoneDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.PanelZoneDeformation
        Return ObjInner.PanelZoneDeformation(Name, ItemTypeElm, NumberResults, Elm, LoadCase, StepType, StepNum, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Elm comes before PointElm, with no Obj, followed by P to M3.
    ''' </summary>
    Private Function PanelZoneForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.PanelZoneForce
        Return ObjInner.PanelZoneForce(Name, ItemTypeElm, NumberResults, Elm, PointElm, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' SectionCutAnalysis and SectionCutDesign take the same types in the same places, with SCut
    ''' first. They differ in the inner member called, and in naming their outputs F1 to M3 here and
    ''' P to M3 there.
    ''' </summary>
    Private Function SectionCutAnalysis(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutAnalysis
        Return ObjInner.SectionCutAnalysis(NumberResults, SCut, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' Same array types as SectionCutAnalysis; only the inner member tells the two apart.
    ''' </summary>
    Private Function SectionCutDesign(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SectionCutDesign
        Return ObjInner.SectionCutDesign(NumberResults, SCut, LoadCase, StepType, StepNum, P, V2, V3, T, M2, M3)
    End Function

    ''' <summary>
    ''' Returns the stored wrapper without calling the program.
    ''' </summary>
    Private ReadOnly Property Setup() As cAnalysisResultsSetup Implements cAnalysisResults.Setup
        Get
            Return m_Setup
        End Get
    End Property

    ''' <summary>
    ''' Uses the joint force layout again, so only the inner member distinguishes it.
    ''' </summary>
    Private Function AreaJointForcePlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.AreaJointForcePlane
        Return ObjInner.AreaJointForcePlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' S33 sits between S22 and S12, which the shell stress calls lack. Code modelled on
    ''' AreaStressShell must shift every array that follows it.
    ''' </summary>
    Private Function AreaStressPlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double) As Integer Implements cAnalysisResults.AreaStressPlane
        Return ObjInner.AreaStressPlane(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, SMax, SMin, SAngle, SVM)
    End Function

    ''' <summary>
    ''' MassSourceName comes first, before Name, and MassSource is filled right after PointElm.
    ''' Otherwise the outputs match AssembledJointMass.
    ''' </summary>
    Private Function AssembledJointMass_1(ByVal MassSourceName As String, ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef MassSource() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer Implements cAnalysisResults.AssembledJointMass_1
        Return ObjInner.AssembledJointMass_1(MassSourceName, Name, ItemTypeElm, NumberResults, PointElm, MassSource, U1, U2, U3, R1, R2, R3)
    End Function

    ''' <summary>
    ''' Uses the joint force layout of AreaJointForceShell.
    ''' </summary>
    Private Function SolidJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.SolidJointForce
        Return ObjInner.SolidJointForce(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' This is the longest call in this class, with 28 parameters. After S11 to SVM come nine
    ''' direction cosine arrays, three each for Max, Mid and Min, in that order.
    ''' </summary>
    Private Function SolidStress(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef S13() As Double, ByRef S23() As Double, ByRef SMax() As Double, ByRef SMid() As Double, ByRef SMin() As Double, ByRef SVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer Implements cAnalysisResults.SolidStress
        Return ObjInner.SolidStress(Name, ItemTypeElm, NumberResults, Obj, Elm, PointElm, LoadCase, StepType, StepNum, S11, S22, S33, S12, S13, S23, SMax, SMid, SMin, SVM, DirCosMax1, DirCosMax2, DirCosMax3, DirCosMid1, DirCosMid2, DirCosMid3, DirCosMin1, DirCosMin2, DirCosMin3)
    End Function

    ''' <summary>
    ''' LoadCase and StepNum go in ByVal. Label is the only output, a single String returned ByRef
    ''' rather than an array.
    ''' </summary>
    Private Function StepLabel(ByVal LoadCase As String, ByVal StepNum As Double, ByRef Label As String) As Integer Implements cAnalysisResults.StepLabel
        Return ObjInner.StepLabel(LoadCase, StepNum, Label)
    End Function

    ''' <summary>
    ''' NamedSet is a ByVal input placed after ItemTypeElm and before NumberResults. Dir is the only
    ''' Integer() output, and it sits between CoordSys and Damping.
    ''' </summary>
    Private Function JointRespSpec(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByVal NamedSet As String, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef CoordSys() As String, ByRef Dir() As Integer, ByRef Damping() As Double, ByRef SpecWidening() As Double, ByRef AbscissaValue() As Double, ByRef OrdinateValue() As Double) As Integer Implements cAnalysisResults.JointRespSpec
        Return ObjInner.JointRespSpec(Name, ItemTypeElm, NamedSet, NumberResults, Obj, Elm, LoadCase, CoordSys, Dir, Damping, SpecWidening, AbscissaValue, OrdinateValue)
    End Function

    ''' <summary>
    ''' This getter, the three after it and the two at the end all return wrappers fixed in the
    ''' constructors.
    ''' </summary>
    Private ReadOnly Property BASConcBox2Result() As cBASConcBox2Result Implements cAnalysisResults.BASConcBox2Result
        Get
            Return m_BASConcBox2Result
        End Get
    End Property

    ''' <summary>
    ''' Stored wrapper, returned with no call to the program.
    ''' </summary>
    Private ReadOnly Property BASPrecastCompResult() As cBASPrecastCompResult Implements cAnalysisResults.BASPrecastCompResult
        Get
            Return m_BASPrecastCompResult
        End Get
    End Property

    ''' <summary>
    ''' Stored wrapper, returned with no call to the program.
    ''' </summary>
    Private ReadOnly Property BASSteelICompResult() As cBASSteelICompResult Implements cAnalysisResults.BASSteelICompResult
        Get
            Return m_BASSteelICompResult
        End Get
    End Property

    ''' <summary>
    ''' Stored wrapper, returned with no call to the program.
    ''' </summary>
    Private ReadOnly Property BASSteelUCompResult() As cBASSteelUCompResult Implements cAnalysisResults.BASSteelUCompResult
        Get
            Return m_BASSteelUCompResult
        End Get
    End Property

    ''' <summary>
    ''' CutIndex, then six Boolean flags in F1 to M3 order, then ResponseType, all passed ByVal. The
    ''' flags are neighbours of one type, so a swap compiles and asks for a different set of
    ''' results.
    ''' </summary>
    Private Function BridgeSuperCutForces(ByVal Name As String, ByVal CutIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutForces
        Return ObjInner.BridgeSuperCutForces(Name, CutIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' CutIndex and PointIndex are adjacent Integers, so only their position keeps them apart.
    ''' Stress is the single result array.
    ''' </summary>
    Private Function BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cAnalysisResults.BridgeSuperCutLongitStress
        Return ObjInner.BridgeSuperCutLongitStress(Name, CutIndex, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    ''' <summary>
    ''' Three Integer inputs, CutIndex, WebIndex and PointIndex, come before ShearFactor and
    ''' TorsionFactor as Doubles. TypeCorresp is an Integer() output after SMax, SMin and SAngle.
    ''' </summary>
    Private Function BridgeSuperCutPrincStressWeb(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByVal TorsionFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef TypeCorresp() As Integer) As Integer Implements cAnalysisResults.BridgeSuperCutPrincStressWeb
        Return ObjInner.BridgeSuperCutPrincStressWeb(Name, CutIndex, WebIndex, PointIndex, ShearFactor, TorsionFactor, NumberResults, LoadCase, StepType, StepNum, SMax, SMin, SAngle, TypeCorresp)
    End Function

    ''' <summary>
    ''' Stored wrapper, the same instance on every read.
    ''' </summary>
    Private ReadOnly Property BASConcSlabResult() As cBASConcSlabResult Implements cAnalysisResults.BASConcSlabResult
        Get
            Return m_BASConcSlabResult
        End Get
    End Property

    ''' <summary>
    ''' Stored wrapper, the same instance on every read.
    ''' </summary>
    Private ReadOnly Property BASConcSolidResult() As cBASConcSolidResult Implements cAnalysisResults.BASConcSolidResult
        Get
            Return m_BASConcSolidResult
        End Get
    End Property
End Class
