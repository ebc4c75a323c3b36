' Declares the COM-visible contract for frame objects. Callers use it to create, rename, count,
' delete and select frames by name, and to read or assign their sections, releases, offsets,
' insertion points, loads, springs, fireproofing, meshing and related settings. Every member is a
' function returning Integer. Inputs are ByVal, and results come back through ByRef scalars and
' arrays, often as a count plus several parallel arrays. Most setters and deleters end with an
' optional ItemType defaulting to eItemType.Objects. The Guid and DispIds are the identities COM
' clients bind to, so they have to stay stable while implementations change.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices
''' <summary>
''' The Guid becomes the interface identifier in the exported type library. Compiled COM clients
''' find the interface by it, so changing it, or changing the member list while keeping it, breaks
''' their binding.
''' </summary>
<Guid("8cb9c168-5af2-4bef-85e1-df9f5b83f2bb")> _
Public Interface cFrameObj
    ''' <summary>
    ''' DispId is the number late-bound callers dispatch on, whatever the member's position.
    ''' Early-bound callers use vtable slots in declaration order, so inserting or moving a
    ''' declaration shifts slots even with DispIds unchanged. Name is ByRef so the callee can write
    ''' a value back. Omitted optionals send PropName "Default", UserName "" and CSys "Global".
    ''' </summary>
    <DispId(1)>
    Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, _
    ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer

    ''' <summary>
    ''' Takes two point-name strings instead of six coordinates and has no CSys parameter. Name is
    ''' ByRef, as in AddByCoord.
    ''' </summary>
    <DispId(2)>
    Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer

    <DispId(3)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    ''' <summary>
    ''' MyType is a String defaulting to "All", so Count() is the same call as Count("All"). This
    ''' differs from the Integer filter used by cFunction.Count.
    ''' </summary>
    <DispId(4)>
    Function Count(Optional ByVal MyType As String = "All") As Integer

    <DispId(5)>
    Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' The optional MyType defaults to 3 and sits before ItemType. A caller supplying ItemType
    ''' positionally must also supply MyType, or use named arguments.
    ''' </summary>
    <DispId(7)>
    Function DeleteLateralBracing(ByVal Name As String, Optional ByVal MyType As Integer = 3, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(8)>
    Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(9)>
    Function DeleteLoadPoint(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(10)>
    Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(11)>
    Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(12)>
    Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(13)>
    Function DeleteSpring(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(16)>
    Function GetDesignProcedure(ByVal Name As String, ByRef MyType As Integer) As Integer

    ''' <summary>
    ''' NElm comes back with Elm, RDI and RDJ, to be read index by index together. Because the
    ''' arrays are ByRef, the callee may assign new arrays, so the caller's previous array
    ''' references can be replaced.
    ''' </summary>
    <DispId(17)>
    Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer

    ''' <summary>
    ''' The outputs come in the same order (AutoOffset, Length1, Length2, RZ) that
    ''' SetEndLengthOffset takes as inputs, so values read here can be passed straight back.
    ''' </summary>
    <DispId(18)>
    Function GetEndLengthOffset(ByVal Name As String, ByRef AutoOffset As Boolean, ByRef Length1 As Double, ByRef Length2 As Double, ByRef RZ As Double) As Integer

    <DispId(21)>
    Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' NumberHinges accompanies six parallel arrays, from HingeNum to RD, all ByRef so the callee
    ''' can size them.
    ''' </summary>
    <DispId(22)>
    Function GetHingeAssigns(ByVal Name As String, ByRef NumberHinges As Integer, ByRef HingeNum() As Integer, ByRef Prop() As String, ByRef MyType() As Integer, ByRef Behavior() As Integer, ByRef Source() As String, ByRef RD() As Double) As Integer

    ''' <summary>
    ''' GetInsertionPoint_1 inserts Mirror3 after Mirror2. Positional calls that switch between the
    ''' two forms shift every later argument by one.
    ''' </summary>
    <DispId(23)>
    Function GetInsertionPoint(ByVal Name As String, ByRef CardinalPoint As Integer, ByRef Mirror2 As Boolean, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer

    <DispId(24)>
    Function GetLateralBracing(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyType() As Integer, ByRef Loc() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double) As Integer

    ''' <summary>
    ''' Returns both RD1/RD2 and Dist1/Dist2 per item. SetLoadDistributed instead takes a single
    ''' Dist1/Dist2 pair plus a RelDist flag. ItemType is the only ByVal parameter after Name.
    ''' </summary>
    <DispId(25)>
    Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer,
    ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Returns RelDist() and Dist() arrays side by side. SetLoadPoint takes one Dist value and a
    ''' Boolean RelDist.
    ''' </summary>
    <DispId(26)>
    Function GetLoadPoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String,
    ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(27)>
    Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(28)>
    Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer

    <DispId(30)>
    Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer

    <DispId(31)>
    Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer

    ''' <summary>
    ''' Value() has the same shape that SetModifiers takes, so an array read here can be edited and
    ''' passed back.
    ''' </summary>
    <DispId(33)>
    Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

    ''' <summary>
    ''' Takes no Name. NumberNames and MyName are both written by the callee.
    ''' </summary>
    <DispId(34)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <DispId(35)>
    Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer

    <DispId(36)>
    Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer

    ''' <summary>
    ''' II and JJ are Boolean arrays and StartValue and EndValue are Double arrays. They appear in
    ''' the same order in SetReleases.
    ''' </summary>
    <DispId(37)>
    Function GetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer

    <DispId(38)>
    Function GetSection(ByVal Name As String, ByRef PropName As String, ByRef SAuto As String) As Integer

    ''' <summary>
    ''' Returns SVarTotalLength before SVarRelStartLoc. SetSection takes ItemType, then
    ''' SVarRelStartLoc, then SVarTotalLength. With a total of 10 and a relative start of 0.25, the
    ''' positional call SetSection(n, p, eItemType.Objects, 10, 0.25) would put 10 into
    ''' SVarRelStartLoc. Named arguments avoid that swap.
    ''' </summary>
    <DispId(39)>
    Function GetSectionNonPrismatic(ByVal Name As String, ByRef PropName As String, ByRef SVarTotalLength As Double, ByRef SVarRelStartLoc As Double) As Integer

    <DispId(40)>
    Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer

    <DispId(42)>
    Function GetTCLimits(ByVal Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer

    ''' <summary>
    ''' IsGlobal defaults to True, so omitting it requests that form of the matrix in Value().
    ''' </summary>
    <DispId(43)>
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer

    ''' <summary>
    ''' DispId 71 sits between members numbered in the 40s. Dispatch numbers do not have to follow
    ''' declaration order, but each must stay unique to its member.
    ''' </summary>
    <DispId(71)>
    Function GetTypeOAPI(ByVal Name As String, ByRef MyType As String) As Integer

    <DispId(47)>
    Function SetDesignProcedure(ByVal Name As String, ByVal MyType As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(48)>
    Function SetEndLengthOffset(ByVal Name As String, ByVal AutoOffset As Boolean, ByVal Length1 As Double, ByVal Length2 As Double, ByVal RZ As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(51)>
    Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(52)>
    Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer

    ''' <summary>
    ''' Offset1 and Offset2 are inputs yet passed ByRef, so under COM the arrays are marshaled both
    ''' ways. CSys defaults to "Local" here, unlike the "Global" default in AddByCoord and the load
    ''' setters.
    ''' </summary>
    <DispId(53)>
    Function SetInsertionPoint(ByVal Name As String, ByVal CardinalPoint As Integer, ByVal Mirror2 As Boolean, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(54)>
    Function SetLateralBracing(ByVal Name As String, ByVal MyType As Integer, ByVal Loc As Integer, ByVal MyDist1 As Double, ByVal MyDist2 As Double, Optional ByVal RelDist As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Omitting the optionals sends CSys "Global", RelDist True and Replace True. Passing only
    ''' Replace positionally requires CSys and RelDist first, or named arguments.
    ''' </summary>
    <DispId(55)>
    Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist1 As Double, ByVal Dist2 As Double,
    ByVal Val1 As Double, ByVal Val2 As Double, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(56)>
    Function SetLoadPoint(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist As Double, ByVal Val As Double,
    Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(57)>
    Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(58)>
    Function SetLocalAxes(ByVal Name As String, ByVal Ang As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Replace defaults to False here, the opposite of the True default in SetLoadDistributed,
    ''' SetLoadPoint, SetLoadTemperature, SetLoadGravity and SetLoadStrain.
    ''' </summary>
    <DispId(60)>
    Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(61)>
    Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Value is an input but passed ByRef, so the callee is able to alter the caller's array.
    ''' </summary>
    <DispId(62)>
    Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(63)>
    Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(64)>
    Function SetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' ItemType comes before the two optional Doubles. Setting only the non-prismatic values
    ''' positionally still requires ItemType.
    ''' </summary>
    <DispId(65)>
    Function SetSection(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal SVarRelStartLoc As Double = 0.0#, Optional ByVal SVarTotalLength As Double = 0.0#) As Integer

    <DispId(66)>
    Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(69)>
    Function SetTCLimits(ByVal Name As String, ByVal LimitCompressionExists As Boolean, ByVal LimitCompression As Double, ByVal LimitTensionExists As Boolean, ByVal LimitTension As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

#Region "Group Assign"
    <DispId(116)>
    Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
#End Region

#Region "Material Temperature"
    <DispId(32)>
    Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
#End Region

#Region "Fireproofing"
    ''' <summary>
    ''' Region directives only group code in the editor. Repeating a region name, as here, has no
    ''' effect on the compiled interface or its DispIds.
    ''' </summary>
    <DispId(6)>
    Function DeleteFireproofing(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
#End Region

#Region "Skew"
    <DispId(19)>
    Function GetEndSkew(ByVal Name As String, ByRef SkewI As Double, ByRef SkewJ As Double) As Integer
#End Region

#Region "Fireproofing"
    ''' <summary>
    ''' GetFireproofing_1 appends IncludeInSelfWeight, IncludeInGravityLoads and
    ''' IncludeInThisLoadPattern after TF. Otherwise it keeps this order.
    ''' </summary>
    <DispId(20)>
    Function GetFireproofing(ByVal Name As String, ByRef MyType As Integer, ByRef Thickness As Double, ByRef Perimeter As Double, ByRef Density As Double, ByRef TF As Boolean) As Integer
#End Region

#Region "Skew"
    <DispId(49)>
    Function SetEndSkew(ByVal Name As String, ByVal SkewI As Double, ByVal SkewJ As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
#End Region

#Region "Fireproofing"
    <DispId(50)>
    Function SetFireproofing(ByVal Name As String, ByVal MyType As Integer, ByVal Thickness As Double, ByVal Perimeter As Double, ByVal Density As Double, ByVal TF As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
#End Region

#Region "Curved and Auto Mesh"
    <DispId(14)>
    Function GetAutoMesh(ByVal Name As String, ByRef AutoMesh As Boolean, ByRef AutoMeshAtPoints As Boolean, ByRef AutoMeshAtLines As Boolean, ByRef NumSegs As Integer, ByRef AutoMeshMaxLength As Double) As Integer
#End Region

#Region "Curved and Auto Mesh"
    ''' <summary>
    ''' Takes no Name, and every output is ByRef. GetCurved_1 inserts a MyName() array before
    ''' MyType, so positional argument lists differ by one between the two.
    ''' </summary>
    <DispId(15)>
    Function GetCurved(ByRef NumberItems As Integer, ByRef MyType() As Integer, ByRef GX() As Double, ByRef GY() As Double, ByRef GZ() As Double, ByRef PointName() As String, ByRef Radius() As Double, ByRef NumSegs() As Integer) As Integer

    <DispId(104)>
    Function GetCurved_1(ByRef NumberItems As Integer, ByRef MyName() As String, ByRef MyType() As Integer, ByRef GX() As Double, ByRef GY() As Double, ByRef GZ() As Double, ByRef PointName() As String, ByRef Radius() As Double, ByRef NumSegs() As Integer) As Integer
#End Region

#Region "Curved and Auto Mesh"
    <DispId(45)>
    Function SetAutoMesh(ByVal Name As String, ByVal AutoMesh As Boolean, ByVal AutoMeshAtPoints As Boolean, ByVal AutoMeshAtLines As Boolean, ByVal NumSegs As Integer, ByVal AutoMeshMaxLength As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
#End Region

#Region "Curved and Auto Mesh"
    ''' <summary>
    ''' Takes a single X, Y, Z, PointName, Radius and NumSegs rather than arrays. It has no
    ''' ItemType, and CSys defaults to "Global".
    ''' </summary>
    <DispId(46)>
    Function SetCurved(ByVal Name As String, ByVal MyType As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal PointName As String, ByVal Radius As Double, ByVal NumSegs As Integer, Optional ByVal CSys As String = "Global") As Integer
#End Region

#Region "Spring"
    ''' <summary>
    ''' NumberSprings accompanies parallel arrays that return the vector as separate VecX, VecY and
    ''' VecZ arrays. SetSpring takes a single spring at a time, with one Vec() array.
    ''' </summary>
    <DispId(41)>
    Function GetSpring(ByVal Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Plane23Angle() As Double, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
#End Region

    ''' <summary>
    ''' PlDir, PlPt and PlVect come back in the same order that SetLocalAxesAdvanced takes them.
    ''' </summary>
    <DispId(29)>
    Function GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer

    <DispId(59)>
    Function SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Replace has no default here, unlike the load setters, so every call must supply it. CSys
    ''' defaults to "Local".
    ''' </summary>
    <DispId(67)>
    Function SetSpring(ByVal Name As String, ByVal MyType As Integer, ByVal S As Double, ByVal SimpleSpringType As Integer, ByVal LinkProp As String, ByVal SpringLocalOneType As Integer, ByVal Dir As Integer, ByVal Plane23Angle As Double, ByRef Vec() As Double, ByVal Ang As Double, ByVal Replace As Boolean, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(68)>
    Function SetStraight(ByVal Name As String) As Integer

    <DispId(72)>
    Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(73)>
    Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Unlike the other load deleters, this one also needs a DOF Integer.
    ''' </summary>
    <DispId(74)>
    Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal DOF As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(75)>
    Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(76)>
    Function DeletePDeltaForce(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(77)>
    Function GetDAMModifiers(ByVal Name As String, ByRef EAModifier As Double, ByRef EIModifier As Double) As Integer

    <DispId(78)>
    Function GetFireproofing_1(ByVal Name As String, ByRef MyType As Integer, ByRef Thickness As Double, ByRef Perimeter As Double, ByRef Density As Double, ByRef TF As Boolean, ByRef IncludeInSelfWeight As Boolean, ByRef IncludeInGravityLoads As Boolean, ByRef IncludeInThisLoadPattern As String) As Integer

    <DispId(79)>
    Function GetInsertionPoint_1(ByVal Name As String, ByRef CardinalPoint As Integer, ByRef Mirror2 As Boolean, ByRef Mirror3 As Boolean, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer

    ''' <summary>
    ''' Returns six Boolean DOF arrays and six Double arrays per item. SetLoadDeformation takes one
    ''' DOF() and one D() array instead.
    ''' </summary>
    <DispId(80)>
    Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef u3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(81)>
    Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(82)>
    Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Each item has six Boolean DOF flags, six force arrays from P to M3, and six arrays T1 to T6.
    ''' SetLoadTargetForce takes these as DOF(), F() and RD() arrays.
    ''' </summary>
    <DispId(83)>
    Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(84)>
    Function GetLoadTransfer(ByVal Name As String, ByRef Val As Boolean) As Integer

    <DispId(85)>
    Function GetPDeltaForce(ByVal Name As String, ByRef NumberForces As Integer, ByRef PDeltaForce() As Double, ByRef Dir() As Integer, ByRef CSys() As String) As Integer

    ''' <summary>
    ''' IncludeInThisLoadPattern defaults to the string "None", not to an empty string.
    ''' </summary>
    <DispId(86)>
    Function SetFireproofing_1(ByVal Name As String, ByVal MyType As Integer, ByVal Thickness As Double, ByVal Perimeter As Double, ByVal Density As Double, ByVal TF As Boolean, ByVal IncludeInSelfWeight As Boolean, ByVal IncludeInGravityLoads As Boolean, Optional ByVal IncludeInThisLoadPattern As String = "None", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(87)>
    Function SetInsertionPoint_1(ByVal Name As String, ByVal CardinalPoint As Integer, ByVal Mirror2 As Boolean, ByVal Mirror3 As Boolean, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(88)>
    Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Replace precedes CSys here, whereas SetLoadDistributed and SetLoadPoint put CSys first.
    ''' Positional calls must follow each method's own order.
    ''' </summary>
    <DispId(89)>
    Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Replace precedes PatternName here, while SetLoadTemperature puts PatternName before Replace.
    ''' </summary>
    <DispId(90)>
    Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal DOF As Integer, ByVal Val As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(91)>
    Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(92)>
    Function SetLoadTransfer(ByVal Name As String, ByVal val As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(93)>
    Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(94)>
    Function SetPDeltaForce(ByVal Name As String, ByVal PDeltaForce As Double, ByVal Dir As Integer, ByVal Replace As Boolean, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Identical to GetLoadDistributed except for the extra GUID() array after Val2, which is
    ''' parallel to the others.
    ''' </summary>
    <DispId(98)>
    Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' GUID is a required ByRef argument placed before the optionals, so the callee can write to
    ''' it. Unlike SetLoadDistributed, there is no ItemType parameter.
    ''' </summary>
    <DispId(99)>
    Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist1 As Double, ByVal Dist2 As Double, ByVal Val1 As Double, ByVal Val2 As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True) As Integer

    ''' <summary>
    ''' Takes only Name and GUID, with no LoadPat or ItemType.
    ''' </summary>
    <DispId(100)>
    Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer

    <DispId(101)>
    Function GetLoadPointWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Mirrors SetLoadDistributedWithGUID: GUID is ByRef and required before the optionals, and
    ''' there is no ItemType.
    ''' </summary>
    <DispId(102)>
    Function SetLoadPointWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist As Double, ByVal Val As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True) As Integer

    <DispId(103)>
    Function DeleteLoadPointWithGUID(ByVal Name As String, ByVal GUID As String) As Integer

    ''' <summary>Marks the frame as a part of a bridge object's foundation (019's foundations set it, as on areas).</summary>
    <DispId(104)>
    Function SetBridgeObjectFoundationFlag(ByVal Name As String, ByVal BObjName As String, ByVal SpanIndex As Integer, ByVal FoundationIndex As Integer, ByVal Part As eBridgeObjectFoundationPart, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

End Interface
