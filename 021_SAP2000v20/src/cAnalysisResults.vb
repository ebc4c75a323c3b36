' Declares the results interface that callers use to pull analysis output. Most functions take
' Name and ItemTypeElm by value, then hand back NumberResults and a set of arrays through ByRef
' parameters, with an Integer return kept separate from the data. Label arrays such as Obj, Elm,
' LoadCase, StepType and StepNum usually come before the Double value arrays, and that ordering
' repeats across many members. The Setup property returns the cAnalysisResultsSetup interface
' declared alongside. That interface's settings sit in the implementation between calls, because
' no result function here takes them as parameters. The read-only properties at the end only name
' further result interfaces.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes the interface identity that COM clients bind to. With no InterfaceType attribute
''' the interface is dual when exposed, so members take vtable slots in declaration order after the
''' seven IUnknown and IDispatch slots: AreaForceShell is slot 7 and AreaJointForceShell slot 8.
''' Inserting or reordering members shifts every later slot for early-bound clients. Late-bound
''' callers go by the DispId values instead, so these must stay fixed and unique within the
''' interface.
''' </summary>
<Guid("cf938a7f-1b4a-4306-9ad5-96f8b21b3ce6")> _
Public Interface cAnalysisResults

    ''' <summary>
    ''' Name and ItemTypeElm are the only inputs, and every other parameter is output. Because the
    ''' arrays are ByRef, the implementation can assign new arrays in place of whatever the caller
    ''' passes. An unsized Dim F11() As Double is therefore an acceptable argument, and its length
    ''' after the call is set by the callee.
    ''' </summary>
    <DispId(1)> _
       Function AreaForceShell( _
       ByVal Name As String, _
         ByVal ItemTypeElm As eItemTypeElm, _
       ByRef NumberResults As Integer, _
       ByRef Obj() As String, _
       ByRef Elm() As String, _
       ByRef PointElm() As String, _
       ByRef LoadCase() As String, _
       ByRef StepType() As String, _
       ByRef StepNum() As Double, _
       ByRef F11() As Double, _
       ByRef F22() As Double, _
       ByRef F12() As Double, _
       ByRef FMax() As Double, _
       ByRef FMin() As Double, _
       ByRef FAngle() As Double, _
       ByRef FVM() As Double, _
       ByRef M11() As Double, _
       ByRef M22() As Double, _
       ByRef M12() As Double, _
       ByRef MMax() As Double, _
       ByRef MMin() As Double, _
       ByRef MAngle() As Double, _
       ByRef V13() As Double, _
       ByRef V23() As Double, _
       ByRef VMax() As Double, _
       ByRef VAngle() As Double _
     ) As Integer

    ''' <summary>
    ''' Shares its exact parameter list and order with FrameJointForce, LinkJointForce,
    ''' AreaJointForcePlane and SolidJointForce. Each has five String label arrays, then StepNum,
    ''' then F1 to F3 and M1 to M3. A wrapper or delegate type written for one fits all five, since
    ''' VB matches delegate signatures by parameter types and not by names.
    ''' </summary>
    <DispId(2)> _
      Function AreaJointForceShell( _
      ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
      ByRef NumberResults As Integer, _
      ByRef Obj() As String, _
      ByRef Elm() As String, _
      ByRef PointElm() As String, _
      ByRef LoadCase() As String, _
      ByRef StepType() As String, _
      ByRef StepNum() As Double, _
      ByRef F1() As Double, _
      ByRef F2() As Double, _
      ByRef F3() As Double, _
      ByRef M1() As Double, _
      ByRef M2() As Double, _
      ByRef M3() As Double _
      ) As Integer

    ''' <summary>
    ''' Returns a Top group and a Bot group of seven arrays each in the same order (S11, S22, S12,
    ''' SMax, SMin, SAngle, SVM), then four Avg arrays with no top or bottom split. AreaStrainShell
    ''' repeats this layout position for position with e and g names. Code that walks one list by
    ''' index can walk the other unchanged.
    ''' </summary>
    <DispId(3)> _
      Function AreaStressShell( _
            ByVal Name As String, _
            ByVal ItemTypeElm As eItemTypeElm, _
          ByRef NumberResults As Integer, _
          ByRef Obj() As String, _
          ByRef Elm() As String, _
          ByRef PointElm() As String, _
          ByRef LoadCase() As String, _
          ByRef StepType() As String, _
          ByRef StepNum() As Double, _
          ByRef S11Top() As Double, _
          ByRef S22Top() As Double, _
          ByRef S12Top() As Double, _
          ByRef SMaxTop() As Double, _
          ByRef SMinTop() As Double, _
          ByRef SAngleTop() As Double, _
          ByRef SVMTop() As Double, _
          ByRef S11Bot() As Double, _
          ByRef S22Bot() As Double, _
          ByRef S12Bot() As Double, _
          ByRef SMaxBot() As Double, _
          ByRef SMinBot() As Double, _
          ByRef SAngleBot() As Double, _
          ByRef SVMBot() As Double, _
          ByRef S13Avg() As Double, _
          ByRef S23Avg() As Double, _
          ByRef SMaxAvg() As Double, _
          ByRef SAngleAvg() As Double _
        ) As Integer

    ''' <summary>
    ''' Inserts Layer, IntPtNum and IntPtLoc between Elm and PointElm, so from the sixth parameter
    ''' on its order differs from AreaStressShell. IntPtNum is an Integer array while IntPtLoc is
    ''' Double. It returns a single S11 to SVM group with no Top or Bot suffix, followed by the same
    ''' four Avg arrays.
    ''' </summary>
    <DispId(4)> _
    Function AreaStressShellLayered( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef Layer() As String, _
        ByRef IntPtNum() As Integer, _
        ByRef IntPtLoc() As Double, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef S11() As Double, _
        ByRef S22() As Double, _
        ByRef S12() As Double, _
        ByRef SMax() As Double, _
        ByRef SMin() As Double, _
        ByRef SAngle() As Double, _
        ByRef SVM() As Double, _
        ByRef S13Avg() As Double, _
        ByRef S23Avg() As Double, _
        ByRef SMaxAvg() As Double, _
        ByRef SAngleAvg() As Double _
    ) As Integer

    ''' <summary>
    ''' Has no LoadCase, StepType or StepNum arrays, and PointElm is its only String output array.
    ''' AssembledJointMass_1 takes the same inputs plus a leading MassSourceName, and also returns a
    ''' MassSource array.
    ''' </summary>
    <DispId(5)> _
    Function AssembledJointMass( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef PointElm() As String, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    ''' <summary>
    ''' Takes no input at all. GX, GY and GZ are scalar ByRef Doubles, so one set comes back per
    ''' call however many entries the arrays hold. They carry the same three names that
    ''' cAnalysisResultsSetup reads and writes through GetOptionBaseReactLoc and
    ''' SetOptionBaseReactLoc.
    ''' </summary>
    <DispId(6)> _
    Function BaseReact( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef FX() As Double, _
        ByRef FY() As Double, _
        ByRef FZ() As Double, _
        ByRef MX() As Double, _
        ByRef ParamMy() As Double, _
        ByRef MZ() As Double, _
        ByRef GX As Double, _
        ByRef GY As Double, _
        ByRef GZ As Double _
    ) As Integer

    ''' <summary>
    ''' Begins with the full thirteen-parameter BaseReact list in the same order and appends nine
    ''' centroid arrays, three for each of FX, FY and FZ. A caller moving from BaseReact keeps its
    ''' first thirteen arguments and adds nine at the end.
    ''' </summary>
    <DispId(7)> _
    Function BaseReactWithCentroid( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef FX() As Double, _
        ByRef FY() As Double, _
        ByRef FZ() As Double, _
        ByRef MX() As Double, _
        ByRef ParamMy() As Double, _
        ByRef MZ() As Double, _
        ByRef GX As Double, _
        ByRef GY As Double, _
        ByRef GZ As Double, _
        ByRef XCentroidForFX() As Double, _
        ByRef YCentroidForFX() As Double, _
        ByRef ZCentroidForFX() As Double, _
        ByRef XCentroidForFY() As Double, _
        ByRef YCentroidForFY() As Double, _
        ByRef ZCentroidForFY() As Double, _
        ByRef XCentroidForFZ() As Double, _
        ByRef YCentroidForFZ() As Double, _
        ByRef ZCentroidForFZ() As Double _
    ) As Integer

    ''' <summary>
    ''' Every parameter is ByRef output, and Factor is the only value array after the LoadCase,
    ''' StepType and StepNum labels.
    ''' </summary>
    <DispId(8)> _
    Function BucklingFactor( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef Factor() As Double _
    ) As Integer

    ''' <summary>
    ''' The only member with station arrays: ObjSta follows Obj and ElmSta follows Elm, both Double,
    ''' and there is no PointElm. Its six value arrays P, V2, V3, T, M2 and M3 match by name and
    ''' position those of LinkForce, PanelZoneForce and SectionCutDesign.
    ''' </summary>
    <DispId(9)> _
    Function FrameForce( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef ObjSta() As Double, _
        ByRef Elm() As String, _
        ByRef ElmSta() As Double, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef P() As Double, _
        ByRef V2() As Double, _
        ByRef V3() As Double, _
        ByRef T() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    <DispId(10)> _
    Function FrameJointForce( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef F1() As Double, _
        ByRef F2() As Double, _
        ByRef F3() As Double, _
        ByRef M1() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    ''' <summary>
    ''' Takes Name but no ItemTypeElm. Besides the LoadCase and step arrays it returns GD and DType
    ''' as String arrays and a single Value array, where the joint calls return six value arrays.
    ''' </summary>
    <DispId(11)> _
    Function GeneralizedDispl( _
        ByVal Name As String, _
        ByRef NumberResults As Integer, _
        ByRef GD() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef DType() As String, _
        ByRef Value() As Double _
    ) As Integer

    ''' <summary>
    ''' JointAcc, JointAccAbs, JointDispl, JointDisplAbs, JointVel, JointVelAbs, ModeShape and
    ''' LinkDeformation share one signature. Each takes Name and ItemTypeElm in, then returns
    ''' NumberResults, Obj, Elm, LoadCase, StepType, StepNum and U1 to R3, with no PointElm.
    ''' JointReact has the same types and positions with its values named F1 to M3. Swapping one of
    ''' these member names for another still compiles, so only the name decides which result set is
    ''' read.
    ''' </summary>
    <DispId(12)> _
    Function JointAcc( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(13)> _
    Function JointAccAbs( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(14)> _
    Function JointDispl( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(15)> _
    Function JointDisplAbs( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(16)> _
    Function JointReact( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef F1() As Double, _
        ByRef F2() As Double, _
        ByRef F3() As Double, _
        ByRef M1() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    <DispId(17)> _
    Function JointVel( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(18)> _
    Function JointVelAbs( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(19)> _
    Function LinkDeformation( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    ''' <summary>
    ''' Uses FrameForce's P to M3 value arrays, but carries a PointElm array where FrameForce has
    ''' its station arrays.
    ''' </summary>
    <DispId(20)> _
    Function LinkForce( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef P() As Double, _
        ByRef V2() As Double, _
        ByRef V3() As Double, _
        ByRef T() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    <DispId(21)> _
    Function LinkJointForce( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef F1() As Double, _
        ByRef F2() As Double, _
        ByRef F3() As Double, _
        ByRef M1() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    ''' <summary>
    ''' Has no StepType or StepNum arrays. Its String labels are LoadCase, ItemType and Item, and
    ''' Stat and Dyn are the only value arrays.
    ''' </summary>
    <DispId(22)> _
    Function ModalLoadParticipationRatios( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef ItemType() As String, _
        ByRef Item() As String, _
        ByRef Stat() As Double, _
        ByRef Dyn() As Double _
    ) As Integer

    ''' <summary>
    ''' Each of UX, UY, UZ and RX, RY, RZ is followed in its group by the matching Sum arrays, so
    ''' the order is three values, three sums, three values, three sums. Every one of these is a
    ''' Double array, so a positional mix-up compiles silently.
    ''' </summary>
    <DispId(23)> _
    Function ModalParticipatingMassRatios( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef Period() As Double, _
        ByRef UX() As Double, _
        ByRef UY() As Double, _
        ByRef UZ() As Double, _
        ByRef SumUX() As Double, _
        ByRef SumUY() As Double, _
        ByRef SumUZ() As Double, _
        ByRef RX() As Double, _
        ByRef RY() As Double, _
        ByRef RZ() As Double, _
        ByRef SumRX() As Double, _
        ByRef SumRY() As Double, _
        ByRef SumRZ() As Double _
    ) As Integer

    ''' <summary>
    ''' Has the same labels and Period as ModalParticipatingMassRatios, but no Sum arrays, and
    ''' appends ModalMass and ModalStiff after RZ. The parameter counts differ, but every value
    ''' parameter is Double(), so misplaced arguments of the right count are not caught by type.
    ''' </summary>
    <DispId(24)> _
    Function ModalParticipationFactors( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef Period() As Double, _
        ByRef UX() As Double, _
        ByRef UY() As Double, _
        ByRef UZ() As Double, _
        ByRef RX() As Double, _
        ByRef RY() As Double, _
        ByRef RZ() As Double, _
        ByRef ModalMass() As Double, _
        ByRef ModalStiff() As Double _
    ) As Integer

    ''' <summary>
    ''' Returns Period, as the other modal calls do, plus Frequency, CircFreq and EigenValue, each
    ''' in its own Double array after the LoadCase, StepType and StepNum labels.
    ''' </summary>
    <DispId(25)> _
    Function ModalPeriod( _
        ByRef NumberResults As Integer, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef Period() As Double, _
        ByRef Frequency() As Double, _
        ByRef CircFreq() As Double, _
        ByRef EigenValue() As Double _
    ) As Integer

    <DispId(26)> _
    Function ModeShape( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    ''' <summary>
    ''' Has no Obj array: Elm is the first label after NumberResults, giving it one parameter fewer
    ''' than JointDispl even though the U1 to R3 values are the same.
    ''' </summary>
    <DispId(27)> _
    Function PanelZoneDeformation( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Elm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    ''' <summary>
    ''' Also lacks Obj, so its labels start with Elm and PointElm. It returns the P to M3 layout
    ''' used by FrameForce and LinkForce.
    ''' </summary>
    <DispId(28)> _
    Function PanelZoneForce( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef P() As Double, _
        ByRef V2() As Double, _
        ByRef V3() As Double, _
        ByRef T() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    ''' <summary>
    ''' Takes no Name or ItemTypeElm, so nothing here picks which cuts are reported. SCut is the
    ''' first label array. The only section cut selection members in the document are
    ''' GetSectionCutSelectedForOutput, SetSectionCutSelectedForOutput and
    ''' SelectAllSectionCutsForOutput on cAnalysisResultsSetup.
    ''' </summary>
    <DispId(29)> _
    Function SectionCutAnalysis( _
        ByRef NumberResults As Integer, _
        ByRef SCut() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef F1() As Double, _
        ByRef F2() As Double, _
        ByRef F3() As Double, _
        ByRef M1() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    ''' <summary>
    ''' Has the same parameters as SectionCutAnalysis up to StepNum, but its six value arrays are
    ''' named P, V2, V3, T, M2 and M3 instead of F1 to M3. Both lists are six Double arrays in the
    ''' same positions, so the compiler accepts the same arguments for either call.
    ''' </summary>
    <DispId(30)> _
    Function SectionCutDesign( _
        ByRef NumberResults As Integer, _
        ByRef SCut() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef P() As Double, _
        ByRef V2() As Double, _
        ByRef V3() As Double, _
        ByRef T() As Double, _
        ByRef M2() As Double, _
        ByRef M3() As Double _
    ) As Integer

    ''' <summary>
    ''' ReadOnly, so the setup object cannot be replaced through this interface. Callers read the
    ''' property and call members on what it returns.
    ''' </summary>
    <DispId(31)> _
    ReadOnly Property Setup() As cAnalysisResultsSetup

    ''' <summary>
    ''' Carries DispId 52 though it is declared right after DispId 31. Dispatch calls resolve by
    ''' DispId while vtable slots follow declaration order, so neither the number nor the position
    ''' may change.
    ''' </summary>
    <DispId(52)> _
    Function AreaStrainShell( _
    ByVal Name As String, _
     ByVal ItemTypeElm As eItemTypeElm, _
   ByRef NumberResults As Integer, _
   ByRef obj() As String, _
   ByRef elm() As String, _
   ByRef PointElm() As String, _
   ByRef LoadCase() As String, _
   ByRef StepType() As String, _
   ByRef StepNum() As Double, _
   ByRef e11top() As Double, _
    ByRef e22top() As Double, _
    ByRef g12top() As Double, _
    ByRef emaxtop() As Double, _
    ByRef emintop() As Double, _
    ByRef eangletop() As Double, _
    ByRef evmtop() As Double, _
    ByRef e11bot() As Double, _
    ByRef e22bot() As Double, _
    ByRef g12bot() As Double, _
    ByRef emaxbot() As Double, _
    ByRef eminbot() As Double, _
    ByRef eanglebot() As Double, _
    ByRef evmbot() As Double, _
   ByRef g13avg() As Double, _
   ByRef g23avg() As Double, _
   ByRef gmaxavg() As Double, _
  ByRef gangleavg() As Double _
 ) As Integer

    ''' <summary>
    ''' Matches AreaStressShellLayered position for position, including Layer, IntPtNum and IntPtLoc
    ''' before PointElm, with E and G named arrays where that member has S arrays.
    ''' </summary>
    <DispId(53)> _
    Function AreaStrainShellLayered( _
    ByVal Name As String, _
     ByVal ItemTypeElm As eItemTypeElm, _
   ByRef NumberResults As Integer, _
   ByRef obj() As String, _
   ByRef elm() As String, _
   ByRef Layer() As String, _
   ByRef IntPtNum() As Integer, _
   ByRef IntPtLoc() As Double, _
   ByRef PointElm() As String, _
   ByRef LoadCase() As String, _
   ByRef StepType() As String, _
   ByRef StepNum() As Double, _
   ByRef E11() As Double, _
    ByRef E22() As Double, _
    ByRef G12() As Double, _
    ByRef EMax() As Double, _
    ByRef EMin() As Double, _
    ByRef EAngle() As Double, _
    ByRef EVM() As Double, _
    ByRef G13avg() As Double, _
   ByRef G23avg() As Double, _
   ByRef GMaxavg() As Double, _
  ByRef GAngleavg() As Double _
 ) As Integer

    <DispId(32)> _
       Function AreaJointForcePlane( _
       ByVal Name As String, _
         ByVal ItemTypeElm As eItemTypeElm, _
       ByRef NumberResults As Integer, _
       ByRef Obj() As String, _
       ByRef Elm() As String, _
       ByRef PointElm() As String, _
       ByRef LoadCase() As String, _
       ByRef StepType() As String, _
       ByRef StepNum() As Double, _
       ByRef F1() As Double, _
       ByRef F2() As Double, _
       ByRef F3() As Double, _
       ByRef M1() As Double, _
       ByRef M2() As Double, _
       ByRef M3() As Double _
     ) As Integer

    ''' <summary>
    ''' Unlike the shell stress calls it places S33 between S22 and S12, and it has no Top, Bot or
    ''' Avg groups: one set of eight value arrays ends the list.
    ''' </summary>
    <DispId(33)> _
    Function AreaStressPlane( _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef S11() As Double, _
        ByRef S22() As Double, _
        ByRef S33() As Double, _
        ByRef S12() As Double, _
        ByRef SMax() As Double, _
        ByRef SMin() As Double, _
        ByRef SAngle() As Double, _
        ByRef SVM() As Double _
    ) As Integer


    ''' <summary>
    ''' MassSourceName is a ByVal input placed before Name, so code moved from AssembledJointMass
    ''' must insert it first. The MassSource String output sits between PointElm and U1.
    ''' </summary>
    <DispId(50)> _
    Function AssembledJointMass_1( _
        ByVal MassSourceName As String, _
        ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef PointElm() As String, _
         ByRef MassSource() As String, _
        ByRef U1() As Double, _
        ByRef U2() As Double, _
        ByRef U3() As Double, _
        ByRef R1() As Double, _
        ByRef R2() As Double, _
        ByRef R3() As Double _
    ) As Integer

    <DispId(41)> _
       Function SolidJointForce( _
       ByVal Name As String, _
         ByVal ItemTypeElm As eItemTypeElm, _
       ByRef NumberResults As Integer, _
       ByRef Obj() As String, _
       ByRef Elm() As String, _
       ByRef PointElm() As String, _
       ByRef LoadCase() As String, _
       ByRef StepType() As String, _
       ByRef StepNum() As Double, _
       ByRef F1() As Double, _
       ByRef F2() As Double, _
       ByRef F3() As Double, _
       ByRef M1() As Double, _
       ByRef M2() As Double, _
       ByRef M3() As Double _
     ) As Integer


    ''' <summary>
    ''' After the labels come six component arrays (S11, S22, S33, S12, S13, S23), then SMax, SMid,
    ''' SMin and SVM, then nine DirCos arrays, three each for Max, Mid and Min in that order.
    ''' SolidStrain has the same shape with E and G names, so the two output lists line up by
    ''' position.
    ''' </summary>
    <DispId(42)> _
    Function SolidStress( _
         ByVal Name As String, _
        ByVal ItemTypeElm As eItemTypeElm, _
        ByRef NumberResults As Integer, _
        ByRef Obj() As String, _
        ByRef Elm() As String, _
        ByRef PointElm() As String, _
        ByRef LoadCase() As String, _
        ByRef StepType() As String, _
        ByRef StepNum() As Double, _
        ByRef S11() As Double, _
        ByRef S22() As Double, _
        ByRef S33() As Double, _
        ByRef S12() As Double, _
        ByRef S13() As Double, _
        ByRef S23() As Double, _
        ByRef SMax() As Double, _
        ByRef SMid() As Double, _
        ByRef SMin() As Double, _
        ByRef SVM() As Double, _
       ByRef DirCosMax1() As Double, _
       ByRef DirCosMax2() As Double, _
       ByRef DirCosMax3() As Double, _
       ByRef DirCosMid1() As Double, _
       ByRef DirCosMid2() As Double, _
       ByRef DirCosMid3() As Double, _
       ByRef DirCosMin1() As Double, _
       ByRef DirCosMin2() As Double, _
       ByRef DirCosMin3() As Double _
    ) As Integer

    ''' <summary>
    ''' The only function here whose parameters are all scalar. LoadCase and StepNum go in ByVal and
    ''' one Label comes back, so it answers one step per call. StepNum is Double, like the StepNum
    ''' arrays the other members return, so those entries can be passed in without conversion.
    ''' </summary>
    <DispId(43)> _
    Function StepLabel( _
        ByVal LoadCase As String, _
         ByVal StepNum As Double, _
        ByRef Label As String _
    ) As Integer

    ''' <summary>
    ''' Takes a third ByVal input, NamedSet, after ItemTypeElm, and returns no StepType or StepNum
    ''' arrays. Instead it returns CoordSys, an Integer Dir array, Damping, SpecWidening,
    ''' AbscissaValue and OrdinateValue.
    ''' </summary>
    <DispId(46)> _
  Function JointRespSpec( _
   ByVal Name As String, _
   ByVal ItemTypeElm As eItemTypeElm, _
   ByVal NamedSet As String, _
   ByRef NumberResults As Integer, _
   ByRef Obj() As String, _
   ByRef Elm() As String, _
   ByRef LoadCase() As String, _
   ByRef CoordSys() As String, _
   ByRef Dir() As Integer, _
   ByRef Damping() As Double, _
   ByRef SpecWidening() As Double, _
   ByRef AbscissaValue() As Double, _
   ByRef OrdinateValue() As Double _
 ) As Integer

    <DispId(54)> _
   Function SolidStrain( _
    ByVal Name As String, _
     ByVal ItemTypeElm As eItemTypeElm, _
   ByRef NumberResults As Integer, _
   ByRef obj() As String, _
   ByRef elm() As String, _
   ByRef PointElm() As String, _
   ByRef LoadCase() As String, _
   ByRef StepType() As String, _
   ByRef StepNum() As Double, _
   ByRef E11() As Double, _
    ByRef E22() As Double, _
   ByRef E33() As Double, _
   ByRef G12() As Double, _
   ByRef G13() As Double, _
   ByRef G23() As Double, _
   ByRef EMax() As Double, _
  ByRef EMid() As Double, _
   ByRef EMin() As Double, _
    ByRef EVM() As Double, _
    ByRef DirCosMax1() As Double, _
    ByRef DirCosMax2() As Double, _
    ByRef DirCosMax3() As Double, _
    ByRef DirCosMid1() As Double, _
    ByRef DirCosMid2() As Double, _
    ByRef DirCosMid3() As Double, _
    ByRef DirCosMin1() As Double, _
    ByRef DirCosMin2() As Double, _
    ByRef DirCosMin3() As Double _
 ) As Integer

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(55)> ReadOnly Property BASConcSlabResult() As cBASConcSlabResult
    ''' <summary>
    ''' This and the five properties below each return an interface that this file only names.
    ''' DispIds 55 through 61 run without gaps, continuing past 54, the highest DispId used earlier
    ''' in the interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(56)> ReadOnly Property BASConcTBeamResult() As cBASConcTBeamResult
    <System.Runtime.InteropServices.DispId(57)> ReadOnly Property BASConcSolidResult() As cBASConcSolidResult
    <System.Runtime.InteropServices.DispId(58)> ReadOnly Property BASConcBox2Result() As cBASConcBox2Result
    <System.Runtime.InteropServices.DispId(59)> ReadOnly Property BASPrecastCompResult() As cBASPrecastCompResult
    <System.Runtime.InteropServices.DispId(60)> ReadOnly Property BASSteelICompResult() As cBASSteelICompResult
    <System.Runtime.InteropServices.DispId(61)> ReadOnly Property BASSteelUCompResult() As cBASSteelUCompResult
    ''' <summary>
    ''' Takes six Boolean inputs named to match the six outputs F1 to M3, plus CutIndex and an
    ''' Integer ResponseType. Everything from NumberResults on is output, with labels first and
    ''' values after.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(62)> Function BridgeSuperCutForces(ByVal Name As String, ByVal CutIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' Takes CutIndex and PointIndex as Integer inputs and returns a single Stress Double array
    ''' after the LoadCase, StepType and StepNum labels.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(63)> Function BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
    ''' <summary>
    ''' Adds WebIndex before PointIndex and two Double inputs, ShearFactor and TorsionFactor. It
    ''' returns SMax, SMin and SAngle plus TypeCorresp, the only Integer output array among the
    ''' three bridge cut functions.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(64)> Function BridgeSuperCutPrincStressWeb(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByVal TorsionFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef TypeCorresp() As Integer) As Integer
End Interface
