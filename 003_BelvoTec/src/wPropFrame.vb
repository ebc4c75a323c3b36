''' <summary>
''' Implements cPropFrame by passing each call to the inner object that cWrapper exposes as
''' ObjInner, and returns that call's Integer result unchanged. Arguments, including ByRef outputs
''' and arrays, go through in the order they arrive, so values the inner call writes reach the
''' caller. Some members first call CheckVersionMethod with five numbers specific to that member.
''' When it reports True, they return -99 and never touch the inner object. The SDShape property
''' builds one wPropFrameSDShape over the inner object's SDShape on first read and returns that same
''' instance afterwards. A new instance takes the inner object and a version number and passes both
''' straight to cWrapper.
''' </summary>
Friend Class wPropFrame
	Inherits cWrapper(Of cPropFrame)
	Implements cPropFrame

#Region "cPropFrame Wrappers"
	''' <summary>
	''' Renaming is left entirely to the inner object. The wrapper does not check that Name exists
	''' or that NewName is free, and whatever integer the inner call returns reaches the caller as
	''' is.
	''' </summary>
	Private Function cPropFrame_ChangeName(Name As String, NewName As String) As Integer Implements cPropFrame.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function

	''' <summary>
	''' The 0 default is declared on this Private member, but callers can only reach it through
	''' cPropFrame, so Visual Basic substitutes the default from cPropFrame's declaration at the
	''' call site. The value that arrives is then passed on explicitly, so the inner Count's own
	''' default is never used.
	''' </summary>
	Private Function cPropFrame_Count(Optional PropType As eFramePropType = 0) As Integer Implements cPropFrame.Count
		Return ObjInner.Count(PropType)
	End Function

	''' <summary>
	''' Deletion goes straight to the inner object. No field here is keyed by Name, so nothing in
	''' the wrapper needs clearing after a delete.
	''' </summary>
	Private Function cPropFrame_Delete(Name As String) As Integer Implements cPropFrame.Delete
		Return ObjInner.Delete(Name)
	End Function

	''' <summary>
	''' Name is the only input. The other nine parameters are ByRef and are passed on in place, so
	''' anything the inner GetAngle assigns to them is what the caller reads afterwards. Values the
	''' caller put in them beforehand are not reset here.
	''' </summary>
	Private Function cPropFrame_GetAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAngle
		Return ObjInner.GetAngle(Name,  FileName,  MatProp, T3, T2, Tf, Tw,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' SectName is a ByRef array, so the inner call may hand back a different array object along
	''' with NumberItems. The wrapper does not check that the count matches the array length.
	''' </summary>
	Private Function cPropFrame_GetAutoSelectSteel(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectSteel
		Return ObjInner.GetAutoSelectSteel(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' The outputs match GetAngle and are forwarded by position. T3, T2, Tf and Tw are all Double,
	''' so swapping any two in the inner call would still compile but return wrong values.
	''' </summary>
	Private Function cPropFrame_GetChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetChannel
		Return ObjInner.GetChannel(Name,  FileName,  MatProp, T3, T2, Tf, Tw,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Only one dimension, T3, comes back, along with the file, material, color, notes and GUID
	''' outputs.
	''' </summary>
	Private Function cPropFrame_GetCircle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetCircle
		Return ObjInner.GetCircle(Name,  FileName,  MatProp, T3,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' There is no FileName output. SectName is returned instead, followed by three Fy values and
	''' then two groups (Tc, Bc, MatPropTop and Tcb, Bcb, MatPropBot), in the order the interface
	''' declares them.
	''' </summary>
	Private Function cPropFrame_GetCoverPlatedI(Name As String, ByRef SectName As String, ByRef FyTopFlange As Double, ByRef FyWeb As Double, ByRef FyBotFlange As Double, ByRef Tc As Double, ByRef Bc As Double, ByRef MatPropTop As String, ByRef Tcb As Double, ByRef Bcb As Double, ByRef MatPropBot As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetCoverPlatedI
		Return ObjInner.GetCoverPlatedI(Name,  SectName, FyTopFlange, FyWeb, FyBotFlange, Tc, Bc,  MatPropTop, Tcb, Bcb,  MatPropBot,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Adds Dis to GetAngle's outputs. Dis sits between Tw and Color in the inner call too, which
	''' keeps every Double in its matching slot.
	''' </summary>
	Private Function cPropFrame_GetDblAngle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblAngle
		Return ObjInner.GetDblAngle(Name,  FileName,  MatProp, T3, T2, Tf, Tw, Dis,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Same parameter list as GetDblAngle. Each output goes to the inner GetDblChannel without any
	''' conversion.
	''' </summary>
	Private Function cPropFrame_GetDblChannel(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblChannel
		Return ObjInner.GetDblChannel(Name,  FileName,  MatProp, T3, T2, Tf, Tw, Dis,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Fourteen Double outputs follow FileName and MatProp. Since they share one type, only their
	''' order (T3, T2, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33) keeps each
	''' value in its slot.
	''' </summary>
	Private Function cPropFrame_GetGeneral(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetGeneral
		Return ObjInner.GetGeneral(Name,  FileName,  MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Extends GetGeneral with I23 between I33 and S22, and with EccV2 and EccV3 after R33. All
	''' outputs stay untouched when the check below stops the call.
	''' </summary>
	Private Function cPropFrame_GetGeneral_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetGeneral_1
		' The inner call runs only when CheckVersionMethod returns False for 0, 0, 0, 1.03, 1.03.
		' For example, False becomes True under Not, so the inner GetGeneral_1 runs and its result
		' is returned at once; True skips the block.
		If (Not CheckVersionMethod(0, 0, 0, 1.03, 1.03)) Then
			Return ObjInner.GetGeneral_1(Name,  FileName,  MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3,  Color,  Notes,  GUID)
		End If
		' Reached only when the check blocked the call. -99 is returned in place of any inner
		' result, and this method writes none of the ByRef outputs.
		Return -99
	End Function

	''' <summary>
	''' T2b and Tfb follow Tw as two more Double outputs, in that order.
	''' </summary>
	Private Function cPropFrame_GetISection(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetISection
		Return ObjInner.GetISection(Name,  FileName,  MatProp, T3, T2, Tf, Tw, T2b, Tfb,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' MatProp is the only output. It is passed ByRef so the inner assignment reaches the caller.
	''' </summary>
	Private Function cPropFrame_GetMaterial(Name As String, ByRef MatProp As String) As Integer Implements cPropFrame.GetMaterial
		Return ObjInner.GetMaterial(Name,  MatProp)
	End Function

	''' <summary>
	''' Value is a ByRef array, so the inner call may fill the caller's array or replace it. The
	''' wrapper neither sizes it before the call nor checks its length afterwards.
	''' </summary>
	Private Function cPropFrame_GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropFrame.GetModifiers
		Return ObjInner.GetModifiers(Name, Value)
	End Function

	''' <summary>
	''' Four outputs come back from the inner call, one of them PropType as an eFramePropType.
	''' Nothing converts between the enum and an integer here.
	''' </summary>
	Private Function cPropFrame_GetNameInPropFile(Name As String, ByRef NameInFile As String, ByRef FileName As String, ByRef MatProp As String, ByRef PropType As eFramePropType) As Integer Implements cPropFrame.GetNameInPropFile
		Return ObjInner.GetNameInPropFile(Name,  NameInFile,  FileName,  MatProp,  PropType)
	End Function

	''' <summary>
	''' The optional PropType is forwarded as received. NumberNames and MyName come back through
	''' ByRef, and an empty result is whatever the inner call produces.
	''' </summary>
	Private Function cPropFrame_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional PropType As eFramePropType = 0) As Integer Implements cPropFrame.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName, PropType)
	End Function

	''' <summary>
	''' Six ByRef arrays (StartSec, EndSec, MyLength, MyType, EI33, EI22) come back with
	''' NumberItems. The wrapper keeps no count of its own, so any agreement between them rests with
	''' the inner call.
	''' </summary>
	Private Function cPropFrame_GetNonPrismatic(Name As String, ByRef NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetNonPrismatic
		Return ObjInner.GetNonPrismatic(Name, NumberItems, StartSec, EndSec, MyLength, MyType, EI33, EI22,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' TW differs only in case from the Tw used elsewhere. Visual Basic ignores case in names, so
	''' positional forwarding is unaffected.
	''' </summary>
	Private Function cPropFrame_GetPipe(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef TW As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPipe
		Return ObjInner.GetPipe(Name,  FileName,  MatProp, T3, TW,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' FileName is an input here, not an output. MyPropType comes back as an eFramePropType array
	''' alongside MyName, and the optional PropType is forwarded as in GetNameList.
	''' </summary>
	Private Function cPropFrame_GetPropFileNameList(FileName As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyPropType() As eFramePropType, Optional PropType As eFramePropType = 0) As Integer Implements cPropFrame.GetPropFileNameList
		Return ObjInner.GetPropFileNameList(FileName, NumberNames, MyName, MyPropType, PropType)
	End Function

	''' <summary>
	''' This call has no Color, Notes or GUID outputs. The two material names come first, then six
	''' Double outputs in the order the inner method expects.
	''' </summary>
	Private Function cPropFrame_GetRebarBeam(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef CoverTop As Double, ByRef CoverBot As Double, ByRef TopLeftArea As Double, ByRef TopRightArea As Double, ByRef BotLeftArea As Double, ByRef BotRightArea As Double) As Integer Implements cPropFrame.GetRebarBeam
		Return ObjInner.GetRebarBeam(Name,  MatPropLong,  MatPropConfine, CoverTop, CoverBot, TopLeftArea, TopRightArea, BotLeftArea, BotRightArea)
	End Function

	''' <summary>
	''' Takes fifteen parameters of mixed String, Integer, Double and Boolean types. Neighbours such
	''' as NumberCBars, NumberR3Bars and NumberR2Bars share the Integer type, so reordering them
	''' would compile yet swap their values.
	''' </summary>
	Private Function cPropFrame_GetRebarColumn(Name As String, ByRef MatPropLong As String, ByRef MatPropConfine As String, ByRef Pattern As Integer, ByRef ConfineType As Integer, ByRef Cover As Double, ByRef NumberCBars As Integer, ByRef NumberR3Bars As Integer, ByRef NumberR2Bars As Integer, ByRef RebarSize As String, ByRef TieSize As String, ByRef TieSpacingLongit As Double, ByRef Number2DirTieBars As Integer, ByRef Number3DirTieBars As Integer, ByRef ToBeDesigned As Boolean) As Integer Implements cPropFrame.GetRebarColumn
		Return ObjInner.GetRebarColumn(Name,  MatPropLong,  MatPropConfine, Pattern, ConfineType, Cover, NumberCBars, NumberR3Bars, NumberR2Bars,  RebarSize,  TieSize, TieSpacingLongit, Number2DirTieBars, Number3DirTieBars, ToBeDesigned)
	End Function

	''' <summary>
	''' Two dimensions, T3 and T2, come back along with the usual file, material, color, notes and
	''' GUID outputs.
	''' </summary>
	Private Function cPropFrame_GetRectangle(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetRectangle
		Return ObjInner.GetRectangle(Name,  FileName,  MatProp, T3, T2,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Returns the twelve section values that GetGeneral also reports, without FileName, MatProp,
	''' T3, T2 or the color, notes and GUID outputs.
	''' </summary>
	Private Function cPropFrame_GetSectProps(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double) As Integer Implements cPropFrame.GetSectProps
		Return ObjInner.GetSectProps(Name, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33)
	End Function

	''' <summary>
	''' Same parameter layout as GetAngle and GetChannel, and forwarding is purely positional.
	''' </summary>
	Private Function cPropFrame_GetTee(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTee
		Return ObjInner.GetTee(Name,  FileName,  MatProp, T3, T2, Tf, Tw,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Returns four dimensions and is not checked. GetTube_1 further down adds Radius and does go
	''' through CheckVersionMethod.
	''' </summary>
	Private Function cPropFrame_GetTube(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTube
		Return ObjInner.GetTube(Name,  FileName,  MatProp, T3, T2, Tf, Tw,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' The eFramePropType value comes back through PropType. The function's own Integer return is
	''' separate from it and comes straight from the inner call.
	''' </summary>
	Private Function cPropFrame_GetTypeOAPI(Name As String, ByRef PropType As eFramePropType) As Integer Implements cPropFrame.GetTypeOAPI
		Return ObjInner.GetTypeOAPI(Name,  PropType)
	End Function

	''' <summary>
	''' MyType is a plain Integer, not an enum. The wrapper passes it on ByRef and attaches no
	''' meaning to its values.
	''' </summary>
	Private Function cPropFrame_GetTypeRebar(Name As String, ByRef MyType As Integer) As Integer Implements cPropFrame.GetTypeRebar
		Return ObjInner.GetTypeRebar(Name, MyType)
	End Function

	''' <summary>
	''' Every parameter is an input. The optional Color, Notes and GUID are forwarded explicitly, so
	''' the inner ImportProp always receives a value for each.
	''' </summary>
	Private Function cPropFrame_ImportProp(Name As String, MatProp As String, FileName As String, PropName As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.ImportProp
		Return ObjInner.ImportProp(Name,  MatProp,  FileName,  PropName, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Cache for the SDShape wrapper. It starts as Nothing and is set once by the property below;
	''' no other code here writes it, so later reads get that same object.
	''' </summary>
	Private m_SDShape As wPropFrameSDShape
	''' <summary>
	''' Like the methods, this property is reachable only through cPropFrame. Once the cache is
	''' filled, reading it does not go back to the inner object.
	''' </summary>
	Private ReadOnly Property cPropFrame_SDShape As cPropFrameSDShape Implements cPropFrame.SDShape
		Get
			' The inner SDShape is fetched only on first access, so a wrapper whose SDShape is
			' never read never asks for it.
			If m_SDShape Is Nothing Then
				' SafeProp receives a lambda that reads SDShape from a cPropFrame. Its result,
				' typed cPropFrameSDShape, is then wrapped in a new wPropFrameSDShape.
				m_SDShape = New wPropFrameSDShape(SafeProp(Of cPropFrameSDShape)(Function(t As cPropFrame) t.SDShape))
			End If
			' Later reads return this cached instance, so callers comparing references see the
			' same object every time.
			Return m_SDShape
		End Get
	End Property

	''' <summary>
	''' Input-only counterpart of GetAngle, without FileName. The four dimensions are passed in T3,
	''' T2, Tf, Tw order, followed by the optional values.
	''' </summary>
	Private Function cPropFrame_SetAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetAngle
		Return ObjInner.SetAngle(Name,  MatProp, T3, T2, Tf, Tw, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' AutoStartSection is declared here with the text Median as its default. As with the other
	''' optional parameters, callers get the default from cPropFrame's declaration, and the value is
	''' passed on explicitly.
	''' </summary>
	Private Function cPropFrame_SetAutoSelectSteel(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectSteel
		Return ObjInner.SetAutoSelectSteel(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' Forwards four Double inputs by position; a swap of any two would still compile.
	''' </summary>
	Private Function cPropFrame_SetChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetChannel
		Return ObjInner.SetChannel(Name,  MatProp, T3, T2, Tf, Tw, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Setter for a single dimension; T3 is the only geometric value passed.
	''' </summary>
	Private Function cPropFrame_SetCircle(Name As String, MatProp As String, T3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetCircle
		Return ObjInner.SetCircle(Name,  MatProp, T3,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Takes SectName as an input, matching GetCoverPlatedI's output. It is followed by the same
	''' three ordered Fy values and the Tc, Bc, MatPropTop and Tcb, Bcb, MatPropBot groups.
	''' </summary>
	Private Function cPropFrame_SetCoverPlatedI(Name As String, SectName As String, FyTopFlange As Double, FyWeb As Double, FyBotFlange As Double, Tc As Double, Bc As Double, MatPropTop As String, Tcb As Double, Bcb As Double, MatPropBot As String, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetCoverPlatedI
		Return ObjInner.SetCoverPlatedI(Name,  SectName, FyTopFlange, FyWeb, FyBotFlange, Tc, Bc,  MatPropTop, Tcb, Bcb,  MatPropBot, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Dis sits between Tw and the optional Color, Notes and GUID, as in the getter.
	''' </summary>
	Private Function cPropFrame_SetDblAngle(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetDblAngle
		Return ObjInner.SetDblAngle(Name,  MatProp, T3, T2, Tf, Tw, Dis, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Same layout as SetDblAngle; only the inner member called differs.
	''' </summary>
	Private Function cPropFrame_SetDblChannel(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetDblChannel
		Return ObjInner.SetDblChannel(Name,  MatProp, T3, T2, Tf, Tw, Dis, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Sets the fourteen Double values that GetGeneral reads back, in the same order, with MatProp
	''' but no FileName.
	''' </summary>
	Private Function cPropFrame_SetGeneral(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetGeneral
		Return ObjInner.SetGeneral(Name,  MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, S22, S33, Z22, Z33, R22, R33,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Takes the extra I23, EccV2 and EccV3 inputs and passes the same five values to
	''' CheckVersionMethod as GetGeneral_1.
	''' </summary>
	Private Function cPropFrame_SetGeneral_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Area As Double, As2 As Double, As3 As Double, Torsion As Double, I22 As Double, I33 As Double, I23 As Double, S22 As Double, S33 As Double, Z22 As Double, Z33 As Double, R22 As Double, R33 As Double, EccV2 As Double, EccV3 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetGeneral_1
		' Only a False result lets the nineteen leading values and the optional three reach the
		' inner SetGeneral_1.
		If (Not CheckVersionMethod(0, 0, 0, 1.03, 1.03)) Then
			Return ObjInner.SetGeneral_1(Name,  MatProp, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3,  Color,  Notes,  GUID)
		End If
		' Nothing is sent to the inner object on this path, so the caller learns the set did not
		' happen only from the -99 return.
		Return -99
	End Function

	''' <summary>
	''' T2b and Tfb follow Tw, matching GetISection's output order.
	''' </summary>
	Private Function cPropFrame_SetISection(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetISection
		Return ObjInner.SetISection(Name,  MatProp, T3, T2, Tf, Tw, T2b, Tfb,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Both names go straight to the inner SetMaterial; neither is looked up here.
	''' </summary>
	Private Function cPropFrame_SetMaterial(Name As String, MatProp As String) As Integer Implements cPropFrame.SetMaterial
		Return ObjInner.SetMaterial(Name,  MatProp)
	End Function

	''' <summary>
	''' Value is declared ByRef even in this setter, so the inner call gets the caller's array
	''' variable itself and could even reassign it.
	''' </summary>
	Private Function cPropFrame_SetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cPropFrame.SetModifiers
		Return ObjInner.SetModifiers(Name, Value)
	End Function

	''' <summary>
	''' NumberItems travels beside six ByRef arrays, and the wrapper does not compare it with any
	''' array length.
	''' </summary>
	Private Function cPropFrame_SetNonPrismatic(Name As String, NumberItems As Integer, ByRef StartSec() As String, ByRef EndSec() As String, ByRef MyLength() As Double, ByRef MyType() As Integer, ByRef EI33() As Integer, ByRef EI22() As Integer, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetNonPrismatic
		Return ObjInner.SetNonPrismatic(Name, NumberItems, StartSec, EndSec, MyLength, MyType, EI33, EI22, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' T3 and TW are the only dimensions passed.
	''' </summary>
	Private Function cPropFrame_SetPipe(Name As String, MatProp As String, T3 As Double, TW As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPipe
		Return ObjInner.SetPipe(Name,  MatProp, T3, TW, Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Takes eight inputs after Name, in the order GetRebarBeam returns them, and has no optional
	''' parameters.
	''' </summary>
	Private Function cPropFrame_SetRebarBeam(Name As String, MatPropLong As String, MatPropConfine As String, CoverTop As Double, CoverBot As Double, TopLeftArea As Double, TopRightArea As Double, BotLeftArea As Double, BotRightArea As Double) As Integer Implements cPropFrame.SetRebarBeam
		Return ObjInner.SetRebarBeam(Name,  MatPropLong,  MatPropConfine, CoverTop, CoverBot, TopLeftArea, TopRightArea, BotLeftArea, BotRightArea)
	End Function

	''' <summary>
	''' All fifteen values pass straight through, ending with the Boolean ToBeDesigned, and none has
	''' a default.
	''' </summary>
	Private Function cPropFrame_SetRebarColumn(Name As String, MatPropLong As String, MatPropConfine As String, Pattern As Integer, ConfineType As Integer, Cover As Double, NumberCBars As Integer, NumberR3Bars As Integer, NumberR2Bars As Integer, RebarSize As String, TieSize As String, TieSpacingLongit As Double, Number2DirTieBars As Integer, Number3DirTieBars As Integer, ToBeDesigned As Boolean) As Integer Implements cPropFrame.SetRebarColumn
		Return ObjInner.SetRebarColumn(Name,  MatPropLong,  MatPropConfine, Pattern, ConfineType, Cover, NumberCBars, NumberR3Bars, NumberR2Bars,  RebarSize,  TieSize, TieSpacingLongit, Number2DirTieBars, Number3DirTieBars, ToBeDesigned)
	End Function

	''' <summary>
	''' Two Double inputs, T3 then T2, come before the optional values.
	''' </summary>
	Private Function cPropFrame_SetRectangle(Name As String, MatProp As String, T3 As Double, T2 As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetRectangle
		Return ObjInner.SetRectangle(Name,  MatProp, T3, T2,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Same four dimensions as SetChannel and SetAngle, in the same order.
	''' </summary>
	Private Function cPropFrame_SetTee(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetTee
		Return ObjInner.SetTee(Name,  MatProp, T3, T2, Tf, Tw,  Color,  Notes,  GUID)
	End Function

	''' <summary>
	''' Not checked, unlike SetTube_1, which adds a Radius input.
	''' </summary>
	Private Function cPropFrame_SetTube(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetTube
		Return ObjInner.SetTube(Name, MatProp, T3, T2, Tf, Tw, Color, Notes, GUID)
	End Function

	''' <summary>
	''' ShapeName and MyType arrays come back with NumberItems, plus DesignType. MatProp is returned
	''' but, unlike most getters here, there is no FileName.
	''' </summary>
	Private Function cPropFrame_GetSDSection(Name As String, ByRef MatProp As String, ByRef NumberItems As Integer, ByRef ShapeName() As String, ByRef MyType() As Integer, ByRef DesignType As Integer, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetSDSection
		Return ObjInner.GetSDSection(Name, MatProp, NumberItems, ShapeName, MyType, DesignType, Color, Notes, GUID)
	End Function

	''' <summary>
	''' DesignType is optional with 0 declared here. Only MatProp and the optional values are sent,
	''' and no shape arrays go in through this call.
	''' </summary>
	Private Function cPropFrame_SetSDSection(Name As String, MatProp As String, Optional DesignType As Integer = 0, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetSDSection
		Return ObjInner.SetSDSection(Name, MatProp, DesignType, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Returns two dimensions plus Thickness, Radius and LipDepth, and only if the check below
	''' allows it.
	''' </summary>
	Private Function cPropFrame_GetColdC(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdC
		' The arguments 0, 0, 0, 1.026, 1.026 are shared by the ColdC, ColdHat, ColdZ and
		' unsuffixed PrecastI getters and setters.
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.GetColdC(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		' On -99, FileName, MatProp and every dimension are left as the caller passed them in.
		Return -99
	End Function

	''' <summary>
	''' Outputs are T3, T2 and T2b. This is the only check with a single non-zero argument.
	''' </summary>
	Private Function cPropFrame_GetTrapezoidal(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTrapezoidal
		' Only the fourth argument, 1.008, is non-zero. A False result from CheckVersionMethod
		' runs the inner GetTrapezoidal and returns its result directly; True falls through.
		If (Not CheckVersionMethod(0, 0, 0, 1.008, 0)) Then
			Return ObjInner.GetTrapezoidal(Name, FileName, MatProp, T3, T2, T2b, Color, Notes, GUID)
		End If
		' Blocked path, with the outputs left unwritten.
		Return -99
	End Function

	''' <summary>
	''' Uses the same 0, 0, 0, 1.008, 0 check as GetTrapezoidal.
	''' </summary>
	Private Function cPropFrame_SetTrapezoidal(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetTrapezoidal
		If (Not CheckVersionMethod(0, 0, 0, 1.008, 0)) Then
			Return ObjInner.SetTrapezoidal(Name, MatProp, T3, T2, T2b, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdC: the same five dimensions go in, in the same order.
	''' </summary>
	Private Function cPropFrame_SetColdC(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdC
		' Same check arguments as GetColdC.
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.SetColdC(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Same parameter layout as GetColdC; only the inner member differs.
	''' </summary>
	Private Function cPropFrame_GetColdHat(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdHat
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.GetColdHat(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdHat.
	''' </summary>
	Private Function cPropFrame_SetColdHat(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdHat
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.SetColdHat(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' LipAngle is one more Double than the C and Hat shapes have, placed right after LipDepth.
	''' </summary>
	Private Function cPropFrame_GetColdZ(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef LipAngle As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdZ
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.GetColdZ(Name, FileName, MatProp, T3, T2, Thickness, Radius, LipDepth, LipAngle, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdZ, with LipAngle kept after LipDepth.
	''' </summary>
	Private Function cPropFrame_SetColdZ(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, LipDepth As Double, LipAngle As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdZ
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.SetColdZ(Name, MatProp, T3, T2, Thickness, Radius, LipDepth, LipAngle, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' B and D are ByRef arrays. When the check blocks the call, the caller's arrays are left as
	''' they were.
	''' </summary>
	Private Function cPropFrame_GetPrecastI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastI
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.GetPrecastI(Name, FileName, MatProp, B, D, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Sends B and D as ByRef arrays and is checked like GetPrecastI.
	''' </summary>
	Private Function cPropFrame_SetPrecastI(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPrecastI
		If (Not CheckVersionMethod(0, 0, 0, 1.026, 1.026)) Then
			Return ObjInner.SetPrecastI(Name, MatProp, B, D, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Adds Radius after Tw compared with GetTube.
	''' </summary>
	Private Function cPropFrame_GetTube_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTube_1
		' All five arguments here are 1.026, unlike the cold-formed checks that pass zeros.
		If (Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026)) Then
			Return ObjInner.GetTube_1(Name, FileName, MatProp, T3, T2, Tf, Tw, Radius, Color, Notes, GUID)
		End If
		' Returned in place of the inner result when the check blocks the call.
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetTube_1, with the same check.
	''' </summary>
	Private Function cPropFrame_SetTube_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetTube_1
		If (Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026)) Then
			Return ObjInner.SetTube_1(Name, MatProp, T3, T2, Tf, Tw, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Adds FilletRadius after Tw compared with GetAngle.
	''' </summary>
	Private Function cPropFrame_GetAngle_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAngle_1
		' Same all-1.026 check as the Tube_1 members.
		If (Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026)) Then
			Return ObjInner.GetAngle_1(Name, FileName, MatProp, T3, T2, Tf, Tw, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetAngle_1.
	''' </summary>
	Private Function cPropFrame_SetAngle_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetAngle_1
		If (Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026)) Then
			Return ObjInner.SetAngle_1(Name, MatProp, T3, T2, Tf, Tw, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' FilletRadius and the Boolean MirrorAbout2 follow Tw.
	''' </summary>
	Private Function cPropFrame_GetChannel_2(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef MirrorAbout2 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetChannel_2
		' 1.028 in all five positions. The same arguments are used by every member from here
		' through SetTee_1: the Channel_2, DblAngle_2, DblChannel_1, ISection_1 and Tee_1 getters
		' and setters.
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.GetChannel_2(Name, FileName, MatProp, T3, T2, Tf, Tw, FilletRadius, MirrorAbout2, Color, Notes, GUID)
		End If
		' On this path the Boolean MirrorAbout2 keeps the caller's value, since the inner call
		' never ran.
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetChannel_2.
	''' </summary>
	Private Function cPropFrame_SetChannel_2(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, MirrorAbout2 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetChannel_2
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.SetChannel_2(Name, MatProp, T3, T2, Tf, Tw, FilletRadius, MirrorAbout2, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' The fillet value is named r here rather than FilletRadius, and the Boolean is MirrorAbout3;
	''' both come after Dis.
	''' </summary>
	Private Function cPropFrame_GetDblAngle_2(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef r As Double, ByRef MirrorAbout3 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblAngle_2
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.GetDblAngle_2(Name, FileName, MatProp, T3, T2, Tf, Tw, Dis, r, MirrorAbout3, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetDblAngle_2, passing r and MirrorAbout3 after Dis.
	''' </summary>
	Private Function cPropFrame_SetDblAngle_2(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, r As Double, MirrorAbout3 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetDblAngle_2
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.SetDblAngle_2(Name, MatProp, T3, T2, Tf, Tw, Dis, r, MirrorAbout3, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' FilletRadius follows Dis; there is no mirror flag, unlike DblAngle_2.
	''' </summary>
	Private Function cPropFrame_GetDblChannel_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetDblChannel_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.GetDblChannel_1(Name, FileName, MatProp, T3, T2, Tf, Tw, Dis, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetDblChannel_1.
	''' </summary>
	Private Function cPropFrame_SetDblChannel_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, Dis As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetDblChannel_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.SetDblChannel_1(Name, MatProp, T3, T2, Tf, Tw, Dis, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' FilletRadius is placed after Tfb, the last of the I-section dimensions.
	''' </summary>
	Private Function cPropFrame_GetISection_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef FilletRadius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetISection_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.GetISection_1(Name, FileName, MatProp, T3, T2, Tf, Tw, T2b, Tfb, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetISection_1.
	''' </summary>
	Private Function cPropFrame_SetISection_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, FilletRadius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetISection_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.SetISection_1(Name, MatProp, T3, T2, Tf, Tw, T2b, Tfb, FilletRadius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' FilletRadius and MirrorAbout3 follow Tw.
	''' </summary>
	Private Function cPropFrame_GetTee_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef FilletRadius As Double, ByRef MirrorAbout3 As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetTee_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.GetTee_1(Name, FileName, MatProp, T3, T2, Tf, Tw, FilletRadius, MirrorAbout3, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetTee_1.
	''' </summary>
	Private Function cPropFrame_SetTee_1(Name As String, MatProp As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, FilletRadius As Double, MirrorAbout3 As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetTee_1
		If (Not CheckVersionMethod(1.028, 1.028, 1.028, 1.028, 1.028)) Then
			Return ObjInner.SetTee_1(Name, MatProp, T3, T2, Tf, Tw, FilletRadius, MirrorAbout3, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Not checked, and has the same parameter layout as GetAutoSelectSteel.
	''' </summary>
	Private Function cPropFrame_GetAutoSelectAluminum(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectAluminum
		Return ObjInner.GetAutoSelectAluminum(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' Also not checked, with the same layout as the steel and aluminum variants.
	''' </summary>
	Private Function cPropFrame_GetAutoSelectColdFormed(Name As String, ByRef NumberItems As Integer, ByRef SectName() As String, ByRef AutoStartSection As String, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetAutoSelectColdFormed
		Return ObjInner.GetAutoSelectColdFormed(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' No T2 output, unlike the other cold-formed shapes.
	''' </summary>
	Private Function cPropFrame_GetColdL(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef LipDepth As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdL
		' Here the non-zero values come first: 1.009 in the first three positions and 0 in the
		' last two. The ColdL, ColdI, ColdT, ColdBox and ColdPipe getters and setters all share
		' this check.
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.GetColdL(Name, FileName, MatProp, T3, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Returns T2b after T2, giving two width-type values before Thickness and Radius.
	''' </summary>
	Private Function cPropFrame_GetColdI(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef T2b As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdI
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.GetColdI(Name, FileName, MatProp, T3, T2, T2b, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Returns no LipDepth, unlike ColdC and ColdL.
	''' </summary>
	Private Function cPropFrame_GetColdT(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdT
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.GetColdT(Name, FileName, MatProp, T3, T2, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Same outputs as GetColdT, forwarded to GetColdBox.
	''' </summary>
	Private Function cPropFrame_GetColdBox(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Thickness As Double, ByRef Radius As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdBox
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.GetColdBox(Name, FileName, MatProp, T3, T2, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Returns only T3 and Thickness as dimensions.
	''' </summary>
	Private Function cPropFrame_GetColdPipe(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef T3 As Double, ByRef Thickness As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetColdPipe
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.GetColdPipe(Name, FileName, MatProp, T3, Thickness, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Three material outputs replace the single MatProp, and the call is not checked.
	''' </summary>
	Private Function cPropFrame_GetHybridISection(Name As String, ByRef MatPropTopFlange As String, ByRef MatPropWeb As String, ByRef MatPropBotFlange As String, ByRef T3 As Double, ByRef T2 As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef T2b As Double, ByRef Tfb As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetHybridISection
		Return ObjInner.GetHybridISection(Name, MatPropTopFlange, MatPropWeb, MatPropBotFlange, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Dimensions come back as one ByRef array T rather than separate Doubles. The material order
	''' here is web, top, bottom, unlike the top, web, bottom order of HybridISection.
	''' </summary>
	Private Function cPropFrame_GetHybridUSection(Name As String, ByRef WebMaterial As String, ByRef TopFlangeMaterial As String, ByRef BotFlangeMaterial As String, ByRef T() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetHybridUSection
		Return ObjInner.GetHybridUSection(Name, WebMaterial, TopFlangeMaterial, BotFlangeMaterial, T, Color, Notes, GUID)
	End Function

	''' <summary>
	''' stype comes back as a String and Value as a Double, with no Color, Notes or GUID.
	''' </summary>
	Private Function cPropFrame_GetNotionalSize(Name As String, ByRef stype As String, ByRef Value As Double) As Integer Implements cPropFrame.GetNotionalSize
		Return ObjInner.GetNotionalSize(Name, stype, Value)
	End Function

	''' <summary>
	''' Adds array T and scalar C to GetPrecastI's B and D. This member has no check, although
	''' GetPrecastI does.
	''' </summary>
	Private Function cPropFrame_GetPrecastI_1(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastI_1
		Return ObjInner.GetPrecastI_1(Name, FileName, MatProp, B, D, T, C, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Returns B and D arrays and is not checked.
	''' </summary>
	Private Function cPropFrame_GetPrecastU(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastU
		Return ObjInner.GetPrecastU(Name, FileName, MatProp, B, D, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Extends GetSectProps with I23 between I33 and S22 and with EccV2 and EccV3 at the end,
	''' matching GetGeneral_1's order. It is not checked, unlike GetGeneral_1.
	''' </summary>
	Private Function cPropFrame_GetSectProps_1(Name As String, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22 As Double, ByRef S33 As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef R22 As Double, ByRef R33 As Double, ByRef EccV2 As Double, ByRef EccV3 As Double) As Integer Implements cPropFrame.GetSectProps_1
		Return ObjInner.GetSectProps_1(Name, Area, As2, As3, Torsion, I22, I33, I23, S22, S33, Z22, Z33, R22, R33, EccV2, EccV3)
	End Function

	''' <summary>
	''' Median is declared as the default for AutoStartSection, as on SetAutoSelectSteel.
	''' </summary>
	Private Function cPropFrame_SetAutoSelectAluminum(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectAluminum
		Return ObjInner.SetAutoSelectAluminum(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' Same layout and defaults as SetAutoSelectAluminum.
	''' </summary>
	Private Function cPropFrame_SetAutoSelectColdFormed(Name As String, NumberItems As Integer, ByRef SectName() As String, Optional AutoStartSection As String = "Median", Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetAutoSelectColdFormed
		Return ObjInner.SetAutoSelectColdFormed(Name, NumberItems, SectName, AutoStartSection, Notes, GUID)
	End Function

	''' <summary>
	''' Setter matching GetColdL, so no T2 input.
	''' </summary>
	Private Function cPropFrame_SetColdL(Name As String, MatProp As String, T3 As Double, Thickness As Double, Radius As Double, LipDepth As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdL
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.SetColdL(Name, MatProp, T3, Thickness, Radius, LipDepth, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdI.
	''' </summary>
	Private Function cPropFrame_SetColdI(Name As String, MatProp As String, T3 As Double, T2 As Double, T2b As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdI
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.SetColdI(Name, MatProp, T3, T2, T2b, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdT.
	''' </summary>
	Private Function cPropFrame_SetColdT(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdT
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.SetColdT(Name, MatProp, T3, T2, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdBox.
	''' </summary>
	Private Function cPropFrame_SetColdBox(Name As String, MatProp As String, T3 As Double, T2 As Double, Thickness As Double, Radius As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdBox
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.SetColdBox(Name, MatProp, T3, T2, Thickness, Radius, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetColdPipe.
	''' </summary>
	Private Function cPropFrame_SetColdPipe(Name As String, MatProp As String, T3 As Double, Thickness As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetColdPipe
		If (Not CheckVersionMethod(1.009, 1.009, 1.009, 0, 0)) Then
			Return ObjInner.SetColdPipe(Name, MatProp, T3, Thickness, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Takes three material names in top, web, bottom order, then six dimensions, and is not
	''' checked.
	''' </summary>
	Private Function cPropFrame_SetHybridISection(Name As String, MatPropTopFlange As String, MatPropWeb As String, MatPropBotFlange As String, T3 As Double, T2 As Double, Tf As Double, Tw As Double, T2b As Double, Tfb As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetHybridISection
		Return ObjInner.SetHybridISection(Name, MatPropTopFlange, MatPropWeb, MatPropBotFlange, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
	End Function

	''' <summary>
	''' T is a ByRef array, and the materials follow the web, top, bottom order of the getter.
	''' </summary>
	Private Function cPropFrame_SetHybridUSection(Name As String, WebMaterial As String, TopFlangeMaterial As String, BotFlangeMaterial As String, ByRef T() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetHybridUSection
		Return ObjInner.SetHybridUSection(Name, WebMaterial, TopFlangeMaterial, BotFlangeMaterial, T, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Both stype and Value are plain inputs passed on unchanged.
	''' </summary>
	Private Function cPropFrame_SetNotionalSize(Name As String, stype As String, Value As Double) As Integer Implements cPropFrame.SetNotionalSize
		Return ObjInner.SetNotionalSize(Name, stype, Value)
	End Function

	''' <summary>
	''' C is a scalar declared ByRef, so the inner call gets the caller's variable itself. Not
	''' checked.
	''' </summary>
	Private Function cPropFrame_SetPrecastI_1(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPrecastI_1
		Return ObjInner.SetPrecastI_1(Name, MatProp, B, D, T, C, Color, Notes, GUID)
	End Function

	''' <summary>
	''' Not checked; B and D are ByRef arrays.
	''' </summary>
	Private Function cPropFrame_SetPrecastU(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPrecastU
		Return ObjInner.SetPrecastU(Name, MatProp, B, D, Color, Notes, GUID)
	End Function

	''' <summary>
	''' C is an array here, unlike PrecastI_1. CornerType, MaxBrBl and ClosedFlange follow it. The
	''' check passes 1.012 in the first three positions.
	''' </summary>
	Private Function cPropFrame_GetPrecastSuperT(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C() As Double, ByRef CornerType As Integer, ByRef MaxBrBl As Boolean, ByRef ClosedFlange As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastSuperT
		If (Not CheckVersionMethod(1.012, 1.012, 1.012, 0, 0)) Then
			Return ObjInner.GetPrecastSuperT(Name, FileName, MatProp, B, D, T, C, CornerType, MaxBrBl, ClosedFlange, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetPrecastSuperT. The arrays are ByRef and the three trailing values are
	''' inputs.
	''' </summary>
	Private Function cPropFrame_SetPrecastSuperT(Name As String, MatProp As String, ByRef B() As Double, ByRef D() As Double, ByRef T() As Double, ByRef C() As Double, CornerType As Integer, MaxBrBl As Boolean, ClosedFlange As Boolean, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPrecastSuperT
		If (Not CheckVersionMethod(1.012, 1.012, 1.012, 0, 0)) Then
			Return ObjInner.SetPrecastSuperT(Name, MatProp, B, D, T, C, CornerType, MaxBrBl, ClosedFlange, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' B and D are scalars here, not arrays as in the other precast members. The check passes 1.03
	''' in the first three positions.
	''' </summary>
	Private Function cPropFrame_GetPrecastBox(Name As String, ByRef FileName As String, ByRef MatProp As String, ByRef B As Double, ByRef D As Double, ByRef tf As Double, ByRef tfb As Double, ByRef tw As Double, ByRef twr As Double, ByRef Chamfer As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropFrame.GetPrecastBox
		If (Not CheckVersionMethod(1.03, 1.03, 1.03, 0, 0)) Then
			Return ObjInner.GetPrecastBox(Name, FileName, MatProp, B, D, tf, tfb, tw, twr, Chamfer, Color, Notes, GUID)
		End If
		Return -99
	End Function

	''' <summary>
	''' Setter matching GetPrecastBox, with the same check.
	''' </summary>
	Private Function cPropFrame_SetPrecastBox(Name As String, MatProp As String, B As Double, D As Double, tf As Double, tfb As Double, tw As Double, twr As Double, Chamfer As Double, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropFrame.SetPrecastBox
		If (Not CheckVersionMethod(1.03, 1.03, 1.03, 0, 0)) Then
			Return ObjInner.SetPrecastBox(Name, MatProp, B, D, tf, tfb, tw, twr, Chamfer, Color, Notes, GUID)
		End If
		Return -99
	End Function

#End Region

	''' <summary>
	''' objInner is typed Object, so any value compiles here. Both arguments go unchanged to
	''' cWrapper, and this class keeps no copy of version.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub

End Class
