''' <summary>
''' Forwards every member of the cPropFrame interface to a wrapped inner object, so a caller holding
''' a cPropFrame reference reaches the inner implementation through this class. Each method passes
''' its arguments, in the same order, to the same-named member of ObjInner, which comes from the
''' cWrapper base. It returns that call's integer result unchanged. ByRef parameters are handed
''' straight on, so values the inner call writes back land in the caller's own variables. The only
''' state of its own is the SDShape wrapper, which each constructor builds right after the base
''' constructor has run.
''' </summary>
Friend Class wPropFrame
    Inherits cWrapper(Of cPropFrame)
    Implements cPropFrame

    ''' <summary>
    ''' Backs the SDShape property. Within this class only the two constructors assign it, so every
    ''' read of SDShape returns the same instance for the life of this object. What it wraps depends
    ''' on the constructor that ran: either the inner object's own SDShape or a new wrapper built
    ''' from the same channel name.
    ''' </summary>
    Private m_SDShape As wPropFrameSDShape
    ''' <summary>
    ''' Each interface member is declared Private, so it can be called only through a cPropFrame
    ''' reference and not through a wPropFrame one. Both names are forwarded untouched. The wrapper
    ''' checks neither whether Name exists nor whether NewName is free, and it hands back the inner
    ''' integer result as is.
    ''' </summary>
    Private Function cPropFrame_ChangeName(Name As String, NewName As String) As Integer Implements cPropFrame.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    ''' <summary>
    ''' When a caller omits PropType through the interface, the default on the interface declaration
    ''' is the one used. The default of 0 written here would apply only to calls made from inside
    ''' this class, and this class makes none. The value received is forwarded as is.
    ''' </summary>
    Private Function cPropFrame_Count(Optional ByVal PropType As eFramePropType = 0) As Integer Implements cPropFrame.Count
        Return ObjInner.Count(PropType)
    End Function
    ''' <summary>
    ''' This wrapper keeps no list or cache of names. Its only field is m_SDShape, so nothing here
    ''' needs updating after a deletion succeeds or fails.
    ''' </summary>
    Private Function cPropFrame_Delete(Name As String) As Integer Implements cPropFrame.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' The getters share one pattern. Name is the only by-value input and acts as the key, and
    ''' every other parameter is ByRef so the inner call can fill it. The wrapper neither reads nor
    ''' changes these variables before or after the call, so the caller sees exactly what the inner
    ''' member wrote.
    ''' </summary>
    Private Function cPropFrame_GetAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAngle
        Return ObjInner.GetAngle(Name, FileName, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' NumberItems and SectName are both outputs. The wrapper does not size or allocate SectName,
    ''' so the array the caller ends up with is whatever the inner call assigns.
    ''' </summary>
    Private Function cPropFrame_GetAutoSelectSteel(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectSteel
        Return ObjInner.GetAutoSelectSteel(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same parameter list and order as GetAngle. Forwarding is positional and T3, T2, Tf and Tw
    ''' are all Double, so swapping any two of them here would compile and silently mix the values.
    ''' </summary>
    Private Function cPropFrame_GetChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetChannel
        Return ObjInner.GetChannel(Name, FileName, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Returns a single dimension, T3, where the rectangular shapes also return T2. The remaining
    ''' outputs follow the shared FileName, MatProp, Color, Notes, GUID layout.
    ''' </summary>
    Private Function cPropFrame_GetCircle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetCircle
        Return ObjInner.GetCircle(Name, FileName, MatProp, T3, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Has no FileName or single MatProp output. It returns SectName plus separate MatPropTop and
    ''' MatPropBot names, interleaved with Double outputs. That interleaving makes the argument
    ''' order especially easy to get wrong when editing.
    ''' </summary>
    Private Function cPropFrame_GetCoverPlatedI(Name As String, ByRef SectName As String, ByRef FyTopFlange As Double, ByRef FyWeb As Double, ByRef FyBotFlange As Double, ByRef Tc As Double, ByRef Bc As Double, ByRef MatPropTop As String, ByRef Tcb As Double, ByRef Bcb As Double, ByRef MatPropBot As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetCoverPlatedI
        Return ObjInner.GetCoverPlatedI(Name, SectName, FyTopFlange, FyWeb, FyBotFlange, Tc, Bc, MatPropTop, Tcb, Bcb, MatPropBot, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Matches GetAngle except that Dis is inserted between Tw and Color. The inner member must
    ''' take it in that same position.
    ''' </summary>
    Private Function cPropFrame_GetDblAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblAngle
        Return ObjInner.GetDblAngle(Name, FileName, MatProp, T3, T2, Tf, Tw, Dis, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Mirrors GetDblAngle argument for argument, including Dis before Color.
    ''' </summary>
    Private Function cPropFrame_GetDblChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblChannel
        Return ObjInner.GetDblChannel(Name, FileName, MatProp, T3, T2, Tf, Tw, Dis, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Forwards twenty arguments in order. GetGeneral_1 is the separate, wider form that adds I23
    ''' after I33 and EccV2 and EccV3 after R33. The two forward to differently named inner members,
    ''' so editing one leaves the other untouched.
    ''' </summary>
    Private Function cPropFrame_GetGeneral(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetGeneral
        Return ObjInner.GetGeneral(Name, FileName, MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' T2b and Tfb follow Tw. GetHybridISection carries the same six Doubles in the same order but
    ''' replaces FileName and MatProp with three material names.
    ''' </summary>
    Private Function cPropFrame_GetISection(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetISection
        Return ObjInner.GetISection(Name, FileName, MatProp, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' One String output and no geometry.
    ''' </summary>
    Private Function cPropFrame_GetMaterial(Name As String, ByRef MatProp As String) As Integer Implements cPropFrame.GetMaterial
        Return ObjInner.GetMaterial(Name, MatProp)
    End Function
    ''' <summary>
    ''' Value is passed by reference, so the caller's array variable itself goes to the inner call.
    ''' If that call assigns a new array, the caller receives the new one, not just changed
    ''' elements.
    ''' </summary>
    Private Function cPropFrame_GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropFrame.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function
    ''' <summary>
    ''' Name is the key. NameInFile, FileName, MatProp and the eFramePropType PropType all come back
    ''' through ByRef.
    ''' </summary>
    Private Function cPropFrame_GetNameInPropFile(Name As String, ByRef NameInFile As String, ByRef FileName As String, ByRef MatProp As String, ByRef PropType As eFramePropType) As Integer Implements cPropFrame.GetNameInPropFile
        Return ObjInner.GetNameInPropFile(Name, NameInFile, FileName, MatProp, PropType)
    End Function
    ''' <summary>
    ''' PropType comes last, after the two outputs, because VB requires optional parameters to
    ''' follow all required ones. The same layout appears in Count and GetPropFileNameList.
    ''' </summary>
    Private Function cPropFrame_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal PropType As eFramePropType = 0) As Integer Implements cPropFrame.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, PropType)
    End Function
    ''' <summary>
    ''' Returns a count and six parallel arrays, two of them String, one Double and three Integer.
    ''' They are forwarded without being compared to each other in length.
    ''' </summary>
    Private Function cPropFrame_GetNonPrismatic(Name As String, ByRef NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetNonPrismatic
        Return ObjInner.GetNonPrismatic(Name, NumberItems, StartSec, EndSec, MyLength, MyType, EI33, EI22, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' TW here and Tw elsewhere are the same identifier to VB, which ignores case. Only the
    ''' spelling differs.
    ''' </summary>
    Private Function cPropFrame_GetPipe(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef TW As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPipe
        Return ObjInner.GetPipe(Name, FileName, MatProp, T3, TW, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Unlike the other getters, a file name is the by-value key and comes first. MyName and
    ''' MyPropType are parallel outputs, and the optional PropType filter sits at the end.
    ''' </summary>
    Private Function cPropFrame_GetPropFileNameList(FileName As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyPropType() As eFramePropType, Optional ByVal PropType As eFramePropType = 0) As Integer Implements cPropFrame.GetPropFileNameList
        Return ObjInner.GetPropFileNameList(FileName, NumberNames, MyName, MyPropType, PropType)
    End Function
    ''' <summary>
    ''' Unlike the shape getters, this returns no FileName, Color, Notes or GUID. All eight outputs
    ''' after Name are material names, covers or areas.
    ''' </summary>
    Private Function cPropFrame_GetRebarBeam(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef CoverTop As Double, ByRef CoverBot As Double, ByRef TopLeftArea As Double, ByRef TopRightArea As Double, ByRef BotLeftArea As Double, ByRef BotRightArea As Double) As Integer Implements cPropFrame.GetRebarBeam
        Return ObjInner.GetRebarBeam(Name, MatPropLong, MatPropConfine, CoverTop, CoverBot, TopLeftArea, TopRightArea, BotLeftArea, BotRightArea)
    End Function
    ''' <summary>
    ''' Fourteen outputs of four types, ending with the Boolean ToBeDesigned. Because Integer
    ''' outputs sit next to Double ones, a reordering mistake may compile through widening only in
    ''' one direction, so match the inner order exactly.
    ''' </summary>
    Private Function cPropFrame_GetRebarColumn(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef Pattern As Integer, ByRef ConfineType As Integer, ByRef Cover As Double, ByRef NumberCBars As Integer, ByRef NumberR3Bars As Integer, ByRef NumberR2Bars As Integer, ByRef RebarSize As String, ByRef TieSize As String, ByRef TieSpacingLongit As Double, ByRef Number2DirTieBars As Integer, ByRef Number3DirTieBars As Integer, ByRef ToBeDesigned As Boolean) As Integer Implements cPropFrame.GetRebarColumn
        Return ObjInner.GetRebarColumn(Name, MatPropLong, MatPropConfine, Pattern, ConfineType, Cover, NumberCBars, NumberR3Bars, NumberR2Bars, RebarSize, TieSize, TieSpacingLongit, Number2DirTieBars, Number3DirTieBars, ToBeDesigned)
    End Function
    Private Function cPropFrame_GetRectangle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetRectangle
        Return ObjInner.GetRectangle(Name, FileName, MatProp, T3, T2, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Returns the same twelve Double section outputs as GetGeneral, without the file, material,
    ''' dimension and metadata fields. GetSectProps_1 is the wider form that adds I23, EccV2 and
    ''' EccV3.
    ''' </summary>
    Private Function cPropFrame_GetSectProps(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double) As Integer Implements cPropFrame.GetSectProps
        Return ObjInner.GetSectProps(Name, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33)
    End Function
    Private Function cPropFrame_GetTee(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTee
        Return ObjInner.GetTee(Name, FileName, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_GetTube(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTube
        Return ObjInner.GetTube(Name, FileName, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' PropType is returned as an eFramePropType value, the same enum that Count and GetNameList
    ''' accept as a filter.
    ''' </summary>
    Private Function cPropFrame_GetTypeOAPI(Name As String, ByRef PropType As eFramePropType) As Integer Implements cPropFrame.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, PropType)
    End Function
    Private Function cPropFrame_GetTypeRebar(Name As String, ByRef MyType As Integer) As Integer Implements cPropFrame.GetTypeRebar
        Return ObjInner.GetTypeRebar(Name, MyType)
    End Function
    ''' <summary>
    ''' Color, Notes and GUID are always passed on explicitly, so any defaults the inner member
    ''' declares never take effect. The values come either from the caller or from the interface
    ''' defaults when the caller omits them.
    ''' </summary>
    Private Function cPropFrame_ImportProp(Name As String, MatProp As String, FileName As String, PropName As String, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.ImportProp
        Return ObjInner.ImportProp(Name, MatProp, FileName, PropName, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Returns the field set in the constructor rather than reading ObjInner.SDShape on each
    ''' access. With the channel-name constructor, ObjInner.SDShape is never read at all.
    ''' </summary>
    Private ReadOnly Property cPropFrame_SDShape As cPropFrameSDShape Implements cPropFrame.SDShape
        Get
            Return m_SDShape
        End Get
    End Property
    ''' <summary>
    ''' Setters mirror the getters with by-value inputs and no FileName. The geometry comes first,
    ''' then the optional Color, Notes and GUID with defaults of -1, "" and "".
    ''' </summary>
    Private Function cPropFrame_SetAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetAngle
        Return ObjInner.SetAngle(Name, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' NumberItems is by value while SectName stays ByRef, matching the interface declaration.
    ''' AutoStartSection defaults to "Median" here and is forwarded as received.
    ''' </summary>
    Private Function cPropFrame_SetAutoSelectSteel(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional ByVal AutoStartSection As String = "Median", Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectSteel
        Return ObjInner.SetAutoSelectSteel(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    Private Function cPropFrame_SetChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetChannel
        Return ObjInner.SetChannel(Name, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Takes only T3 as geometry, matching GetCircle.
    ''' </summary>
    Private Function cPropFrame_SetCircle(Name As String, MatProp As String, T3 As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetCircle
        Return ObjInner.SetCircle(Name, MatProp, T3, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' SectName names an existing section and is passed by value. The eleven inputs that follow
    ''' must keep the same interleaved String and Double order as the inner member.
    ''' </summary>
    Private Function cPropFrame_SetCoverPlatedI(Name As String, SectName As String, FyTopFlange As Double, FyWeb As Double, FyBotFlange As Double, Tc As Double, Bc As Double, MatPropTop As String, Tcb As Double, Bcb As Double, MatPropBot As String, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetCoverPlatedI
        Return ObjInner.SetCoverPlatedI(Name, SectName, FyTopFlange, FyWeb, FyBotFlange, Tc, Bc, MatPropTop, Tcb, Bcb, MatPropBot, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Dis comes just before the optional parameters, as in GetDblAngle.
    ''' </summary>
    Private Function cPropFrame_SetDblAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetDblAngle
        Return ObjInner.SetDblAngle(Name, MatProp, T3, T2, Tf, Tw, Dis, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetDblChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetDblChannel
        Return ObjInner.SetDblChannel(Name, MatProp, T3, T2, Tf, Tw, Dis, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' The narrower general setter. SetGeneral_1 adds I23, EccV2 and EccV3 at the same positions as
    ''' GetGeneral_1.
    ''' </summary>
    Private Function cPropFrame_SetGeneral(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetGeneral
        Return ObjInner.SetGeneral(Name, MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetISection(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetISection
        Return ObjInner.SetISection(Name, MatProp, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetMaterial(Name As String, MatProp As String) As Integer Implements cPropFrame.SetMaterial
        Return ObjInner.SetMaterial(Name, MatProp)
    End Function
    ''' <summary>
    ''' Value is ByRef even on a setter because Implements requires each parameter's ByVal or ByRef
    ''' to match the interface member.
    ''' </summary>
    Private Function cPropFrame_SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropFrame.SetModifiers
        Return ObjInner.SetModifiers(Name, Value)
    End Function
    ''' <summary>
    ''' NumberItems is by value, and the six arrays are ByRef to match the interface. As with the
    ''' getter, the count and the arrays are not checked against each other here.
    ''' </summary>
    Private Function cPropFrame_SetNonPrismatic(Name As String, NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetNonPrismatic
        Return ObjInner.SetNonPrismatic(Name, NumberItems, StartSec, EndSec, MyLength, MyType, EI33, EI22, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetPipe(Name As String, MatProp As String, T3 As Double, TW As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetPipe
        Return ObjInner.SetPipe(Name, MatProp, T3, TW, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' The rebar setters declare no optional parameters, so every argument, including all four
    ''' areas, must be supplied.
    ''' </summary>
    Private Function cPropFrame_SetRebarBeam(Name As String, MatPropLong As String, MatPropConfine As String, CoverTop As Double, CoverBot As Double, TopLeftArea As Double, TopRightArea As Double, BotLeftArea As Double, BotRightArea As Double) As Integer Implements cPropFrame.SetRebarBeam
        Return ObjInner.SetRebarBeam(Name, MatPropLong, MatPropConfine, CoverTop, CoverBot, TopLeftArea, TopRightArea, BotLeftArea, BotRightArea)
    End Function
    ''' <summary>
    ''' Fourteen required inputs, forwarded in the same order GetRebarColumn returns them.
    ''' </summary>
    Private Function cPropFrame_SetRebarColumn(Name As String, MatPropLong As String, MatPropConfine As String, Pattern As Integer, ConfineType As Integer, Cover As Double, NumberCBars As Integer, NumberR3Bars As Integer, NumberR2Bars As Integer, RebarSize As String, TieSize As String, TieSpacingLongit As Double, Number2DirTieBars As Integer, Number3DirTieBars As Integer, ToBeDesigned As Boolean) As Integer Implements cPropFrame.SetRebarColumn
        Return ObjInner.SetRebarColumn(Name, MatPropLong, MatPropConfine, Pattern, ConfineType, Cover, NumberCBars, NumberR3Bars, NumberR2Bars, RebarSize, TieSize, TieSpacingLongit, Number2DirTieBars, Number3DirTieBars, ToBeDesigned)
    End Function
    ''' <summary>
    ''' Takes two dimensions, T3 then T2, before the optional metadata.
    ''' </summary>
    Private Function cPropFrame_SetRectangle(Name As String, MatProp As String, T3 As Double, T2 As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetRectangle
        Return ObjInner.SetRectangle(Name, MatProp, T3, T2, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetTee(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetTee
        Return ObjInner.SetTee(Name, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetTube(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetTube
        Return ObjInner.SetTube(Name, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
    End Function


    ''' <summary>
    ''' NumberItems sizes the parallel ShapeName and MyType output arrays. DesignType comes back as
    ''' a plain Integer rather than an enum.
    ''' </summary>
    Private Function cPropFrame_GetSDSection(Name As String, ByRef MatProp As String, ByRef NumberItems As Integer, ByRef ShapeName() As String, ByRef MyType() As Integer, ByRef DesignType As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetSDSection
        Return ObjInner.GetSDSection(Name, MatProp, NumberItems, ShapeName, MyType, DesignType, Color, Notes, GUID)
    End Function

    ''' <summary>
    ''' Takes no shape arrays, unlike GetSDSection, which returns them. DesignType is optional with
    ''' a default of 0 and is forwarded as received.
    ''' </summary>
    Private Function cPropFrame_SetSDSection(Name As String, MatProp As String, Optional ByVal DesignType As Integer = 0, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetSDSection
        Return ObjInner.SetSDSection(Name, MatProp, DesignType, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' T2b is the extra dimension compared with GetRectangle and follows T2.
    ''' </summary>
    Private Function cPropFrame_GetTrapezoidal(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTrapezoidal
        Return ObjInner.GetTrapezoidal(Name, FileName, MatProp, T3, T2, T2b, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Mirrors GetTrapezoidal, with T3, T2 and T2b in the same order.
    ''' </summary>
    Private Function cPropFrame_SetTrapezoidal(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetTrapezoidal
        Return ObjInner.SetTrapezoidal(Name, MatProp, T3, T2, T2b, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same parameter layout as GetAutoSelectSteel, forwarded to a separate inner member.
    ''' </summary>
    Private Function cPropFrame_GetAutoSelectAluminum(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectAluminum
        Return ObjInner.GetAutoSelectAluminum(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same layout again, so these three auto-select getters differ only in which inner member they
    ''' reach.
    ''' </summary>
    Private Function cPropFrame_GetAutoSelectColdFormed(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectColdFormed
        Return ObjInner.GetAutoSelectColdFormed(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    ''' <summary>
    ''' Cold-formed shapes add Thickness, Radius and LipDepth after T3 and T2.
    ''' </summary>
    Private Function cPropFrame_GetColdC(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdC
        Return ObjInner.GetColdC(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Identical parameter list to GetColdC.
    ''' </summary>
    Private Function cPropFrame_GetColdHat(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdHat
        Return ObjInner.GetColdHat(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Adds LipAngle after LipDepth, the one difference from GetColdC and GetColdHat.
    ''' </summary>
    Private Function cPropFrame_GetColdZ(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef LipAngle As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdZ
        Return ObjInner.GetColdZ(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, LipAngle, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Twenty-three arguments. I23 sits between I33 and S22, and EccV2 and EccV3 sit between R33
    ''' and Color, so inserting anything elsewhere shifts every later Double.
    ''' </summary>
    Private Function cPropFrame_GetGeneral_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetGeneral_1
        Return ObjInner.GetGeneral_1(Name, FileName, MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Three separate material names replace FileName and MatProp, and the dimension outputs keep
    ''' GetISection's order.
    ''' </summary>
    Private Function cPropFrame_GetHybridISection(Name As String, ByRef MatPropTopFlange As String, ByRef MatPropWeb As String, ByRef MatPropBotFlange As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetHybridISection
        Return ObjInner.GetHybridISection(Name, MatPropTopFlange, MatPropWeb, MatPropBotFlange, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' The dimensions come back as one Double array T rather than separate scalars, and the web
    ''' material name comes first.
    ''' </summary>
    Private Function cPropFrame_GetHybridUSection(Name As String, ByRef WebMaterial As String, ByRef TopFlangeMaterial As String, ByRef BotFlangeMaterial As String, ByRef T() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetHybridUSection
        Return ObjInner.GetHybridUSection(Name, WebMaterial, TopFlangeMaterial, BotFlangeMaterial, T, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' stype is a String and Value is a Double. Both are returned by reference.
    ''' </summary>
    Private Function cPropFrame_GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer Implements cPropFrame.GetNotionalSize
        Return ObjInner.GetNotionalSize(Name, stype, Value)
    End Function
    ''' <summary>
    ''' Dimensions come back as two arrays, B and D.
    ''' </summary>
    Private Function cPropFrame_GetPrecastI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastI
        Return ObjInner.GetPrecastI(Name, FileName, MatProp, B, D, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Adds a third array, T, and a scalar, C, to the GetPrecastI outputs.
    ''' </summary>
    Private Function cPropFrame_GetPrecastI_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastI_1
        Return ObjInner.GetPrecastI_1(Name, FileName, MatProp, B, D, T, C, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Same shape of outputs as GetPrecastI, forwarded to a separate inner member.
    ''' </summary>
    Private Function cPropFrame_GetPrecastU(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastU
        Return ObjInner.GetPrecastU(Name, FileName, MatProp, B, D, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' The wider section-property getter, with I23 after I33 and EccV2 and EccV3 at the end.
    ''' </summary>
    Private Function cPropFrame_GetSectProps_1(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double) As Integer Implements cPropFrame.GetSectProps_1
        Return ObjInner.GetSectProps_1(Name, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3)
    End Function
    ''' <summary>
    ''' Same layout and "Median" default as SetAutoSelectSteel.
    ''' </summary>
    Private Function cPropFrame_SetAutoSelectAluminum(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional ByVal AutoStartSection As String = "Median", Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectAluminum
        Return ObjInner.SetAutoSelectAluminum(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    Private Function cPropFrame_SetAutoSelectColdFormed(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional ByVal AutoStartSection As String = "Median", Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectColdFormed
        Return ObjInner.SetAutoSelectColdFormed(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
    End Function
    ''' <summary>
    ''' Cold-formed setters take the same inputs as their getters, minus FileName, followed by the
    ''' optional metadata.
    ''' </summary>
    Private Function cPropFrame_SetColdC(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetColdC
        Return ObjInner.SetColdC(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetColdHat(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetColdHat
        Return ObjInner.SetColdHat(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' LipAngle comes after LipDepth, as in GetColdZ.
    ''' </summary>
    Private Function cPropFrame_SetColdZ(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, LipAngle As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetColdZ
        Return ObjInner.SetColdZ(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, LipAngle, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Mirrors GetGeneral_1 as by-value inputs, keeping I23, EccV2 and EccV3 in the same positions.
    ''' </summary>
    Private Function cPropFrame_SetGeneral_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, I23 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, EccV2 As Double, EccV3 As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetGeneral_1
        Return ObjInner.SetGeneral_1(Name, MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetHybridISection(Name As String, MatPropTopFlange As String, MatPropWeb As String, MatPropBotFlange As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetHybridISection
        Return ObjInner.SetHybridISection(Name, MatPropTopFlange, MatPropWeb, MatPropBotFlange, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' T is ByRef even though it is an input, because Implements requires the interface's passing
    ''' mechanism to be matched.
    ''' </summary>
    Private Function cPropFrame_SetHybridUSection(Name As String, WebMaterial As String, TopFlangeMaterial As String, BotFlangeMaterial As String, ByRef T() As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetHybridUSection
        Return ObjInner.SetHybridUSection(Name, WebMaterial, TopFlangeMaterial, BotFlangeMaterial, T, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' Both the type string and the value are plain inputs here.
    ''' </summary>
    Private Function cPropFrame_SetNotionalSize(Name As String, stype As String, Value As Double) As Integer Implements cPropFrame.SetNotionalSize
        Return ObjInner.SetNotionalSize(Name, stype, Value)
    End Function
    ''' <summary>
    ''' B and D are ByRef arrays to match the interface.
    ''' </summary>
    Private Function cPropFrame_SetPrecastI(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetPrecastI
        Return ObjInner.SetPrecastI(Name, MatProp, B, D, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' C is a ByRef Double scalar on this setter, matching the interface, so the inner call
    ''' receives the caller's variable rather than a copy.
    ''' </summary>
    Private Function cPropFrame_SetPrecastI_1(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetPrecastI_1
        Return ObjInner.SetPrecastI_1(Name, MatProp, B, D, T, C, Color, Notes, GUID)
    End Function
    Private Function cPropFrame_SetPrecastU(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropFrame.SetPrecastU
        Return ObjInner.SetPrecastU(Name, MatProp, B, D, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' MyBase.New must be the first statement, so ObjInner is already set when its SDShape is read
    ''' to build the nested wrapper. Whatever ObjInner.SDShape returns is wrapped as is.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object)
        MyBase.New(innerObject)
        Me.m_SDShape = New wPropFrameSDShape(ObjInner.SDShape)
    End Sub
    ''' <summary>
    ''' The base is initialised from the channel name, and the nested SDShape wrapper is built from
    ''' the same name rather than from ObjInner. Changing either call to use a different name would
    ''' make the two wrappers disagree.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        Me.m_SDShape = New wPropFrameSDShape(channelName)
    End Sub
End Class
