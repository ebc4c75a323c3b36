' Declares the COM-callable contract for cable objects, with every member returning an Integer and
' all other results coming back through ByRef parameters. AddByCoord and AddByPoint create a cable
' and hand its name back through ByRef Name. Most other members take that name as their first
' argument, so it is the key for every later getter, setter and delete. Count and GetNameList are
' the only members that take no name. Each load kind has a matching Set, Get and Delete member.
' Each Get returns a NumberItems count plus one ByRef array per field.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes the interface identifier that COM clients look up, so changing it breaks compiled
''' clients. With no InterfaceType attribute the interface is dual. Early-bound clients call members
''' by vtable slot in declaration order, and late-bound clients call them by DispId. Reordering
''' members or renumbering DispIds therefore breaks one kind of client or the other.
''' </summary>
<Guid("6C4F375F-7287-44D2-97BE-BD3050BCAE18")> Public Interface cCableObj

    ''' <summary>
    ''' Name is ByRef so the implementation can return the name it assigns. PropName, UserName and
    ''' CSys are optional, with CSys defaulting to "Global".
    ''' </summary>
    <DispId(1)> Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer
    ''' <summary>
    ''' Uses the same ByRef Name output as AddByCoord but starts from two point names and has no
    ''' CSys parameter.
    ''' </summary>
    <DispId(2)> Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer
    <DispId(3)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(4)> Function Count() As Integer
    ''' <summary>
    ''' Every member here that has ItemType defaults it to eItemType.Objects. VB bakes optional
    ''' defaults into the calling code at compile time, so changing a default here does not change
    ''' callers that are already built.
    ''' </summary>
    <DispId(5)> Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(6)> Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(7)> Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(8)> Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(9)> Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(10)> Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(11)> Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(12)> Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(13)> Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Returns the cable settings with a Parameter array at the end. SetCableData takes a single
    ''' Value in that place, so the set and get forms are not a one-to-one round trip.
    ''' </summary>
    <DispId(14)> Function GetCableData(ByVal Name As String, ByRef CableType As Integer, ByRef NumSegs As Integer, ByRef Weight As Double, ByRef ProjectedLoad As Double, ByRef UseDeformedGeom As Boolean, ByRef ModelUsingFrames As Boolean, ByRef Parameter() As Double) As Integer
    ''' <summary>
    ''' All six arrays are ByRef so the implementation can replace them with arrays of its own
    ''' length. NumberPoints is returned alongside them, and CSys defaults to "Global".
    ''' </summary>
    <DispId(15)> Function GetCableGeometry(ByVal Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Sag() As Double, ByRef Dist() As Double, ByRef RD() As Double, Optional ByVal CSys As String = "Global") As Integer
    <DispId(16)> Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer
    ''' <summary>
    ''' GetGroupAssign has DispId 55 although it is declared between DispIds 16 and 17. Late-bound
    ''' callers reach it by 55, while its vtable slot follows from this position. Moving the
    ''' declaration or renumbering it would break one group of clients.
    ''' </summary>
    <DispId(55)> Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
    <DispId(17)> Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer
    <DispId(18)> Function GetInsertionPoint(ByVal Name As String, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer
    ''' <summary>
    ''' Each load getter returns NumberItems and one ByRef array per field, with CableName first, so
    ''' each returned item carries its own cable name next to its load pattern.
    ''' </summary>
    <DispId(19)> Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GetLoadDistributedWithGUID (DispId 52) has this same signature plus a trailing GUID array,
    ''' and it is the member that also returns the per-load GUIDs.
    ''' </summary>
    <DispId(20)> Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(21)> Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' The strain and temperature getters both return a PatternName array after the value array, so
    ''' callers unpacking them positionally read the same shape.
    ''' </summary>
    <DispId(22)> Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(23)> Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef P() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(24)> Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(25)> Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer
    <DispId(26)> Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer
    <DispId(27)> Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
    <DispId(28)> Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer
    <DispId(29)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <DispId(30)> Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer
    <DispId(31)> Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
    <DispId(32)> Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer
    <DispId(33)> Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer
    ''' <summary>
    ''' IsGlobal defaults to True. Value is ByRef so the implementation can fill or replace the
    ''' caller's array.
    ''' </summary>
    <DispId(34)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer
    ''' <summary>
    ''' Value stands where GetCableData returns its Parameter array. If the two trailing flags are
    ''' omitted, False is passed for both.
    ''' </summary>
    <DispId(35)> Function SetCableData(ByVal Name As String, ByVal CableType As Integer, ByVal NumSegs As Integer, ByVal Weight As Double, ByVal ProjectedLoad As Double, ByVal Value As Double, Optional ByVal UseDeformedGeom As Boolean = False, Optional ByVal ModelUsingFrames As Boolean = False) As Integer
    <DispId(36)> Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(37)> Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer
    ''' <summary>
    ''' CSys defaults to "Local" here, unlike AddByCoord, GetCableGeometry and the load setters,
    ''' which default to "Global". Callers omitting it therefore get a different default than
    ''' elsewhere in this interface.
    ''' </summary>
    <DispId(38)> Function SetInsertionPoint(ByVal Name As String, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' D is ByRef though it is a single value. In VB a literal passed ByRef goes through a
    ''' temporary, so any write-back is only visible when the caller passes a variable. The same
    ''' applies to P and RD in SetLoadTargetForce.
    ''' </summary>
    <DispId(39)> Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef D As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Replace defaults to True when omitted. CSys precedes Replace here but follows it in
    ''' SetLoadGravity, so positional callers must order these two per member.
    ''' </summary>
    <DispId(40)> Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(41)> Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Here Replace comes before PatternName, whereas SetLoadTemperature takes PatternName before
    ''' Replace.
    ''' </summary>
    <DispId(42)> Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Strain As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(43)> Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef P As Double, ByRef RD As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(44)> Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' SetMass is the only member in this interface whose Replace defaults to False; every load
    ''' setter defaults Replace to True.
    ''' </summary>
    <DispId(45)> Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(46)> Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(47)> Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Neither SetModifiers nor GetModifiers has a count parameter, so the Value array's own length
    ''' is the only size the call carries.
    ''' </summary>
    <DispId(48)> Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Takes the same five values, in the same order, that GetOutputStations returns, with the two
    ''' Boolean flags optional and defaulting to False.
    ''' </summary>
    <DispId(49)> Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(50)> Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(51)> Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    <DispId(52)> Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GUID is ByRef so the implementation can write a value back. Unlike SetLoadDistributed, this
    ''' member has no ItemType parameter.
    ''' </summary>
    <DispId(53)> Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True) As Integer
    ''' <summary>
    ''' Identifies the load to remove by GUID alone, whereas DeleteLoadDistributed takes a load
    ''' pattern name and an ItemType.
    ''' </summary>
    <DispId(54)> Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer
End Interface
