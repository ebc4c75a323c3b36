' Declares the COM contract through which a client creates, renames, counts, deletes and edits
' area objects and the items assigned to them, each addressed by a Name string. Every member
' returns an Integer result. Inputs come by value, and results come back through ByRef parameters,
' often as a count plus arrays. Get and Set members largely mirror each other's parameter lists,
' and most setters and deleters accept an optional eItemType. Because the interface is exposed to
' COM, its GUID, member order and DispIds form the identity that compiled clients bind to.
Option Strict On
Option Explicit On

''' <summary>
''' The fixed GUID is the interface identifier COM clients bind to. With no InterfaceType attribute
''' the interface is exposed as dual, so callers may use either the vtable, whose slots follow
''' declaration order, or the DispIds. Reordering members or changing an id therefore breaks clients
''' that are already compiled against it.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("36200d61-a6ca-4722-b147-59ca2b8276f1")> _
Public Interface cAreaObj

    ''' <summary>
    ''' Takes the vertex count and X, Y and Z arrays, together with a CSys name that defaults to
    ''' "Global"; PropName defaults to "Default". Name is ByRef, so any value the implementation
    ''' assigns to it reaches the caller's variable after the call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)> _
    Function AddByCoord( _
        ByVal NumberPoints As Integer, _
        ByRef X As Double(), _
        ByRef Y As Double(), _
        ByRef Z As Double(), _
        ByRef Name As String, _
        Optional ByVal PropName As String = "Default", _
        Optional ByVal UserName As String = "", _
        Optional ByVal CSys As String = "Global") _
        As Integer

    ''' <summary>
    ''' Builds from existing point names instead of coordinates, so there is no CSys parameter. As
    ''' with AddByCoord, Name is ByRef and any value assigned to it flows back to the caller.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)> _
    Function AddByPoint( _
        ByVal NumberPoints As Integer, _
        ByRef Point As String(), _
        ByRef Name As String, _
        Optional ByVal PropName As String = "Default", _
        Optional ByVal UserName As String = "") _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(3)> _
    Function ChangeName( _
        ByVal Name As String, _
        ByVal NewName As String) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(4)> _
    Function Count() _
        As Integer

    ''' <summary>
    ''' ItemType defaults to eItemType.Objects, and every other ItemType parameter in this interface
    ''' uses the same default, so omitting it always means Objects.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)> _
    Function Delete( _
        ByVal Name As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' All DeleteLoad members share the shape Name, LoadPat, ItemType, and each pairs with a
    ''' SetLoad and a GetLoad member of the same suffix. DeleteLoadStrain alone adds an extra
    ''' argument.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)> _
    Function DeleteLoadTemperature( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(7)> _
    Function DeleteLoadUniform( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(8)> _
    Function DeleteLoadUniformToFrame( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(9)> _
    Function DeleteLoadWindPressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(10)> _
    Function DeleteMass( _
        ByVal Name As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(11)> _
    Function DeleteModifiers( _
        ByVal Name As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(12)> _
    Function DeleteSpring( _
        ByVal Name As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' DispId 13 is skipped here because GetAutoMesh, declared much further down, holds it.
    ''' Late-bound callers use the DispId, not the position in this list.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(14)> _
    Function GetEdgeConstraint( _
        ByVal Name As String, _
        ByRef ConstraintExists As Boolean) _
        As Integer

    ''' <summary>
    ''' The count and the array both come back ByRef, so the caller passes variables that the
    ''' implementation may fill or replace, including the array reference itself.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(15)> _
    Function GetElm( _
        ByVal Name As String, _
        ByRef NElm As Integer, _
        ByRef Elm As String()) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(16)> _
    Function GetGUID( _
        ByVal Name As String, _
        ByRef GUID As String) _
        As Integer

    ''' <summary>
    ''' Each load getter reports NumberItems and one array per field, AreaName and LoadPat among
    ''' them. Here the remaining fields MyType, Value and PatternName match the arguments
    ''' SetLoadTemperature takes.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(17)> _
    Function GetLoadTemperature( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef MyType As Integer(), _
        ByRef Value As Double(), _
        ByRef PatternName As String(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Returns CSys, Dir and Value in that order, whereas SetLoadUniform takes Value, then Dir,
    ''' then CSys near the end. Argument positions therefore differ between the pair, and code
    ''' mapping one onto the other must go by name.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(18)> _
    Function GetLoadUniform( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef CSys As String(), _
        ByRef Dir As Integer(), _
        ByRef Value As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Uses the same layout as GetLoadUniform plus a DistType array, matching the DistType argument
    ''' of SetLoadUniformToFrame.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(19)> _
    Function GetLoadUniformToFrame( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef CSys As String(), _
        ByRef Dir As Integer(), _
        ByRef Value As Double(), _
        ByRef DistType As Integer(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Returns MyType and Cp per item with no distribution type. GetLoadWindPressure_1 at the end
    ''' returns the same arrays plus DistributionType.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(20)> _
    Function GetLoadWindPressure( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef MyType As Integer(), _
        ByRef Cp As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Reports an angle and an Advanced flag. SetLocalAxes takes only the angle, so Advanced is
    ''' read here but not written by that setter.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(21)> _
    Function GetLocalAxes( _
        ByVal Name As String, _
        ByRef Ang As Double, _
        ByRef Advanced As Boolean) _
        As Integer

    ''' <summary>
    ''' The DispIds jump from 21 to 23 because GetLocalAxesAdvanced, declared later, holds 22.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(23)> _
    Function GetMass( _
        ByVal Name As String, _
        ByRef MassOverL2 As Double) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(24)> _
    Function GetMaterialOverwrite( _
        ByVal Name As String, _
        ByRef PropName As String) _
        As Integer

    ''' <summary>
    ''' No count accompanies the array, unlike most getters here, so callers take its length from
    ''' the array itself.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(25)> _
    Function GetModifiers( _
        ByVal Name As String, _
        ByRef Value As Double()) _
        As Integer

    ''' <summary>
    ''' Takes neither a Name nor an ItemType. It lists every name as a count plus an array, the same
    ''' form GetElm and GetPoints use.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(26)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName As String()) _
        As Integer

    ''' <summary>
    ''' Carries DispId 56 although it is declared between GetNameList (26) and GetPoints (28); 27
    ''' belongs to GetOffsets further down. Declaration order still fixes its vtable slot for
    ''' early-bound callers.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(56)> _
    Function GetOpening( _
        ByVal Name As String, _
        ByRef IsOpening As Boolean) _
        As Integer

    ''' <summary>
    ''' Returns point names as a count and a String array, the same form AddByPoint accepts.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(28)> _
    Function GetPoints( _
        ByVal Name As String, _
        ByRef NumberPoints As Integer, _
        ByRef Point As String()) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(29)> _
    Function GetProperty( _
        ByVal Name As String, _
        ByRef PropName As String) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(30)> _
    Function GetSelected( _
        ByVal Name As String, _
        ByRef Selected As Boolean) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(31)> _
    Function GetSelectedEdge( _
        ByVal Name As String, _
        ByRef NumberEdges As Integer, _
        ByRef Selected As Boolean()) _
        As Integer

    ''' <summary>
    ''' IsGlobal defaults to True. Value comes back as a flat Double array rather than a
    ''' two-dimensional one.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(34)> _
    Function GetTransformationMatrix( _
        ByVal Name As String, _
        ByRef Value As Double(), _
        Optional ByVal IsGlobal As Boolean = True) _
        As Integer

    ''' <summary>
    ''' Accepts ItemType, although GetEdgeConstraint takes only a Name.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(36)> _
    Function SetEdgeConstraint( _
        ByVal Name As String, _
        ByVal ConstraintExists As Boolean, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Remove defaults to False. GetGroupAssign, declared later with DispId 89, reads the group
    ''' list back as a count plus an array.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(37)> _
    Function SetGroupAssign( _
        ByVal Name As String, _
        ByVal GroupName As String, _
        Optional ByVal Remove As Boolean = False, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Unlike most setters it takes no ItemType, and GUID itself is optional. GetGUID reads the
    ''' value back.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(38)> _
    Function SetGUID( _
        ByVal Name As String, _
        Optional ByVal GUID As String = "") _
        As Integer

    ''' <summary>
    ''' Replace defaults to True here and in every other load setter that has one, except
    ''' SetLoadRotate, where it defaults to False; SetMass also defaults it to False. Relying on the
    ''' default therefore gives different behaviour across these members.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(39)> _
    Function SetLoadTemperature( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal MyType As Integer, _
        ByVal Value As Double, _
        Optional ByVal PatternName As String = "", _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' CSys defaults to "Global", as it does in SetLoadUniformToFrame, SetLoadGravity and
    ''' AddByCoord.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(40)> _
    Function SetLoadUniform( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Value As Double, _
        ByVal Dir As Integer, _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal CSys As String = "Global", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' DistType is required and sits between Dir and Replace. A positional argument list written
    ''' for SetLoadUniform cannot be reused here unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(41)> _
    Function SetLoadUniformToFrame( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Value As Double, _
        ByVal Dir As Integer, _
        ByVal DistType As Integer, _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal CSys As String = "Global", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Has no Replace and no distribution argument. SetLoadWindPressure_1 inserts DistributionType
    ''' after Cp.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(42)> _
    Function SetLoadWindPressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal MyType As Integer, _
        ByVal Cp As Double, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(43)> _
    Function SetLocalAxes( _
        ByVal Name As String, _
        ByVal Ang As Double, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(45)> _
    Function SetMass( _
        ByVal Name As String, _
        ByVal MassOverL2 As Double, _
        Optional ByVal Replace As Boolean = False, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(46)> _
    Function SetMaterialOverwrite( _
        ByVal Name As String, _
        ByVal PropName As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Value is passed ByRef even though this is a setter, so any array the implementation assigns
    ''' replaces the caller's reference. SetLocalAxesAdvanced, SetOffsets, SetSpring and
    ''' SetThickness pass their arrays the same way.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(47)> _
    Function SetModifiers( _
        ByVal Name As String, _
        ByRef Value As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' DispId 57 pairs with GetOpening's 56, both outside the numbering of the members around them.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(57)> _
    Function SetOpening( _
        ByVal Name As String, _
        ByVal IsOpening As Boolean, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(49)> _
    Function SetProperty( _
        ByVal Name As String, _
        ByVal PropName As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(50)> _
    Function SetSelected( _
        ByVal Name As String, _
        ByVal Selected As Boolean, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Sets one edge at a time by EdgeNum, whereas GetSelectedEdge returns a Boolean for each of
    ''' NumberEdges edges. Neither takes ItemType.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(51)> _
    Function SetSelectedEdge( _
        ByVal Name As String, _
        ByVal EdgeNum As Integer, _
        ByVal Selected As Boolean) _
        As Integer

    ''' <summary>
    ''' DispId 89 lies well beyond the other ids in this interface, the highest of which is 76.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(89)> _
    Function GetGroupAssign( _
        ByVal Name As String, _
        ByRef NumberGroups As Integer, _
        ByRef Groups As String()) _
        As Integer

    ''' <summary>
    ''' Returns MeshType followed by the same sixteen settings, in the same order, that SetAutoMesh
    ''' takes after MeshType, so the two argument lists map one to one.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13)> _
    Function GetAutoMesh( _
        ByVal Name As String, _
        ByRef MeshType As Integer, _
        ByRef N1 As Integer, _
        ByRef N2 As Integer, _
        ByRef MaxSize1 As Double, _
        ByRef MaxSize2 As Double, _
        ByRef PointOnEdgeFromLine As Boolean, _
        ByRef PointOnEdgeFromPoint As Boolean, _
        ByRef ExtendCookieCutLines As Boolean, _
        ByRef Rotation As Double, _
        ByRef MaxSizeGeneral As Double, _
        ByRef LocalAxesOnEdge As Boolean, _
        ByRef LocalAxesOnFace As Boolean, _
        ByRef RestraintsOnEdge As Boolean, _
        ByRef RestraintsOnFace As Boolean, _
        ByRef Group As String, _
        ByRef SubMesh As Boolean, _
        ByRef SubMeshSize As Double) _
        As Integer

    ''' <summary>
    ''' Offsets and thickness share one layout: a type Integer, a pattern name, a pattern Double and
    ''' an array. SetOffsets and SetThickness take the same four values in the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(27)> _
    Function GetOffsets( _
        ByVal Name As String, _
        ByRef OffsetType As Integer, _
        ByRef OffsetPattern As String, _
        ByRef OffsetPatternSF As Double, _
        ByRef Offset As Double()) _
        As Integer

    ''' <summary>
    ''' Returns scalar options followed by the PlDir, PlPt and PlVect arrays. SetLocalAxesAdvanced
    ''' takes the same values in the same order and adds ItemType.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(22)> _
    Function GetLocalAxesAdvanced( _
        ByVal Name As String, _
        ByRef Active As Boolean, _
        ByRef Plane2 As Integer, _
        ByRef PlVectOpt As Integer, _
        ByRef PlCSys As String, _
        ByRef PlDir As Integer(), _
        ByRef PlPt As String(), _
        ByRef PlVect As Double()) _
        As Integer

    ''' <summary>
    ''' Returns one array per field across NumberSprings entries and splits the vector into VecX,
    ''' VecY and VecZ. SetSpring instead takes a single spring per call, with the vector in one Vec
    ''' array.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(32)> _
    Function GetSpring( _
        ByVal Name As String, _
        ByRef NumberSprings As Integer, _
        ByRef MyType As Integer(), _
        ByRef S As Double(), _
        ByRef SimpleSpringType As Integer(), _
        ByRef LinkProp As String(), _
        ByRef Face As Integer(), _
        ByRef SpringLocalOneType As Integer(), _
        ByRef Dir As Integer(), _
        ByRef Outward As Boolean(), _
        ByRef VecX As Double(), _
        ByRef VecY As Double(), _
        ByRef VecZ As Double(), _
        ByRef CSys As String(), _
        ByRef Ang As Double()) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(33)> _
    Function GetThickness( _
        ByVal Name As String, _
        ByRef ThicknessType As Integer, _
        ByRef ThicknessPattern As String, _
        ByRef ThicknessPatternSF As Double, _
        ByRef Thickness As Double()) _
        As Integer

    ''' <summary>
    ''' Only Name and MeshType are required. The defaults give N1 and N2 of 2, zero for every size
    ''' and for Rotation, False for every flag, and Group "ALL". Because these are optional
    ''' positional parameters, inserting a new one would shift every later argument for positional
    ''' callers.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(35)> _
    Function SetAutoMesh( _
        ByVal Name As String, _
        ByVal MeshType As Integer, _
        Optional ByVal N1 As Integer = 2, _
        Optional ByVal N2 As Integer = 2, _
        Optional ByVal MaxSize1 As Double = 0, _
        Optional ByVal MaxSize2 As Double = 0, _
        Optional ByVal PointOnEdgeFromLine As Boolean = False, _
        Optional ByVal PointOnEdgeFromPoint As Boolean = False, _
        Optional ByVal ExtendCookieCutLines As Boolean = False, _
        Optional ByVal Rotation As Double = 0, _
        Optional ByVal MaxSizeGeneral As Double = 0, _
        Optional ByVal LocalAxesOnEdge As Boolean = False, _
        Optional ByVal LocalAxesOnFace As Boolean = False, _
        Optional ByVal RestraintsOnEdge As Boolean = False, _
        Optional ByVal RestraintsOnFace As Boolean = False, _
        Optional ByVal Group As String = "ALL", _
        Optional ByVal SubMesh As Boolean = False, _
        Optional ByVal SubMeshSize As Double = 0, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(44)> _
    Function SetLocalAxesAdvanced( _
        ByVal Name As String, _
        ByVal Active As Boolean, _
        ByVal Plane2 As Integer, _
        ByVal PlVectOpt As Integer, _
        ByVal PlCSys As String, _
        ByRef PlDir As Integer(), _
        ByRef PlPt As String(), _
        ByRef PlVect As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(48)> _
    Function SetOffsets( _
        ByVal Name As String, _
        ByVal OffsetType As Integer, _
        ByVal OffsetPattern As String, _
        ByVal OffsetPatternSF As Double, _
        ByRef Offset As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Replace is required here rather than optional, and CSys defaults to "Local", the only CSys
    ''' default in this interface that is not "Global".
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(52)> _
    Function SetSpring( _
        ByVal Name As String, _
        ByVal MyType As Integer, _
        ByVal S As Double, _
        ByVal SimpleSpringType As Integer, _
        ByVal LinkProp As String, _
        ByVal Face As Integer, _
        ByVal SpringLocalOneType As Integer, _
        ByVal Dir As Integer, _
        ByVal Outward As Boolean, _
        ByRef Vec As Double(), _
        ByVal Ang As Double, _
        ByVal Replace As Boolean, _
        Optional ByVal CSys As String = "Local", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(53)> _
    Function SetThickness( _
        ByVal Name As String, _
        ByVal ThicknessType As Integer, _
        ByVal ThicknessPattern As String, _
        ByVal ThicknessPatternSF As Double, _
        ByRef Thickness As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(60)> _
    Function DeleteLoadGravity( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(61)> _
    Function DeleteLoadPorePressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(62)> _
    Function DeleteLoadRotate( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Takes Component, the same Integer that SetLoadStrain accepts and that GetLoadStrain returns
    ''' per item.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(63)> _
    Function DeleteLoadStrain( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Component As Integer, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(64)> _
    Function DeleteLoadSurfacePressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Returns X, Y and Z as separate arrays per item, matching the three scalars SetLoadGravity
    ''' takes along with its CSys.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(65)> _
    Function GetLoadGravity( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef CSys As String(), _
        ByRef X As Double(), _
        ByRef Y As Double(), _
        ByRef Z As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(66)> _
    Function GetLoadPorePressure( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef Value As Double(), _
        ByRef PatternName As String(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(67)> _
    Function GetLoadRotate( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef Value As Double(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(68)> _
    Function GetLoadStrain( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef Component As Integer(), _
        ByRef Value As Double(), _
        ByRef PatternName As String(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Face is returned per item, while SetLoadSurfacePressure takes a single Face per call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(69)> _
    Function GetLoadSurfacePressure( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName As String(), _
        ByRef LoadPat As String(), _
        ByRef Face As Integer(), _
        ByRef Value As Double(), _
        ByRef PatternName As String(), _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ''' <summary>
    ''' Reads a single Temp and PatternName with no ItemType. SetMatTemp makes PatternName optional
    ''' and accepts ItemType.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(70)> _
    Function GetMatTemp( _
        ByVal Name As String, _
        ByRef Temp As Double, _
        ByRef PatternName As String) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(71)> _
    Function SetLoadGravity( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal X As Double, _
        ByVal Y As Double, _
        ByVal Z As Double, _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal CSys As String = "Global", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(72)> _
    Function SetLoadPorePressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Value As Double, _
        Optional ByVal PatternName As String = "", _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(73)> _
    Function SetLoadRotate( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Value As Double, _
        Optional ByVal Replace As Boolean = False, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(74)> _
    Function SetLoadStrain( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Component As Integer, _
        ByVal Value As Double, _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal PatternName As String = "", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(75)> _
    Function SetLoadSurfacePressure( _
        ByVal Name As String, _
        ByVal LoadPat As String, _
        ByVal Face As Integer, _
        ByVal Value As Double, _
        Optional ByVal PatternName As String = "", _
        Optional ByVal Replace As Boolean = True, _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    <System.Runtime.InteropServices.DispIdAttribute(76)> _
    Function SetMatTemp( _
        ByVal Name As String, _
        ByVal Temp As Double, _
        Optional ByVal PatternName As String = "", _
        Optional ByVal ItemType As eItemType = eItemType.Objects) _
        As Integer

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(1)> Function GetLoadWindPressure_1(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Cp() As Double, ByRef DistributionType() As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Takes the arguments of SetLoadWindPressure with DistributionType inserted after Cp, matching
    ''' the extra DistributionType array that GetLoadWindPressure_1 returns.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function SetLoadWindPressure_1(Name As String, LoadPat As String, MyType As Integer, Cp As Double, DistributionType As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Returns per-item arrays of AreaName, BObjName, SpanIndex, FoundationIndex and an
    ''' eBridgeObjectFoundationPart. SetBridgeObjectFoundationFlag takes one value of each, apart
    ''' from AreaName, per call.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function GetBridgeObjectFoundationFlag(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef BObjName() As String, ByRef SpanIndex() As Integer, ByRef FoundationIndex() As Integer, ByRef Part() As eBridgeObjectFoundationPart, Optional ByRef ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function SetBridgeObjectFoundationFlag(Name As String, BObjName As String, SpanIndex As Integer, FoundationIndex As Integer, Part As eBridgeObjectFoundationPart, Optional ItemType As eItemType = eItemType.Objects) As Integer
End Interface
