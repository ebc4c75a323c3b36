Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes this interface's identity for COM. Clients registered against it look it up by
''' this value, so changing it cuts off every existing caller even if no member changes.
''' </summary>
<Guid("7780E2F3-22DA-454E-B2D5-9FBA43757492")>
Public Interface cPropFrame

    'This function renames an existing frame section property.

    <DispId(1)>
    Function ChangeName(Name As String, NewName As String) As Integer
    'This function returns the number of frame section properties defined.

    <DispId(2)>
    Function Count(Optional PropType As eFramePropType = Nothing) As Integer
    'This function deletes the specified frame section property.

    <DispId(3)>
    Function Delete(Name As String) As Integer
    'This function retrieves the angle section property data for the specified frame section property.

    <DispId(4)>
    Function GetAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the auto select list data for the specified steel auto select section property.

    <DispId(5)>
    Function GetAutoSelectSteel(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    'Note: This function is deprecated. Use the GetChannel_2 function instead.

    'This function retrieves the channel section property data for the specified
    'frame section property.

    <DispId(6)>
    Function GetChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the circle section property data for the specified frame section property.

    <DispId(7)>
    Function GetCircle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the cover plated I section property data for the specified frame section property.

    <DispId(8)>
    Function GetCoverPlatedI(Name As String, ByRef SectName As String, ByRef FyTopFlange As Double, ByRef FyWeb As Double, ByRef FyBotFlange As Double, ByRef Tc As Double, ByRef Bc As Double, ByRef MatPropTop As String, ByRef Tcb As Double, ByRef Bcb As Double, ByRef MatPropBot As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'Note: This function is deprecated. Use the GetDblAngle_2 function instead.

    'This function retrieves the double angle section property data for the specified
    'frame section property.

    <DispId(9)>
    Function GetDblAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'Note: This function is deprecated. Use the GetDblChannel_1 function instead.

    'This function retrieves the double channel section property data for the specified
    'frame section property.

    <DispId(10)>
    Function GetDblChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'Note: This function is deprecated. Use the GetGeneral_1 function instead.

    'This function retrieves the general section property data for the specified
    'frame section property.

    <DispId(11)>
    Function GetGeneral(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the I/Wide Flange section property data for the specified
    'frame section property.

    <DispId(12)>
    Function GetISection(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the modifiers assigned to the specified frame section
    'property.

    <DispId(13)>
    Function GetModifiers(Name As String, ByRef Value() As Double) As Integer
    'For the specified frame section property, this function returns the section name as it occurs
    'in the respective property file and the type of frame section property.

    <DispId(14)>
    Function GetNameInPropFile(Name As String, ByRef NameInFile As String, ByRef FileName As String, ByRef MatProp As String, ByRef PropType As eFramePropType) As Integer
    'This function retrieves the defined frame section property names for the specified
    'frame section type.

    <DispId(15)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional PropType As eFramePropType = Nothing) As Integer
    'This function retrieves the nonprismatic section property data for the specified
    'frame section property.

    <DispId(16)>
    Function GetNonPrismatic(Name As String, ByRef NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the pipe section property data for the specified frame section property.

    <DispId(17)>
    Function GetPipe(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef TW As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the frame section property names defined in a specified
    'properties file.  Optionally, only a specified type of frame section name will be retrieved.

    <DispId(18)>
    Function GetPropFileNameList(FileName As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyPropType() As eFramePropType, Optional PropType As eFramePropType = Nothing) As Integer
    'This function retrieves the reinforcing data for the specified concrete rectangular
    'beam section property.

    <DispId(19)>
    Function GetRebarBeam(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef CoverTop As Double, ByRef CoverBot As Double, ByRef TopLeftArea As Double, ByRef TopRightArea As Double, ByRef BotLeftArea As Double, ByRef BotRightArea As Double) As Integer
    'This function retrieves the reinforcing data for the specified concrete column
    'section property.

    <DispId(20)>
    Function GetRebarColumn(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef Pattern As Integer, ByRef ConfineType As Integer, ByRef Cover As Double, ByRef NumberCBars As Integer, ByRef NumberR3Bars As Integer, ByRef NumberR2Bars As Integer, ByRef RebarSize As String, ByRef TieSize As String, ByRef TieSpacingLongit As Double, ByRef Number2DirTieBars As Integer, ByRef Number3DirTieBars As Integer, ByRef ToBeDesigned As Boolean) As Integer
    'This function retrieves the rectangle section property data for the specified frame
    'section property.

    <DispId(21)>
    Function GetRectangle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the calculated section properties for the specified frame
    'section property.

    <DispId(23)>
    Function GetSectProps(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double) As Integer
    'This function retrieves the tee section section property data for the specified
    'frame section property.

    <DispId(24)>
    Function GetTee(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the tube section property data for the specified frame
    'section property.

    <DispId(25)>
    Function GetTube(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' Reports the eFramePropType of the named property through PropType. Section data is read by a
    ''' type-specific getter such as GetISection_1 or GetPipe, so this gives the type needed to pick
    ''' the matching getter first. The suffix in the name stands as declared; renaming it would
    ''' change what late-bound callers must spell.
    ''' </summary>
    <DispId(26)>
    Function GetTypeOAPI(Name As String, ByRef PropType As eFramePropType) As Integer

    ''' <summary>
    ''' Reports a rebar type for the named property as a plain Integer in MyType. The codes are not
    ''' defined by any enum in this interface. Compare them only with values obtained from the same
    ''' interface, not with eFramePropType members. It pairs with GetRebarBeam and GetRebarColumn,
    ''' which read the reinforcing data itself.
    ''' </summary>
    <DispId(27)>
    Function GetTypeRebar(Name As String, ByRef MyType As Integer) As Integer
    'This function adds a new frame section property to the model by importing it from
    'a properties file.

    <DispId(28)>
    Function ImportProp(Name As String, MatProp As String, FileName As String, PropName As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer

    ''' <summary>
    ''' This is the only property in the interface; every other member is a function. Being
    ''' ReadOnly, it lets callers use the returned cPropFrameSDShape through its own members but
    ''' never assign a different object here. DispId 29 belongs to it, between the getters ending at
    ''' 27 and 28 and the setters starting at 30.
    ''' </summary>
    <DispId(29)>
    ReadOnly Property SDShape As cPropFrameSDShape
    'Note: This function is deprecated. Use the SetAngle_1 function instead.

    'This function sets the Angle section property data for the specified frame section
    'property.

    <DispId(30)>
    Function SetAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified Auto Select Section frame section property name, this function
    'sets the auto select list data and initial selection.

    <DispId(31)>
    Function SetAutoSelectSteel(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
    'Note: This function is deprecated. Use the SetChannel_2 function instead.

    'This function sets the channel section property data for the specified frame section
    'property.

    <DispId(32)>
    Function SetChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the circle section property data for the specified frame section
    'property.

    <DispId(33)>
    Function SetCircle(Name As String, MatProp As String, T3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the cover plated I section property data for the specified frame
    'section property.

    <DispId(34)>
    Function SetCoverPlatedI(Name As String, SectName As String, FyTopFlange As Double, FyWeb As Double, FyBotFlange As Double, Tc As Double, Bc As Double, MatPropTop As String, Tcb As Double, Bcb As Double, MatPropBot As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'Note: This function is deprecated. Use the SetDblAngle_2 function instead.

    'This function sets the double angle section property data for the specified frame
    'section property.

    <DispId(35)>
    Function SetDblAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'Note: This function is deprecated. Use the SetDblChannel_1 function instead.

    'This function sets the double channel section property data for the specified
    'frame section property.

    <DispId(36)>
    Function SetDblChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'Note: This function is deprecated. Use the SetGeneral_1 function instead.

    'This function sets the general section property data for the specified frame section
    'property.

    <DispId(37)>
    Function SetGeneral(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the I/Wide Flange section property data for the specified frame
    'section property.

    <DispId(38)>
    Function SetISection(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the modifiers to be assigned to the specified frame section
    'property.

    <DispId(39)>
    Function SetModifiers(Name As String, ByRef Value() As Double) As Integer
    'This function sets the nonprismatic section property data for the specified frame
    'section property.

    <DispId(40)>
    Function SetNonPrismatic(Name As String, NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the pipe section property data for the specified frame section
    'property.

    <DispId(41)>
    Function SetPipe(Name As String, MatProp As String, T3 As Double, TW As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the reinforcing data for the specified concrete rectangular
    'beam section property.

    <DispId(42)>
    Function SetRebarBeam(Name As String, MatPropLong As String, MatPropConfine As String, CoverTop As Double, CoverBot As Double, TopLeftArea As Double, TopRightArea As Double, BotLeftArea As Double, BotRightArea As Double) As Integer
    'This function sets the reinforcing data for the specified concrete column section
    'property.

    <DispId(43)>
    Function SetRebarColumn(Name As String, MatPropLong As String, MatPropConfine As String, Pattern As Integer, ConfineType As Integer, Cover As Double, NumberCBars As Integer, NumberR3Bars As Integer, NumberR2Bars As Integer, RebarSize As String, TieSize As String, TieSpacingLongit As Double, Number2DirTieBars As Integer, Number3DirTieBars As Integer, ToBeDesigned As Boolean) As Integer
    'This function sets the rectangle section property data for the specified frame
    'section property.

    <DispId(44)>
    Function SetRectangle(Name As String, MatProp As String, T3 As Double, T2 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the tee section section property data for the specified frame
    'section property.

    <DispId(46)>
    Function SetTee(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the tube section property data for the specified frame section
    'property.

    <DispId(47)>
    Function SetTube(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified defined Steel Deck Template frame section property name, this
    'function retrieves the data that were used to create the section.

    <DispId(22)>
    Function GetSDSection(Name As String, ByRef MatProp As String, ByRef NumberItems As Integer, ByRef ShapeName() As String, ByRef MyType() As Integer, ByRef DesignType As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' Unlike GetSDSection (DispId 22), this call takes no NumberItems, ShapeName or MyType. The
    ''' shape list that getter returns cannot be supplied back through it. Only MatProp, DesignType,
    ''' Color, Notes and GUID are set here. DesignType defaults to 0 when omitted, so a caller that
    ''' leaves it out always sends 0, not the value currently stored.
    ''' </summary>
    <DispId(45)>
    Function SetSDSection(Name As String, MatProp As String, Optional DesignType As Integer = 0, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the Cold C section property data for the specified frame
    'section property.

    <DispId(50)>
    Function GetColdC(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold Hat section property data for the specified frame
    'section property.

    <DispId(51)>
    Function GetColdHat(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold Z Section section property data for the specified
    'frame section property.

    <DispId(52)>
    Function GetColdZ(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef LipAngle As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'Note: This function is deprecated. Use the GetPrecastI_1 function instead.

    'This function retrieves the precast I shape section property data for the specified
    'frame section property.

    <DispId(57)>
    Function GetPrecastI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef b() As Double, ByRef d() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the Cold C section property data for the specified frame section
    'property.

    <DispId(62)>
    Function SetColdC(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold Hat section property data for the specified frame section
    'property.

    <DispId(63)>
    Function SetColdHat(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold Z Section section property data for the specified frame
    'section property.

    <DispId(64)>
    Function SetColdZ(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, LipAngle As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the precast I shape section property data for the specified
    'frame section property.

    <DispId(69)>
    Function SetPrecastI(Name As String, MatProp As String, ByRef b() As Double, ByRef d() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer

    <DispId(88)>
    Function GetMaterial(Name As String, ByRef MatProp As String) As Integer

    ''' <summary>
    ''' Takes one material name, in the same string form as MatProp in the type-specific setters. It
    ''' changes only the material, leaving dimensions alone, unlike calling a full setter again. Its
    ''' DispId, 89, follows GetMaterial's 88 even though both are declared among members numbered in
    ''' the 60s and 70s.
    ''' </summary>
    <DispId(89)>
    Function SetMaterial(Name As String, MatProp As String) As Integer
    'This function retrieves the trapezoidal section property data for the specified
    'frame section property.

    <DispId(73)>
    Function GetTrapezoidal(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the trapezoidal section property data for the specified frame
    'section property.

    <DispId(74)>
    Function SetTrapezoidal(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property,this function retrieves the tube section
    'property data.

    <DispId(116)>
    Function GetTube_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the tube section property
    'data.

    <DispId(117)>
    Function SetTube_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function retrieves the angle section
    'property data.

    <DispId(122)>
    Function GetAngle_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the angle section property
    'data.

    <DispId(123)>
    Function SetAngle_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For a specified frame section property, this function retrieves the channel section
    'property data.

    <DispId(124)>
    Function GetChannel_2(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef MirrorAbout2 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the channel section property
    'data.

    <DispId(125)>
    Function SetChannel_2(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, MirrorAbout2 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function retrieves the double angle
    'section property data.

    <DispId(126)>
    Function GetDblAngle_2(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef FilletRadius As Double, ByRef MirrorAbout3 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the double angle section
    'property data.

    <DispId(127)>
    Function SetDblAngle_2(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, FilletRadius As Double, MirrorAbout3 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function retrieves the double channel
    'section property data.

    <DispId(128)>
    Function GetDblChannel_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the double channel section
    'property data.

    <DispId(129)>
    Function SetDblChannel_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function retrieves the I/Wide Flange
    'section property data.

    <DispId(130)>
    Function GetISection_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the I/Wide Flange section
    'property data.

    <DispId(131)>
    Function SetISection_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function retrieves the tee section
    'property data.

    <DispId(132)>
    Function GetTee_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef MirrorAbout3 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function sets the tee section property
    'data.

    <DispId(133)>
    Function SetTee_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, MirrorAbout3 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the general section property data for the specified
    'frame section property.

    <DispId(53)>
    Function GetGeneral_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the general section property data for the specified frame
    'section property.

    <DispId(65)>
    Function SetGeneral_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, I23 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, EccV2 As Double, EccV3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the auto select list data for the specified aluminum auto
    'select section property.

    <DispId(48)>
    Function GetAutoSelectAluminum(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the auto select list data for the specified coldformed auto
    'select section property.

    <DispId(49)>
    Function GetAutoSelectColdFormed(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the hybrid I section property data for the specified frame
    'section property.

    <DispId(54)>
    Function GetHybridISection(Name As String, ByRef MatPropTopFlange As String, ByRef MatPropWeb As String, ByRef MatPropBotFlange As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the hybrid U section property data for the specified frame
    'section property.

    <DispId(55)>
    Function GetHybridUSection(Name As String, ByRef WebMaterial As String, ByRef TopFlangeMaterial As String, ByRef BotFlangeMaterial As String, ByRef T() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the specified default notional rebar size information
    'assigned to the specified frame section property.

    <DispId(56)>
    Function GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer
    'This function retrieves the precast I shape section property data for the specified
    'frame section property.

    <DispId(71)>
    Function GetPrecastI_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the precast U shape section property data for the specified
    'frame section property.

    <DispId(58)>
    Function GetPrecastU(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'For the specified frame section property, this function retrieves the section
    'properties.

    <DispId(59)>
    Function GetSectProps_1(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double) As Integer
    'This function sets the auto select list data and initial selection for the specified
    'aluminum auto select section property.

    <DispId(60)>
    Function SetAutoSelectAluminum(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the auto select list data and initial selection for the specified
    'coldformed auto select section property.

    <DispId(61)>
    Function SetAutoSelectColdFormed(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the hybrid I section property data for the specified frame section
    'property.

    <DispId(66)>
    Function SetHybridISection(Name As String, MatPropTopFlange As String, MatPropWeb As String, MatPropBotFlange As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the hybrid U section property data for the specified frame section
    'property.

    <DispId(67)>
    Function SetHybridUSection(Name As String, WebMaterial As String, TopFlangeMaterial As String, BotFlangeMaterial As String, ByRef T() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'For the specified frame section property, this function specifies the default notional
    'rebar size.

    <DispId(68)>
    Function SetNotionalSize(Name As String, stype As String, Value As Double) As Integer
    'This function sets the precast I shape section property data for the specified
    'frame section property.

    <DispId(72)>
    Function SetPrecastI_1(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the precast U shape section property data for the specified frame
    'section property.

    <DispId(70)>
    Function SetPrecastU(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the Cold L section property data for the specified frame
    'section property.

    <DispId(92)>
    Function GetColdL(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold I section property data for the specified frame
    'section property.

    <DispId(93)>
    Function GetColdI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold T section property data for the specified frame
    'section property.

    <DispId(94)>
    Function GetColdT(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold Box section property data for the specified frame
    'section property.

    <DispId(95)>
    Function GetColdBox(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function retrieves the Cold Pipe section property data for the specified frame
    'section property.

    <DispId(96)>
    Function GetColdPipe(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Thickness As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the Cold L section property data for the specified frame section
    'property.

    <DispId(97)>
    Function SetColdL(Name As String, MatProp As String, T3 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold I section property data for the specified frame section
    'property.

    <DispId(98)>
    Function SetColdI(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold T section property data for the specified frame section
    'property.

    <DispId(99)>
    Function SetColdT(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold Box section property data for the specified frame section
    'property.

    <DispId(100)>
    Function SetColdBox(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function sets the Cold Pipe section property data for the specified frame section
    'property.

    <DispId(101)>
    Function SetColdPipe(Name As String, MatProp As String, T3 As Double, Thickness As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the precast Super Tee section property data for the specified
    'frame section property.

    <DispId(102)>
    Function GetPrecastSuperT(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef b() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C() As Double, ByRef CornerType As Integer, ByRef MaxBrBl As Boolean, ByRef ClosedFlange As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the precast Super Tee section property data for the specified
    'frame section property.

    <DispId(103)>
    Function SetPrecastSuperT(Name As String, MatProp As String, ByRef b() As Double, ByRef d() As Double, ByRef T() As Double, ByRef C() As Double, CornerType As Integer, MaxBrBl As Boolean, ClosedFlange As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    'This function retrieves the precast Box section property data for the specified frame
    'section property.

    <DispId(134)>
    Function GetPrecastBox(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B As Double, ByRef D As Double, ByRef tf As Double, ByRef tfb As Double, ByRef tw As Double, ByRef twr As Double, ByRef Chamfer As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    'This function sets the precast Box section property data for the specified frame
    'section property.

    <DispId(135)>
    Function SetPrecastBox(Name As String, MatProp As String, B As Double, D As Double, tf As Double, tfb As Double, tw As Double, twr As Double, Chamfer As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
End Interface
