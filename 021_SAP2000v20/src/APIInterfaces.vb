' Interfaces of the API that no file declares. Their members are read off the wrappers' Implements
' clauses (wTendonObj, wSolidObj, wSelect, wView, wSectionCut, wSolidElm, wScheduler, wSchedulerCallBack,
' wDStCanadian_S16_14), in the wrappers' order; DispIds follow that order.

Public Interface cTendonObj
    ''' <summary>
    ''' DispIds in cTendonObj run from 1 to 45 in declaration order with no gaps. A late-bound
    ''' caller reaches each member through its DispId alone. Inserting or moving a member therefore
    ''' means renumbering the members after it, and no two members may share a number. ChangeName
    ''' renames the object called Name to NewName.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
    ''' <summary>
    ''' Count takes no argument and hands its result back as the returned Integer, while the other
    ''' members pass their data back through ByRef parameters.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function Count() As Integer
    ''' <summary>
    ''' NumberNames and MyName are both ByRef, so the callee can set the count and also allocate or
    ''' replace the array. The caller's array variable may then point to a different array after the
    ''' call.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function GetProperty(Name As String, ByRef PropName As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer
    ''' <summary>
    ''' The CSys default of "Global" is a VB optional value, so it is compiled into each calling
    ''' site that leaves the argument out. Changing it here does not change callers that are already
    ''' built.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> Function GetTendonGeometry(Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer
    ''' <summary>
    ''' Every setter here that acts on a named item ends with ItemType, which defaults to
    ''' eItemType.Objects when it is left out. GetTendonData and other getters that lack the
    ''' parameter have no such choice.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GetGroupAssign returns all groups as a count plus an array. SetGroupAssign on the next line
    ''' takes a single GroupName, so assigning several groups takes one call per group.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Each limit comes as a Boolean flag followed by its value. SetTCLimits takes the same four in
    ''' the same order, so a reading can be passed straight back.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> Function GetTCLimits(Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer
    ''' <summary>
    ''' GetTendonData returns the same three coordinate arrays as GetTendonGeometry, plus a MyType
    ''' entry for each point. Its parameters line up with SetTendonData (count, MyType, X, Y, Z,
    ''' CSys), so its output can be written back unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> Function GetTendonData(Name As String, ByRef NumberPoints As Integer, ByRef MyType() As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer
    ''' <summary>
    ''' IsGlobal defaults to True. The matrix comes back in Value, an array the callee may replace.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer
    ''' <summary>
    ''' SetDiscretization takes one Double for the named item; GetDiscretization (DispId 31) reads
    ''' that value back.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> Function SetDiscretization(Name As String, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function SetGUID(Name As String, Optional GUID As String = "") As Integer
    ''' <summary>
    ''' D is the only scalar input of the setters here that is passed ByRef. If the argument is a
    ''' variable, the callee can change it; if it is an expression, VB copies it to a temporary
    ''' first.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> Function SetLoadDeformation(Name As String, LoadPat As String, ByRef D As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Sets one loaded group name; GetLoadedGroup (DispId 35) reads back a single name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> Function SetLoadedGroup(Name As String, GroupName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' After LoadPat come two Integers and nine Doubles, all positional. A swap between two of the
    ''' Doubles still compiles. The order matches the arrays returned by GetLoadForceStress, so rows
    ''' read there can be replayed here one at a time. Replace defaults to True.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(17)> Function SetLoadForceStress(Name As String, LoadPat As String, JackFrom As Integer, LoadType As Integer, Value As Double, CurvatureCoeff As Double, WobbleCoeff As Double, LossAnchorage As Double, LossShortening As Double, LossCreep As Double, LossShrinkage As Double, LossSteelRelax As Double, Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' X, Y and Z are read in the coordinate system named by CSys, which defaults to "Global".
    ''' Replace defaults to True.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(18)> Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Here Replace comes before PatternName, while SetLoadTemperature on the next line takes
    ''' PatternName before Replace. Naming these arguments keeps positional calls to the two methods
    ''' from mixing them up.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> Function SetLoadStrain(Name As String, LoadPat As String, Strain As Double, Optional Replace As Boolean = True, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(20)> Function SetLoadTemperature(Name As String, LoadPat As String, Val As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' The local axes of a tendon are set by one angle. GetLocalAxes (DispId 38) returns that same
    ''' single value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(21)> Function SetLocalAxes(Name As String, Ang As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(22)> Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(23)> Function SetTCLimits(Name As String, LimitCompressionExists As Boolean, LimitCompression As Double, LimitTensionExists As Boolean, LimitTension As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' The caller supplies NumberPoints by value here, while GetTendonData returns it. The arrays
    ''' stay ByRef, as in the getter, so data read there can be passed here without copying.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(24)> Function SetTendonData(Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer
    ''' <summary>
    ''' The two ends are given as six coordinates in CSys. Name is ByRef, so the callee can hand
    ''' back the name it gives the new object. UserName and PropName are optional, with PropName
    ''' defaulting to "Default".
    ''' </summary>
    <System.Runtime.InteropServices.DispId(25)> Function AddByCoord(XI As Double, YI As Double, ZI As Double, XJ As Double, YJ As Double, ZJ As Double, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer
    ''' <summary>
    ''' Takes the names of two existing points instead of coordinates, so unlike AddByCoord it has
    ''' no CSys parameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(26)> Function AddByPoint(Point1 As String, Point2 As String, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "") As Integer
    <System.Runtime.InteropServices.DispId(27)> Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' The load deletes here each take one LoadPat, so removing a load type under several patterns
    ''' takes one call per pattern.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(28)> Function DeleteLoadDeformation(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(29)> Function DeleteLoadForceStress(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(30)> Function DeleteLoadTemperature(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(31)> Function GetDiscretization(Name As String, ByRef Value As Double) As Integer
    ''' <summary>
    ''' NElm comes back with three arrays filled alongside it: element names in Elm and two Double
    ''' arrays, RDI and RDJ.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(32)> Function GetElm(Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer
    <System.Runtime.InteropServices.DispId(33)> Function GetGUID(Name As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Load getters return rows: each row carries its own TendonName and LoadPat next to its
    ''' values, and NumberItems gives how many rows there are. Unlike most getters, these also take
    ''' ItemType.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(34)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(35)> Function GetLoadedGroup(Name As String, ByRef GroupName As String) As Integer
    ''' <summary>
    ''' The twelve arrays follow the parameter order of SetLoadForceStress. A row at index i across
    ''' all arrays is one call's worth of arguments.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(36)> Function GetLoadForceStress(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef JackFrom() As Integer, ByRef LoadType() As Integer, ByRef Value() As Double, ByRef CurvatureCoeff() As Double, ByRef WobbleCoeff() As Double, ByRef LossAnchorage() As Double, ByRef LossShortening() As Double, ByRef LossCreep() As Double, ByRef LossShrinkage() As Double, ByRef LossSteelRelax() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Here the row holds Val before PatternName, the same order that SetLoadTemperature takes them
    ''' in.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(37)> Function GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(38)> Function GetLocalAxes(Name As String, ByRef Ang As Double) As Integer
    <System.Runtime.InteropServices.DispId(39)> Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
    ''' <summary>
    ''' The gravity and strain deletes and getters sit at DispIds 40 to 43, after GetPoints, apart
    ''' from the other load members. The numbering keeps declaration order, not grouping by kind.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(40)> Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(41)> Function DeleteLoadStrain(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(42)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(43)> Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GetMatTemp returns one temperature and one pattern name. SetMatTemp below takes the same
    ''' pair, with PatternName optional.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(44)> Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
    <System.Runtime.InteropServices.DispId(45)> Function SetMatTemp(Name As String, Temp As Double, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer
End Interface

''' <summary>
''' cSolidObj numbers its own members from 1 to 45. The same method name can therefore carry a
''' different DispId than in cTendonObj: Count is 4 here and 2 there. A DispId is only meaningful
''' within its own interface.
''' </summary>
Public Interface cSolidObj
    ''' <summary>
    ''' Corner coordinates come in as three ByRef arrays rather than scalars, and Name is ByRef so
    ''' the callee can return the name it assigns. CSys defaults to "Global".
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function AddByCoord(ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer
    ''' <summary>
    ''' Point is an array of existing point names, passed ByRef, in place of the coordinate arrays
    ''' of AddByCoord.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function AddByPoint(ByRef Point() As String, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "") As Integer
    <System.Runtime.InteropServices.DispId(3)> Function ChangeName(Name As String, NewName As String) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function Count() As Integer
    <System.Runtime.InteropServices.DispId(5)> Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function DeleteLoadPorePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Unlike the other load deletes, this one takes a Component, so strain loads are removed one
    ''' component per call.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function DeleteLoadStrain(Name As String, LoadPat As String, Component As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function DeleteLoadSurfacePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function DeleteLoadTemperature(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function DeleteSpring(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GetAutoMesh returns the same values, in the same order, that SetAutoMesh (DispId 31) takes.
    ''' SetAutoMesh defaults N1 to N3 to 2 and the three sizes to 0.0.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> Function GetAutoMesh(Name As String, ByRef MeshType As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef N3 As Integer, ByRef MaxSize1 As Double, ByRef MaxSize2 As Double, ByRef MaxSize3 As Double, ByRef RestraintsOnEdge As Boolean, ByRef RestraintsOnFace As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function GetEdgeConstraint(Name As String, ByRef ConstraintExists As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function GetElm(Name As String, ByRef NElm As Integer, ByRef Elm() As String) As Integer
    <System.Runtime.InteropServices.DispId(15)> Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
    <System.Runtime.InteropServices.DispId(16)> Function GetGUID(Name As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Each solid load getter returns rows of SolidName plus LoadPat plus values, counted by
    ''' NumberItems. GetLoadStrain adds a Component array and GetLoadSurfacePressure adds a Face
    ''' array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(17)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(18)> Function GetLoadPorePressure(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(19)> Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(20)> Function GetLoadSurfacePressure(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(21)> Function GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GetLocalAxes returns three angles and an Advanced flag. SetLocalAxes (DispId 40) takes only
    ''' the three angles, and the advanced settings go through GetLocalAxesAdvanced and
    ''' SetLocalAxesAdvanced.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> Function GetLocalAxes(Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Advanced As Boolean) As Integer
    ''' <summary>
    ''' The values come in two groups of five, one for the axis and one for the plane: option, CSys,
    ''' direction array, point array and vector array. Plane2 sits between the groups.
    ''' SetLocalAxesAdvanced takes the same order, passing the scalars ByVal and the arrays ByRef.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(23)> Function GetLocalAxesAdvanced(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
    <System.Runtime.InteropServices.DispId(24)> Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
    <System.Runtime.InteropServices.DispId(25)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(26)> Function GetPoints(Name As String, ByRef Point() As String) As Integer
    <System.Runtime.InteropServices.DispId(27)> Function GetProperty(Name As String, ByRef PropName As String) As Integer
    <System.Runtime.InteropServices.DispId(28)> Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer
    ''' <summary>
    ''' GetSpring returns many springs at once, with the vector split across VecX, VecY and VecZ.
    ''' SetSpring takes one spring per call with the vector in a single Vec array, so writing back a
    ''' reading means building that array for each spring.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(29)> Function GetSpring(Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef Face() As Integer, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Outward() As Boolean, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <System.Runtime.InteropServices.DispId(30)> Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer
    <System.Runtime.InteropServices.DispId(31)> Function SetAutoMesh(Name As String, MeshType As Integer, Optional N1 As Integer = 2, Optional N2 As Integer = 2, Optional N3 As Integer = 2, Optional MaxSize1 As Double = 0.0#, Optional MaxSize2 As Double = 0.0#, Optional MaxSize3 As Double = 0.0#, Optional RestraintsOnEdge As Boolean = False, Optional RestraintsOnFace As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(32)> Function SetEdgeConstraint(Name As String, ConstraintExists As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(33)> Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(34)> Function SetGUID(Name As String, Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(35)> Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' The argument order after the load value differs across the solid load setters. Pore
    ''' pressure, surface pressure and temperature take PatternName then Replace, while strain takes
    ''' Replace then PatternName. Surface pressure and strain also put Face or Component before the
    ''' value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(36)> Function SetLoadPorePressure(Name As String, LoadPat As String, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(37)> Function SetLoadStrain(Name As String, LoadPat As String, Component As Integer, Value As Double, Optional Replace As Boolean = True, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(38)> Function SetLoadSurfacePressure(Name As String, LoadPat As String, Face As Integer, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(39)> Function SetLoadTemperature(Name As String, LoadPat As String, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Sets the three angles that GetLocalAxes returns, without the Advanced flag.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(40)> Function SetLocalAxes(Name As String, A As Double, B As Double, C As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(41)> Function SetLocalAxesAdvanced(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(42)> Function SetMatTemp(Name As String, Temp As Double, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(43)> Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
    <System.Runtime.InteropServices.DispId(44)> Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Replace is required here rather than optional, and CSys defaults to "Local" where most of
    ''' these members default to "Global". Callers that leave out CSys get local axes for Vec.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(45)> Function SetSpring(Name As String, MyType As Integer, S As Double, SimpleSpringType As Integer, LinkProp As String, Face As Integer, SpringLocalOneType As Integer, Dir As Integer, Outward As Boolean, ByRef Vec() As Double, Ang As Double, Replace As Boolean, Optional CSys As String = "Local", Optional ItemType As eItemType = eItemType.Objects) As Integer
End Interface

''' <summary>
''' Every cSelect member returns an Integer. Most of them take an optional Deselect that defaults to
''' False, so leaving it out leaves the Boolean False.
''' </summary>
Public Interface cSelect
    <System.Runtime.InteropServices.DispId(1)> Function All(Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function ClearSelection() As Integer
    ''' <summary>
    ''' Returns a count together with two arrays that line up by index: ObjectType holds Integers
    ''' and ObjectName holds Strings.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function Group(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function InvertSelection() As Integer
    <System.Runtime.InteropServices.DispId(6)> Function PreviousSelection() As Integer
    <System.Runtime.InteropServices.DispId(7)> Function Constraint(Name As String, Optional Deselect As Boolean = False) As Integer
    ''' <summary>
    ''' After the six bounds come eight optional Booleans and one String. All five object-kind
    ''' switches default to True and IncludeIntersections defaults to False. Because several
    ''' neighbours share the Boolean type, a positional mistake still compiles, so naming these
    ''' arguments is the sure way to set one switch.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function CoordinateRange(XMin As Double, XMax As Double, YMin As Double, YMax As Double, ZMin As Double, ZMax As Double, Optional Deselect As Boolean = False, Optional CSys As String = "Global", Optional IncludeIntersections As Boolean = False, Optional Point As Boolean = True, Optional Line As Boolean = True, Optional Area As Boolean = True, Optional Solid As Boolean = True, Optional Link As Boolean = True) As Integer
    ''' <summary>
    ''' ParallelTo is a ByRef Boolean array. CSys defaults to "Global" and Deselect defaults to
    ''' False.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function LinesParallelToCoordAxis(ByRef ParallelTo() As Boolean, Optional CSys As String = "Global", Optional Tolerance As Double = 0.057, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function LinesParallelToLine(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function PlaneXY(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function PlaneXZ(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function PlaneYZ(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function PropertyArea(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(15)> Function PropertyFrame(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(16)> Function PropertyLink(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(17)> Function PropertyMaterial(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(18)> Function PropertyTendon(Name As String, Optional Deselect As Boolean = False) As Integer
    ''' <summary>
    ''' DOF is a ByRef Boolean array. CSys defaults to "Local" here, unlike the "Global" of
    ''' CoordinateRange, and all six Select flags default to True.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> Function SupportedPoints(ByRef DOF() As Boolean, Optional CSys As String = "Local", Optional Deselect As Boolean = False, Optional SelectRestraints As Boolean = True, Optional SelectJointSprings As Boolean = True, Optional SelectLineSprings As Boolean = True, Optional SelectAreaSprings As Boolean = True, Optional SelectSolidSprings As Boolean = True, Optional SelectOneJointLinks As Boolean = True) As Integer
    ''' <summary>
    ''' PropertyCable, PropertyLinkFD and PropertySolid take DispIds 20 to 22 after SupportedPoints
    ''' rather than sitting with the other Property members. Renumbering to group them would break
    ''' late-bound callers.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(20)> Function PropertyCable(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(21)> Function PropertyLinkFD(Name As String, Optional Deselect As Boolean = False) As Integer
    <System.Runtime.InteropServices.DispId(22)> Function PropertySolid(Name As String, Optional Deselect As Boolean = False) As Integer
End Interface

''' <summary>
''' cView has two members, with DispIds 1 and 2.
''' </summary>
Public Interface cView
    ''' <summary>
    ''' Both members default Window to 0, and RefreshView also defaults Zoom to True.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function RefreshView(Optional Window As Integer = 0, Optional Zoom As Boolean = True) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function RefreshWindow(Optional Window As Integer = 0) As Integer
End Interface

''' <summary>
''' Every parameter in cSectionCut states ByVal or ByRef explicitly, so only the ByRef ones can be
''' written back by the callee.
''' </summary>
Public Interface cSectionCut
    ''' <summary>
    ''' The quad corners come in as three ByRef coordinate arrays, the same shape that GetQuad and
    ''' SetByQuad use.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function AddQuad(ByVal Name As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    ''' <summary>
    ''' Returns the cut's group name, MyType and Num through ByRef scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function GetCutInfo(ByVal Name As String, ByRef GroupName As String, ByRef MyType As Integer, ByRef Num As Integer) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function GetLocalAxesAdvancedAnalysis(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
    ''' <summary>
    ''' The three ByRef angles come in Z, Y, X order, not X first. SetLocalAxesAnalysis (DispId 13)
    ''' keeps the same z, y, x order, so values read here can be passed on positionally.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> Function GetLocalAxesAnalysis(ByVal Name As String, ByRef Z As Double, ByRef Y As Double, ByRef X As Double, ByRef IsAdvanced As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetLocalAxesAngleDesign(ByVal Name As String, ByRef Angle As Double) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function GetQuad(ByVal Name As String, ByVal Num As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function GetResultLocation(ByVal Name As String, ByRef IsDefault As Boolean, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer
    ''' <summary>
    ''' GetResultsSide returns one Integer, which SetResultsSide (DispId 16) takes back by value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function GetResultsSide(ByVal Name As String, ByRef Side As Integer) As Integer
    ''' <summary>
    ''' SetByGroup defines a cut from a group name and MyType. SetByQuad on the next line takes the
    ''' same two plus the corner arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> Function SetByGroup(ByVal Name As String, ByVal GroupName As String, ByVal MyType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function SetByQuad(ByVal Name As String, ByVal GroupName As String, ByVal MyType As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function SetLocalAxesAdvancedAnalysis(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function SetLocalAxesAnalysis(ByVal Name As String, ByVal z As Double, ByVal y As Double, ByVal x As Double) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function SetLocalAxesAngleDesign(ByVal Name As String, ByVal Angle As Double) As Integer
    ''' <summary>
    ''' X, Y and Z are optional and default to 0 when left out, alongside the IsDefault flag.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> Function SetResultLocation(ByVal Name As String, ByVal IsDefault As Boolean, Optional ByVal X As Double = 0, Optional ByVal Y As Double = 0, Optional ByVal Z As Double = 0) As Integer
    <System.Runtime.InteropServices.DispId(16)> Function SetResultsSide(ByVal Name As String, ByVal Side As Integer) As Integer
End Interface

''' <summary>
''' cSolidElm has only Count and getters, and no setter. GetObj maps an element name to the name of
''' its object.
''' </summary>
Public Interface cSolidElm
    <System.Runtime.InteropServices.DispId(1)> Function Count() As Integer
    ''' <summary>
    ''' The element load getters default ItemTypeElm to eItemTypeElm.Element, not to eItemType, and
    ''' otherwise return the same row shape as the matching cSolidObj getters.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetLoadSurfacePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    ''' <summary>
    ''' Returns three angles only, with no Advanced flag as in cSolidObj.GetLocalAxes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function GetObj(ByVal Name As String, ByRef Obj As String) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function GetPoints(ByVal Name As String, ByRef Point() As String) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer
    ''' <summary>
    ''' Has no IsGlobal parameter, unlike cSolidObj.GetTransformationMatrix.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer
End Interface

''' <summary>
''' cScheduler numbers its twelve members 1 to 12. The getters fill ByRef outputs, while the setters
''' take the task count by value.
''' </summary>
Public Interface cScheduler
    <System.Runtime.InteropServices.DispId(1)> Function Add(Name As String) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function Delete(Name As String) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function Count() As Integer
    <System.Runtime.InteropServices.DispId(4)> Function ChangeName(Name As String, NewName As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetLoadCaseList(Name As String, ByRef NumberLoadCases As Integer, ByRef MyLoadCase() As String) As Integer
    ''' <summary>
    ''' GetScheduleData returns twenty-two task arrays that line up by index, counted by
    ''' NumberTasks.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function GetScheduleData(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    ''' <summary>
    ''' GetScheduleData_1 differs from GetScheduleData only in the type of Age: Double here, Integer
    ''' there. The same split holds between SetScheduleData and SetScheduleData_1.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function GetScheduleData_1(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    ''' <summary>
    ''' All twenty settings come back ByRef, several of them as Strings rather than Booleans.
    ''' SetScheduleParameters takes them in the same order by value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function GetScheduleParameters(Name As String, ByRef Unloading As String, ByRef GeoNonLin As String, ByRef MaxTotal As Integer, ByRef MaxNull As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef ItConvTol As Double, ByRef UseEvStep As String, ByRef EvLumpTol As Double, ByRef LSPerIter As Integer, ByRef LSTol As Double, ByRef LSStepFact As Double, ByRef StageSave As String, ByRef StageMinIns As Integer, ByRef StageMinTD As Integer, ByRef TimeDepMat As String, ByRef TFMaxIter As Integer, ByRef TFTol As Double, ByRef TFAccelFact As Double, ByRef TFNoStop As String) As Integer
    ''' <summary>
    ''' NumberTasks is passed by value, while the task arrays stay ByRef, in the order
    ''' GetScheduleData returns them.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> Function SetScheduleData(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function SetScheduleData_1(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function SetScheduleParameters(Name As String, Unloading As String, GeoNonLin As String, MaxTotal As Integer, MaxNull As Integer, MaxIterCS As Integer, MaxIterNR As Integer, ItConvTol As Double, UseEvStep As String, EvLumpTol As Double, LSPerIter As Integer, LSTol As Double, LSStepFact As Double, StageSave As String, StageMinIns As Integer, StageMinTD As Integer, TimeDepMat As String, TFMaxIter As Integer, TFTol As Double, TFAccelFact As Double, TFNoStop As String) As Integer
End Interface

''' <summary>
''' cSchedulerCallBack has two setting members and a read-only SapModel property at DispId 3.
''' </summary>
Public Interface cSchedulerCallBack
    ''' <summary>
    ''' TimeUnits is a String and Values is an Integer array whose count comes back in NumberItems.
    ''' SetSchedulerSettings takes the same three in the same order.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetSchedulerSettings(Name As String, ByRef TimeUnits As String, ByRef NumberItems As Integer, ByRef Values() As Integer) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetSchedulerSettings(Name As String, TimeUnits As String, NumberItems As Integer, ByRef Values() As Integer) As Integer
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property SapModel As cSapModel
End Interface

''' <summary>
''' Declares no members, so a reference of this type exposes nothing to call. A member added here
''' would take DispId 1, following the numbering of the other interfaces.
''' </summary>
Public Interface cDStCanadian_S16_14
End Interface

''' <summary>
''' Multi-step nonlinear static load case, handed out by cLoadCases. No wrapper or caller uses a
''' member, so it has none.
''' </summary>
Public Interface cCaseStaticNonlinearMultistep
End Interface
