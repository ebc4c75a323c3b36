' Declares the COM interface through which callers read analysis output, with one method per
' result kind: area, frame, link, solid and joint forces and stresses, joint motions and
' reactions, modal and buckling quantities, section cuts and bridge superstructure cuts. Every
' method returns an Integer and passes its data back through ByRef parameters, usually a count in
' NumberResults plus parallel arrays. Because the arrays are ByRef, the implementation may replace
' each one outright, so the array a caller passes in may come back as a different array. Most
' methods take a Name and an eItemTypeElm to say what to report on; the rest have no such
' selector. The Setup property and the BAS properties hand out further interfaces rather than
' data.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid is this interface's COM identity, and clients built against it look the interface up by
''' this value. Changing it breaks them even if every member stays the same.
''' </summary>
<Guid("ec3318ef-e597-401c-a871-f74a11e864ec")> _
Public Interface cAnalysisResults
    ''' <summary>
    ''' Each DispId is the number that late-bound COM clients use to call a member. It must stay
    ''' unique within the interface and must not change, or a client resolving by ID reaches the
    ''' wrong member. AreaForceShell returns three groups of Double arrays (F, M and V components).
    ''' They sit beside string arrays for object, element, point, load case and step type, and a
    ''' Double StepNum array.
    ''' </summary>
    <DispId(1)> _
    Function AreaForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F11() As Double, ByRef F22() As Double, ByRef F12() As Double, ByRef FMax() As Double, ByRef FMin() As Double, ByRef FAngle() As Double, ByRef FVM() As Double, ByRef M11() As Double, ByRef M22() As Double, ByRef M12() As Double, ByRef MMax() As Double, ByRef MMin() As Double, ByRef MAngle() As Double, ByRef V13() As Double, ByRef V23() As Double, ByRef VMax() As Double, ByRef VAngle() As Double) As Integer
    ''' <summary>
    ''' After Name, ItemTypeElm and NumberResults, this method has twelve arrays: six label arrays,
    ''' then F1 to F3 and M1 to M3. FrameJointForce, LinkJointForce, AreaJointForcePlane and
    ''' SolidJointForce have exactly the same parameter list, so a positional call written for one
    ''' matches the others.
    ''' </summary>
    <DispId(2)> _
    Function AreaJointForceShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' The stress arrays come in three groups in a fixed order. First are seven Top arrays (S11,
    ''' S22, S12, SMax, SMin, SAngle, SVM), then the same seven for Bot, then four Avg arrays. That
    ''' makes 18 stress arrays after the six label arrays, and a positional caller must keep exactly
    ''' this order.
    ''' </summary>
    <DispId(3)> _
    Function AreaStressShell(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11Top() As Double, ByRef S22Top() As Double, ByRef S12Top() As Double, ByRef SMaxTop() As Double, ByRef SMinTop() As Double, ByRef SAngleTop() As Double, ByRef SVMTop() As Double, ByRef S11Bot() As Double, ByRef S22Bot() As Double, ByRef S12Bot() As Double, ByRef SMaxBot() As Double, ByRef SMinBot() As Double, ByRef SAngleBot() As Double, ByRef SVMBot() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer
    ''' <summary>
    ''' Layer, IntPtNum and IntPtLoc are inserted between Elm and PointElm. A call adapted from
    ''' AreaStressShell must add them there, not at the end. The Top/Bot pair is replaced by a
    ''' single group of seven arrays, and the four Avg arrays follow.
    ''' </summary>
    <DispId(4)> _
    Function AreaStressShellLayered(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef Layer() As String, ByRef IntPtNum() As Integer, ByRef IntPtLoc() As Double, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double, ByRef S13Avg() As Double, ByRef S23Avg() As Double, ByRef SMaxAvg() As Double, ByRef SAngleAvg() As Double) As Integer
    ''' <summary>
    ''' This signature has no object, element, load case or step arrays, only PointElm and six
    ''' Double arrays U1 to R3. The results therefore carry no load case or step label.
    ''' </summary>
    <DispId(5)> _
    Function AssembledJointMass(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' There is no Name or ItemTypeElm, so nothing in the call narrows the output. ParamMy sits
    ''' between MX and MZ in the argument order. GX, GY and GZ are single Doubles rather than
    ''' arrays, so each call returns one value for each of them, not one per result.
    ''' </summary>
    <DispId(6)> _
    Function BaseReact(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double) As Integer
    ''' <summary>
    ''' The first thirteen parameters match BaseReact in name, type and order. Nine centroid arrays
    ''' follow, three each for FX, FY and FZ. A call to BaseReact can be turned into one to this
    ''' method by appending the nine arrays.
    ''' </summary>
    <DispId(7)> _
    Function BaseReactWithCentroid(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef FX() As Double, ByRef FY() As Double, ByRef FZ() As Double, ByRef MX() As Double, ByRef ParamMy() As Double, ByRef MZ() As Double, ByRef GX As Double, ByRef GY As Double, ByRef GZ As Double, ByRef XCentroidForFX() As Double, ByRef YCentroidForFX() As Double, ByRef ZCentroidForFX() As Double, ByRef XCentroidForFY() As Double, ByRef YCentroidForFY() As Double, ByRef ZCentroidForFY() As Double, ByRef XCentroidForFZ() As Double, ByRef YCentroidForFZ() As Double, ByRef ZCentroidForFZ() As Double) As Integer
    ''' <summary>
    ''' Besides the labels, this method returns a single Factor array.
    ''' </summary>
    <DispId(8)> _
    Function BucklingFactor(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Factor() As Double) As Integer
    ''' <summary>
    ''' Station arrays sit directly after their labels, in the order Obj, ObjSta, Elm, ElmSta. There
    ''' is no PointElm array. The six outputs P, V2, V3, T, M2 and M3 reuse the names found in
    ''' LinkForce, PanelZoneForce and SectionCutDesign.
    ''' </summary>
    <DispId(9)> _
    Function FrameForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef ObjSta() As Double, ByRef Elm() As String, ByRef ElmSta() As Double, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    <DispId(10)> _
    Function FrameJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' This method takes a Name but no ItemTypeElm. Each result is labelled by GD and DType strings
    ''' and carries one number in Value, not six components.
    ''' </summary>
    <DispId(11)> _
    Function GeneralizedDispl(ByVal Name As String, ByRef NumberResults As Integer, ByRef GD() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef DType() As String, ByRef Value() As Double) As Integer
    ''' <summary>
    ''' JointAcc, JointAccAbs, JointDispl, JointDisplAbs, JointVel, JointVelAbs, JointReact,
    ''' LinkDeformation and ModeShape all share this shape. It is five label arrays (Obj, Elm,
    ''' LoadCase, StepType, StepNum) followed by six Double arrays, with no PointElm.
    ''' </summary>
    <DispId(12)> _
    Function JointAcc(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' Each Abs method differs from its plain counterpart only in name and DispId. Because the
    ''' parameter lists match exactly, a positional call compiles against either one, and only the
    ''' method chosen decides which data comes back.
    ''' </summary>
    <DispId(13)> _
    Function JointAccAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    <DispId(14)> _
    Function JointDispl(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    <DispId(15)> _
    Function JointDisplAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' The six outputs here are named F1 to M3 rather than U1 to R3, but their positions and types
    ''' are the same as JointDispl's.
    ''' </summary>
    <DispId(16)> _
    Function JointReact(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    <DispId(17)> _
    Function JointVel(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    <DispId(18)> _
    Function JointVelAbs(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' LinkDeformation has no PointElm array, whereas the link force methods that follow do, so the
    ''' label arrays are not the same across the link methods.
    ''' </summary>
    <DispId(19)> _
    Function LinkDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' PointElm sits between Elm and LoadCase, unlike LinkDeformation. The six outputs use the P to
    ''' M3 naming of FrameForce rather than F1 to M3.
    ''' </summary>
    <DispId(20)> _
    Function LinkForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    <DispId(21)> _
    Function LinkJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' This method has no step arrays. Each result is labelled by LoadCase, ItemType and Item
    ''' strings and carries two numbers, Stat and Dyn.
    ''' </summary>
    <DispId(22)> _
    Function ModalLoadParticipationRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef ItemType() As String, ByRef Item() As String, ByRef Stat() As Double, ByRef Dyn() As Double) As Integer
    ''' <summary>
    ''' Each direction array is followed by its Sum counterpart in groups of three: UX, UY, UZ,
    ''' SumUX, SumUY, SumUZ, then RX, RY, RZ, SumRX, SumRY, SumRZ. ModalParticipationFactors orders
    ''' its arrays differently, so positional code cannot be copied between the two.
    ''' </summary>
    <DispId(23)> _
    Function ModalParticipatingMassRatios(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef SumUX() As Double, ByRef SumUY() As Double, ByRef SumUZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef SumRX() As Double, ByRef SumRY() As Double, ByRef SumRZ() As Double) As Integer
    ''' <summary>
    ''' UX to RZ are contiguous here, followed by ModalMass and ModalStiff, for eight Double arrays
    ''' after Period.
    ''' </summary>
    <DispId(24)> _
    Function ModalParticipationFactors(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef UX() As Double, ByRef UY() As Double, ByRef UZ() As Double, ByRef RX() As Double, ByRef RY() As Double, ByRef RZ() As Double, ByRef ModalMass() As Double, ByRef ModalStiff() As Double) As Integer
    ''' <summary>
    ''' Each result carries four parallel Doubles: Period, Frequency, CircFreq and EigenValue.
    ''' </summary>
    <DispId(25)> _
    Function ModalPeriod(ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Period() As Double, ByRef Frequency() As Double, ByRef CircFreq() As Double, ByRef EigenValue() As Double) As Integer
    <DispId(26)> _
    Function ModeShape(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    ''' <summary>
    ''' Both panel zone methods start their labels at Elm with no Obj array. PanelZoneForce adds
    ''' PointElm and switches to the P to M3 output names.
    ''' </summary>
    <DispId(27)> _
    Function PanelZoneDeformation(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    <DispId(28)> _
    Function PanelZoneForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' The two section cut methods take no Name and share the labels SCut, LoadCase, StepType and
    ''' StepNum. They differ only in output names, F1 to M3 here and P to M3 in SectionCutDesign.
    ''' </summary>
    <DispId(29)> _
    Function SectionCutAnalysis(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    <DispId(30)> _
    Function SectionCutDesign(ByRef NumberResults As Integer, ByRef SCut() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' This property returns the cAnalysisResultsSetup interface declared with these results.
    ''' Because it is read-only, callers can fetch it but cannot assign a different one.
    ''' </summary>
    <DispId(31)> _
    ReadOnly Property Setup() As cAnalysisResultsSetup
    <DispId(32)> _
    Function AreaJointForcePlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' Beside S11, S22 and S12, this method also returns S33. It has a single group of seven stress
    ''' arrays with no Top/Bot split and no Avg arrays.
    ''' </summary>
    <DispId(33)> _
    Function AreaStressPlane(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef SVM() As Double) As Integer
    ''' <summary>
    ''' The DispIds from here on do not follow declaration order (50, 41, 42, 43, 46, then 34
    ''' onward). For early-bound COM clients, a member's slot follows its position in this
    ''' declaration, not its DispId. Inserting a member anywhere but the end shifts every later
    ''' slot. This method extends AssembledJointMass with a leading MassSourceName input and a
    ''' MassSource array placed after PointElm.
    ''' </summary>
    <DispId(50)> _
    Function AssembledJointMass_1(ByVal MassSourceName As String, ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef PointElm() As String, ByRef MassSource() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer
    <DispId(41)> _
    Function SolidJointForce(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' The outputs are six stress components, then SMax, SMid, SMin and SVM, then nine
    ''' direction-cosine arrays, three each for SMax, SMid and SMin. With the label arrays that
    ''' makes 25 arrays.
    ''' </summary>
    <DispId(42)> _
    Function SolidStress(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef PointElm() As String, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef S11() As Double, ByRef S22() As Double, ByRef S33() As Double, ByRef S12() As Double, ByRef S13() As Double, ByRef S23() As Double, ByRef SMax() As Double, ByRef SMid() As Double, ByRef SMin() As Double, ByRef SVM() As Double, ByRef DirCosMax1() As Double, ByRef DirCosMax2() As Double, ByRef DirCosMax3() As Double, ByRef DirCosMid1() As Double, ByRef DirCosMid2() As Double, ByRef DirCosMid3() As Double, ByRef DirCosMin1() As Double, ByRef DirCosMin2() As Double, ByRef DirCosMin3() As Double) As Integer
    ''' <summary>
    ''' This method takes one LoadCase and one StepNum by value and returns one Label string.
    ''' StepNum is a Double like the StepNum arrays elsewhere, so a value read from any result can
    ''' be passed straight in.
    ''' </summary>
    <DispId(43)> _
    Function StepLabel(ByVal LoadCase As String, ByVal StepNum As Double, ByRef Label As String) As Integer
    ''' <summary>
    ''' NamedSet is an extra ByVal input after ItemTypeElm. This method has no StepType or StepNum
    ''' arrays. Dir is an Integer array, while Damping, SpecWidening, AbscissaValue and
    ''' OrdinateValue are Doubles.
    ''' </summary>
    <DispId(46)> _
    Function JointRespSpec(ByVal Name As String, ByVal ItemTypeElm As eItemTypeElm, ByVal NamedSet As String, ByRef NumberResults As Integer, ByRef Obj() As String, ByRef Elm() As String, ByRef LoadCase() As String, ByRef CoordSys() As String, ByRef Dir() As Integer, ByRef Damping() As Double, ByRef SpecWidening() As Double, ByRef AbscissaValue() As Double, ByRef OrdinateValue() As Double) As Integer
    ''' <summary>
    ''' The BAS properties are read-only accessors to separate result interfaces. Their DispIds (34
    ''' to 37, 49 and 51) are interleaved with the method numbers, so adding a member means checking
    ''' every DispId here for a clash.
    ''' </summary>
    <DispId(34)> _
    ReadOnly Property BASConcBox2Result() As cBASConcBox2Result
    <DispId(35)> _
    ReadOnly Property BASPrecastCompResult() As cBASPrecastCompResult
    <DispId(36)> _
    ReadOnly Property BASSteelICompResult() As cBASSteelICompResult
    <DispId(37)> _
    ReadOnly Property BASSteelUCompResult() As cBASSteelUCompResult
    ''' <summary>
    ''' Six Boolean flags and an Integer ResponseType come before NumberResults. The signature
    ''' carries all six output arrays whichever flags are set.
    ''' </summary>
    <DispId(38)> _
    Function BridgeSuperCutForces(ByVal Name As String, ByVal CutIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    ''' <summary>
    ''' CutIndex and PointIndex are Integer selectors. Each result returns one Stress value.
    ''' </summary>
    <DispId(39)> _
    Function BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
    ''' <summary>
    ''' ShearFactor and TorsionFactor are ByVal Double inputs placed after the three Integer
    ''' selectors. TypeCorresp is returned as an Integer array next to the Double SMax, SMin and
    ''' SAngle arrays.
    ''' </summary>
    <DispId(40)> _
    Function BridgeSuperCutPrincStressWeb(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByVal TorsionFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef SAngle() As Double, ByRef TypeCorresp() As Integer) As Integer
    <DispId(49)> _
    ReadOnly Property BASConcSlabResult() As cBASConcSlabResult
    <DispId(51)> _
    ReadOnly Property BASConcSolidResult() As cBASConcSolidResult

End Interface
