' Declares the COM interface for creating, reading, renaming, importing and deleting frame section
' properties, with one Get and Set pair per section shape or stored data set. Each Set form takes
' its values by value and ends with optional Color, Notes and GUID. The matching Get form hands
' the same values back through ByRef parameters, and most Get forms also return a FileName. Every
' function returns an Integer and has a fixed dispatch ID. Names from Count, GetNameList or
' GetPropFileNameList feed the per-name members, and the SDShape property leads to
' cPropFrameSDShape for editing individual shapes.
Option Strict Off
Option Explicit On
''' <summary>
''' The Guid attribute fixes the identifier COM clients use to request this interface. A client
''' built against it relies on every existing member keeping its signature and dispatch ID under
''' this identifier.
''' </summary>
<System.Runtime.InteropServices.Guid("4b709189-bfb2-43df-aca6-2e6b9a6c0a32")> _
Public Interface cPropFrame
	
	
	'=================================
	' All the frame section property functions
	'=================================
		<System.Runtime.InteropServices.DispId(1)> Function ChangeName(  Name As String , NewName As String ) As Integer
	    ''' <summary>
	    ''' PropType is optional and defaults to Nothing (0, all types), so a call without it counts
	    ''' every kind of frame property. Late-bound callers find members by dispatch ID, not by
	    ''' position. A new member must take an ID unused anywhere in the interface, and an existing
	    ''' ID must never change.
	    ''' </summary>
	    <System.Runtime.InteropServices.DispId(2)> Function Count(Optional PropType As eFramePropType = Nothing) As Integer
		''' <summary>
		''' Delete and ChangeName act on a section by Name alone. Read the Integer each returns
		''' before relying on the name being gone or changed.
		''' </summary>
		<System.Runtime.InteropServices.DispId(3)> Function Delete(  Name As String ) As Integer
		''' <summary>
		''' Get forms write each value into the caller's variables through ByRef, so the caller
		''' supplies one variable per output. GetAngle, GetChannel, GetTee and GetTube share one
		''' parameter list: FileName, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID. Their Set forms
		''' likewise share one argument order without FileName.
		''' </summary>
		<System.Runtime.InteropServices.DispId(4)> Function GetAngle (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Returns the auto-select list as NumberItems plus the SectName array, together with
    ''' AutoStartSection. The aluminum and cold-formed variants (dispatch IDs 48 and 49) repeat this
    ''' signature exactly.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetAutoSelectSteel(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Returns the same fields, in the same order, as GetAngle.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> Function GetChannel(  Name As String , ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double , ByRef T2 As Double , ByRef Tf As Double , ByRef Tw As Double , ByRef Color As Integer , ByRef Notes As String , ByRef GUID As String ) As Integer
		''' <summary>
		''' A circle has only T3, so both its Get and Set forms omit T2, Tf and Tw.
		''' </summary>
		<System.Runtime.InteropServices.DispId(7)> Function GetCircle (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Unlike the shape getters, no FileName comes back; SectName is returned in its place. The
		''' three Fy values and the two plate groups follow in the order SetCoverPlatedI takes them:
		''' Tc, Bc, MatPropTop, then Tcb, Bcb, MatPropBot.
		''' </summary>
		<System.Runtime.InteropServices.DispId(8)> Function GetCoverPlatedI (Name As String, ByRef SectName As String, ByRef FyTopFlange As Double, ByRef FyWeb As Double, ByRef FyBotFlange As Double, ByRef Tc As Double, ByRef Bc As Double, ByRef MatPropTop As String, ByRef Tcb As Double, ByRef Bcb As Double, ByRef MatPropBot As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Adds Dis after Tw compared with GetAngle. GetDblChannel uses the identical list.
		''' </summary>
		<System.Runtime.InteropServices.DispId(9)> Function GetDblAngle (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		<System.Runtime.InteropServices.DispId(10)> Function GetDblChannel (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Returns the full list of section values that SetGeneral takes. GetGeneral_1 (dispatch ID
		''' 53) adds I23, EccV2 and EccV3. The two coexist under separate IDs, so callers bound to
		''' the shorter list keep working.
		''' </summary>
		<System.Runtime.InteropServices.DispId(11)> Function GetGeneral (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' T2b and Tfb follow T2, Tf and Tw. Dropping FileName from this output gives SetISection's
		''' argument order exactly.
		''' </summary>
		<System.Runtime.InteropServices.DispId(12)> Function GetISection (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Value is a ByRef array written by the call. SetModifiers takes an array of the same
		''' layout, so a read-modify-write cycle can pass it straight back.
		''' </summary>
		<System.Runtime.InteropServices.DispId(13)> Function GetModifiers (Name As String, ByRef Value() As Double) As Integer
		''' <summary>
		''' Returns NameInFile, FileName, MatProp and the section's eFramePropType. These correspond
		''' by name to the PropName, FileName and MatProp arguments of ImportProp.
		''' </summary>
		<System.Runtime.InteropServices.DispId(14)> Function GetNameInPropFile(Name As String, ByRef NameInFile As String, ByRef FileName As String, ByRef MatProp As String, ByRef PropType As eFramePropType) As Integer
		''' <summary>
		''' NumberNames and MyName come back together through ByRef. The optional PropType has the
		''' same all-types default as Count, so the two can be called with matching filters.
		''' </summary>
		<System.Runtime.InteropServices.DispId(15)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional PropType As eFramePropType = Nothing) As Integer
		''' <summary>
		''' Items come back as six arrays counted by NumberItems, where index k of StartSec, EndSec,
		''' MyLength, MyType, EI33 and EI22 belongs to the same item. Reordering one array without
		''' the others mixes items. EI33 and EI22 are Integer arrays, not Double.
		''' </summary>
		<System.Runtime.InteropServices.DispId(16)> Function GetNonPrismatic (Name As String, ByRef NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' A pipe has two dimensions, T3 and TW.
		''' </summary>
		<System.Runtime.InteropServices.DispId(17)> Function GetPipe (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef TW As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' FileName is passed by value here and names the file to list. MyName and MyPropType come
		''' back as ByRef arrays. The optional PropType filter defaults to Nothing (0, all types), as in
		''' Count.
		''' </summary>
		<System.Runtime.InteropServices.DispId(18)> Function GetPropFileNameList (FileName As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyPropType() As eFramePropType, Optional PropType As eFramePropType = Nothing) As Integer
		''' <summary>
		''' The rebar getters return no FileName, Color, Notes or GUID. SetRebarBeam takes the same
		''' nine arguments, including Name, with none optional.
		''' </summary>
		<System.Runtime.InteropServices.DispId(19)> Function GetRebarBeam (Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef CoverTop As Double, ByRef CoverBot As Double, ByRef TopLeftArea As Double, ByRef TopRightArea As Double, ByRef BotLeftArea As Double, ByRef BotRightArea As Double) As Integer
		''' <summary>
		''' Returns fourteen values after Name, ending with ToBeDesigned. SetRebarColumn takes them
		''' in the same order, and none is optional.
		''' </summary>
		<System.Runtime.InteropServices.DispId(20)> Function GetRebarColumn (Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef Pattern As Integer, ByRef ConfineType As Integer, ByRef Cover As Double, ByRef NumberCBars As Integer, ByRef NumberR3Bars As Integer, ByRef NumberR2Bars As Integer, ByRef RebarSize As String, ByRef TieSize As String, ByRef TieSpacingLongit As Double, ByRef Number2DirTieBars As Integer, ByRef Number3DirTieBars As Integer, ByRef ToBeDesigned As Boolean) As Integer
		''' <summary>
		''' A rectangle returns T3 and T2 only.
		''' </summary>
		<System.Runtime.InteropServices.DispId(21)> Function GetRectangle (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Returns section values for the named section without FileName or MatProp. GetSectProps_1
		''' (dispatch ID 59) adds I23, EccV2 and EccV3 in the same positions GetGeneral_1 adds them.
		''' </summary>
		<System.Runtime.InteropServices.DispId(23)> Function GetSectProps (Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double) As Integer
		<System.Runtime.InteropServices.DispId(24)> Function GetTee (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		<System.Runtime.InteropServices.DispId(25)> Function GetTube (Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
		''' <summary>
		''' Reports the section's eFramePropType through ByRef PropType. This lets a caller choose
		''' the matching shape-specific Get form before calling it.
		''' </summary>
		<System.Runtime.InteropServices.DispId(26)> Function GetTypeOAPI (	Name As String,  ByRef PropType As eFramePropType  ) As Integer
		''' <summary>
		''' MyType comes back as a plain Integer, not as an enum.
		''' </summary>
		<System.Runtime.InteropServices.DispId(27)> Function GetTypeRebar (Name As String, ByRef MyType As Integer) As Integer
		''' <summary>
		''' MatProp, FileName and PropName are passed by value. FileName is the same kind of
		''' argument GetPropFileNameList takes to list names. Color, Notes and GUID fall back to -1
		''' and empty strings when omitted.
		''' </summary>
		<System.Runtime.InteropServices.DispId(28)> Function ImportProp (Name As String, MatProp As String, FileName As String, PropName As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		''' <summary>
		''' Read-only property returning the cPropFrameSDShape interface. Its members take the same
		''' section Name used by GetSDSection and SetSDSection.
		''' </summary>
		<System.Runtime.InteropServices.DispId(29)> ReadOnly Property SDShape() As cPropFrameSDShape
		''' <summary>
		''' Set forms take each value by value. VB.NET writes the optional defaults into each
		''' early-bound call at compile time, so a changed default reaches such callers only after
		''' they are rebuilt.
		''' </summary>
		<System.Runtime.InteropServices.DispId(30)> Function SetAngle (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' NumberItems is passed by value and SectName by reference. AutoStartSection defaults to the
    ''' literal "Median" when omitted.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(31)> Function SetAutoSelectSteel(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(32)> Function SetChannel (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(33)> Function SetCircle (Name As String, MatProp As String, T3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		''' <summary>
		''' Takes SectName, the three Fy values and the two plate groups in the order
		''' GetCoverPlatedI returns them. Swapping the groups changes which values pair with
		''' MatPropTop and which with MatPropBot.
		''' </summary>
		<System.Runtime.InteropServices.DispId(34)> Function SetCoverPlatedI (Name As String, SectName As String, FyTopFlange As Double, FyWeb As Double, FyBotFlange As Double, Tc As Double, Bc As Double, MatPropTop As String, Tcb As Double, Bcb As Double, MatPropBot As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		''' <summary>
		''' Dis comes after Tw and before the optional arguments, exactly as in SetDblChannel.
		''' </summary>
		<System.Runtime.InteropServices.DispId(35)> Function SetDblAngle (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(36)> Function SetDblChannel (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		''' <summary>
		''' Fifteen values after Name are required and positional. SetGeneral_1 inserts I23 after
		''' I33 and appends EccV2 and EccV3 after R33. For example, S22 is the 11th argument here
		''' but the 12th in SetGeneral_1, so argument lists cannot be shared between the two.
		''' </summary>
		<System.Runtime.InteropServices.DispId(37)> Function SetGeneral (Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(38)> Function SetISection (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		''' <summary>
		''' Value is ByRef even in this Set form. Pass an array laid out as GetModifiers returns it.
		''' </summary>
		<System.Runtime.InteropServices.DispId(39)> Function SetModifiers (Name As String, ByRef Value() As Double) As Integer
		''' <summary>
		''' NumberItems is passed by value next to six ByRef arrays. Keep the arrays index-aligned
		''' as GetNonPrismatic returns them, so item k is StartSec(k), EndSec(k), MyLength(k),
		''' MyType(k), EI33(k) and EI22(k).
		''' </summary>
		<System.Runtime.InteropServices.DispId(40)> Function SetNonPrismatic (Name As String, NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(41)> Function SetPipe (Name As String, MatProp As String, T3 As Double, TW As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(42)> Function SetRebarBeam (Name As String, MatPropLong As String, MatPropConfine As String, CoverTop As Double, CoverBot As Double, TopLeftArea As Double, TopRightArea As Double, BotLeftArea As Double, BotRightArea As Double) As Integer
		<System.Runtime.InteropServices.DispId(43)> Function SetRebarColumn (Name As String, MatPropLong As String, MatPropConfine As String, Pattern As Integer, ConfineType As Integer, Cover As Double, NumberCBars As Integer, NumberR3Bars As Integer, NumberR2Bars As Integer, RebarSize As String, TieSize As String, TieSpacingLongit As Double, Number2DirTieBars As Integer, Number3DirTieBars As Integer, ToBeDesigned As Boolean) As Integer
		''' <summary>
		''' For example, SetRectangle("R1", mat, 20, 12) gets Color -1 and empty Notes and GUID from
		''' the defaults.
		''' </summary>
		<System.Runtime.InteropServices.DispId(44)> Function SetRectangle (Name As String, MatProp As String, T3 As Double, T2 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(46)> Function SetTee (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
		<System.Runtime.InteropServices.DispId(47)> Function SetTube (Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    
    ''' <summary>
    ''' Returns the section's shapes as NumberItems, ShapeName() and MyType(), plus MatProp,
    ''' DesignType, Color, Notes and GUID. Dispatch IDs 22 and 45 for this pair fill numbers the
    ''' earlier members skip, so placement in the source has no bearing on dispatch.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> Function GetSDSection(Name As String, ByRef MatProp As String, ByRef NumberItems As Integer, ByRef ShapeName() As String, ByRef MyType() As Integer, ByRef DesignType As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Only MatProp is required besides Name, and DesignType defaults to 0. This member takes no
    ''' shapes; those are set through the SDShape members.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(45)> Function SetSDSection(Name As String, MatProp As String, Optional DesignType As Integer = 0, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' GetMaterial and SetMaterial work on MatProp alone, without the other section values.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(88)> Function GetMaterial(Name As String, ByRef MatProp As String) As Integer
    <System.Runtime.InteropServices.DispId(89)> Function SetMaterial(Name As String, MatProp As String) As Integer
    <System.Runtime.InteropServices.DispId(48)> Function GetAutoSelectAluminum(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    <System.Runtime.InteropServices.DispId(49)> Function GetAutoSelectColdFormed(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' The cold-formed getters share FileName, MatProp, T3, T2, Thickness, Radius and LipDepth, and
    ''' GetColdHat repeats this list exactly.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(50)> Function GetColdC(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    <System.Runtime.InteropServices.DispId(51)> Function GetColdHat(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' GetColdZ adds LipAngle after LipDepth.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(52)> Function GetColdZ(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef LipAngle As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    <System.Runtime.InteropServices.DispId(53)> Function GetGeneral_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Three materials come first, in top flange, web, bottom flange order. They are followed by
    ''' the same six dimensions as GetISection, and no FileName is returned.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(54)> Function GetHybridISection(Name As String, ByRef MatPropTopFlange As String, ByRef MatPropWeb As String, ByRef MatPropBotFlange As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Material order here is web, top flange, bottom flange, unlike GetHybridISection, so
    ''' arguments cannot be copied between the two hybrid forms unchanged. Dimensions come as the
    ''' single array T.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(55)> Function GetHybridUSection(Name As String, ByRef WebMaterial As String, ByRef TopFlangeMaterial As String, ByRef BotFlangeMaterial As String, ByRef T() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' stype comes back as a String and Value as a Double. SetNotionalSize takes the same two.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(56)> Function GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer
    ''' <summary>
    ''' Dimensions come as arrays B and D. GetPrecastI_1 (dispatch ID 71) adds array T and scalar C,
    ''' and the two forms coexist under separate IDs.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(57)> Function GetPrecastI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    <System.Runtime.InteropServices.DispId(71)> Function GetPrecastI_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Same layout as GetPrecastI, with arrays B and D only.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(58)> Function GetPrecastU(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    <System.Runtime.InteropServices.DispId(59)> Function GetSectProps_1(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double) As Integer
    ''' <summary>
    ''' As with steel, AutoStartSection defaults to "Median". The three auto-select setters differ
    ''' only in name and dispatch ID.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(60)> Function SetAutoSelectAluminum(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(61)> Function SetAutoSelectColdFormed(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(62)> Function SetColdC(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(63)> Function SetColdHat(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' LipAngle is required and comes after LipDepth, so SetColdZ cannot share an argument list
    ''' with SetColdC or SetColdHat.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(64)> Function SetColdZ(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, LipAngle As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(65)> Function SetGeneral_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, I23 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, EccV2 As Double, EccV3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(66)> Function SetHybridISection(Name As String, MatPropTopFlange As String, MatPropWeb As String, MatPropBotFlange As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' T is a required ByRef array. The materials come in web, top, bottom order, matching
    ''' GetHybridUSection.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(67)> Function SetHybridUSection(Name As String, WebMaterial As String, TopFlangeMaterial As String, BotFlangeMaterial As String, ByRef T() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(68)> Function SetNotionalSize(Name As String, stype As String, Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(69)> Function SetPrecastI(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' C is a ByRef scalar here. Given a literal, VB passes a temporary; given a variable, the call
    ''' can write back to it.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(72)> Function SetPrecastI_1(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    <System.Runtime.InteropServices.DispId(70)> Function SetPrecastU(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
    ''' <summary>
    ''' A trapezoid adds T2b after T2. Its Get and Set forms use dispatch IDs 73 and 74.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(73)> Function GetTrapezoidal(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' All three dimensions are required, and only Color, Notes and GUID are optional.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(74)> Function SetTrapezoidal(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer
	
End Interface
