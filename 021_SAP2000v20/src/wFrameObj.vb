' Adapts a frame-object interface onto an inner implementation. wFrameObj implements the members
' of cFrameObj by calling the member of the same name on ObjInner, which it gets from its
' cWrapper(Of cFrameObj) base. Each call passes the arguments in the order they arrive and returns
' the inner call's Integer unchanged. No member here checks, converts or stores anything, so
' validation, the meaning of each code and every effect on the model come from ObjInner. ByRef
' parameters, including arrays, are passed on ByRef, so values the inner call writes reach the
' original caller. An instance is built only through one of the two constructors at the end, which
' hand either an object or a channel name to the base.
Option Strict Off
Option Explicit On

''' <summary>
''' The class is Friend and every implementing member is Private. Code outside this class can reach
''' the members only through a cFrameObj reference, and can name the class itself only inside its
''' assembly.
''' </summary>
Friend Class wFrameObj
	Inherits cWrapper(Of cFrameObj)
	Implements cFrameObj

	''' <summary>
	''' Name is ByRef, so whatever name the inner call assigns to the new frame comes back to the
	''' caller in the same variable. The method is Private and reached through cFrameObj, so an
	''' omitted optional argument is filled at compile time from the interface declaration, not from
	''' the defaults written here.
	''' </summary>
	Private Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer Implements cFrameObj.AddByCoord
		' Assigning to the function name sets the return value. No handler surrounds the call, so
		' an exception thrown by ObjInner reaches the caller unchanged, and a failure code is
		' returned as is.
		AddByCoord = ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, PropName, UserName, CSys)
	End Function

	''' <summary>
	''' Joins two points given by name rather than by coordinates. As in AddByCoord, the ByRef Name
	''' returns the resulting name, and UserName is forwarded without any check.
	''' </summary>
	Private Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer Implements cFrameObj.AddByPoint
		AddByPoint = ObjInner.AddByPoint(Point1, Point2, Name, PropName, UserName)
	End Function

	''' <summary>
	''' Both names go to the inner object unchanged. Any check for a missing old name or a duplicate
	''' new name, and the code that reports it, belongs to ObjInner.
	''' </summary>
	Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cFrameObj.ChangeName
		ChangeName = ObjInner.ChangeName(Name, NewName)
	End Function

	''' <summary>
	''' MyType is a string filter with "All" as its default here. It is not interpreted in this
	''' class, so the count reflects whatever values the inner call recognises.
	''' </summary>
	Private Function Count(Optional ByVal MyType As String = "All") As Integer Implements cFrameObj.Count
		Count = ObjInner.Count(MyType)
	End Function

	''' <summary>
	''' ItemType defaults to eItemType.Objects here and in every other member of this class that
	''' takes it. It is forwarded unchanged, so the inner call alone decides how Name is resolved.
	''' </summary>
	Private Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.Delete
		Delete = ObjInner.Delete(Name, ItemType)
	End Function

	''' <summary>
	''' The integer default 3 for MyType is passed through as written; this class attaches no
	''' meaning to it.
	''' </summary>
	Private Function DeleteLateralBracing(ByVal Name As String, Optional ByVal MyType As Integer = 3, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLateralBracing
		DeleteLateralBracing = ObjInner.DeleteLateralBracing(Name, MyType, ItemType)
	End Function

	''' <summary>
	''' The three load-deleting members that follow each limit the removal to the pattern named in
	''' LoadPat. The pattern name is forwarded without a check that it exists.
	''' </summary>
	Private Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadDistributed
		DeleteLoadDistributed = ObjInner.DeleteLoadDistributed(Name, LoadPat, ItemType)
	End Function

	Private Function DeleteLoadPoint(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadPoint
		DeleteLoadPoint = ObjInner.DeleteLoadPoint(Name, LoadPat, ItemType)
	End Function

	Private Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadTemperature
		DeleteLoadTemperature = ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
	End Function

	Private Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteMass
		DeleteMass = ObjInner.DeleteMass(Name, ItemType)
	End Function

	Private Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteModifiers
		DeleteModifiers = ObjInner.DeleteModifiers(Name, ItemType)
	End Function

	Private Function DeleteSpring(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteSpring
		DeleteSpring = ObjInner.DeleteSpring(Name, ItemType)
	End Function

	''' <summary>
	''' MyType is an output only: its incoming value is handed on, and the caller sees whatever the
	''' inner call leaves in it.
	''' </summary>
	Private Function GetDesignProcedure(ByVal Name As String, ByRef MyType As Integer) As Integer Implements cFrameObj.GetDesignProcedure
		GetDesignProcedure = ObjInner.GetDesignProcedure(Name, MyType)
	End Function

	''' <summary>
	''' NElm and the three arrays are all ByRef, so the inner call may replace the array references
	''' themselves. A caller should read Elm, RDI and RDJ after the call rather than rely on arrays
	''' it sized beforehand.
	''' </summary>
	Private Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer Implements cFrameObj.GetElm
		GetElm = ObjInner.GetElm(Name, NElm, Elm, RDI, RDJ)
	End Function

	''' <summary>
	''' AutoOffset, the two lengths and RZ are all outputs; SetEndLengthOffset below takes the same
	''' four values ByVal in the same order.
	''' </summary>
	Private Function GetEndLengthOffset(ByVal Name As String, ByRef AutoOffset As Boolean, ByRef Length1 As Double, ByRef Length2 As Double, ByRef RZ As Double) As Integer Implements cFrameObj.GetEndLengthOffset
		GetEndLengthOffset = ObjInner.GetEndLengthOffset(Name, AutoOffset, Length1, Length2, RZ)
	End Function

	Private Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cFrameObj.GetGUID
		GetGUID = ObjInner.GetGUID(Name, GUID)
	End Function

	''' <summary>
	''' The hinge data comes back as six ByRef arrays next to NumberHinges. This method neither
	''' sizes the arrays nor checks that their lengths agree with the count.
	''' </summary>
	Private Function GetHingeAssigns(ByVal Name As String, ByRef NumberHinges As Integer, ByRef HingeNum() As Integer, ByRef Prop() As String, ByRef MyType() As Integer, ByRef Behavior() As Integer, ByRef Source() As String, ByRef RD() As Double) As Integer Implements cFrameObj.GetHingeAssigns
		GetHingeAssigns = ObjInner.GetHingeAssigns(Name, NumberHinges, HingeNum, Prop, MyType, Behavior, Source, RD)
	End Function

	''' <summary>
	''' Offset1 and Offset2 are ByRef arrays filled by the inner call. GetInsertionPoint_1 further
	''' down returns the same data with an extra Mirror3 flag between Mirror2 and StiffTransform.
	''' </summary>
	Private Function GetInsertionPoint(ByVal Name As String, ByRef CardinalPoint As Integer, ByRef Mirror2 As Boolean, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer Implements cFrameObj.GetInsertionPoint
		GetInsertionPoint = ObjInner.GetInsertionPoint(Name, CardinalPoint, Mirror2, StiffTransform, Offset1, Offset2, CSys)
	End Function

	Private Function GetLateralBracing(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef MyType() As Integer, ByRef Loc() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double) As Integer Implements cFrameObj.GetLateralBracing
		GetLateralBracing = ObjInner.GetLateralBracing(Name, NumberItems, FrameName, MyType, Loc, RD1, RD2, Dist1, Dist2)
	End Function

	''' <summary>
	''' Apart from Name, the only input is ItemType, placed last. NumberItems and the twelve arrays
	''' after it are outputs, so every array parameter must be a variable the callee can assign.
	''' </summary>
	Private Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadDistributed
		GetLoadDistributed = ObjInner.GetLoadDistributed(Name, NumberItems, FrameName, LoadPat, MyType, CSys, Dir, RD1, RD2, Dist1, Dist2, Val1, Val2, ItemType)
	End Function

	''' <summary>
	''' Has the same shape as GetLoadDistributed, with a single RelDist, Dist and Val array in place
	''' of the start and end pairs.
	''' </summary>
	Private Function GetLoadPoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadPoint
		GetLoadPoint = ObjInner.GetLoadPoint(Name, NumberItems, FrameName, LoadPat, MyType, CSys, Dir, RelDist, Dist, Val, ItemType)
	End Function

	''' <summary>
	''' PatternName is an output array here, while SetLoadTemperature takes PatternName as a single
	''' optional string.
	''' </summary>
	Private Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadTemperature
		GetLoadTemperature = ObjInner.GetLoadTemperature(Name, NumberItems, FrameName, LoadPat, MyType, Val, PatternName, ItemType)
	End Function

	''' <summary>
	''' Returns only the angle and an Advanced flag. The detailed definition is read through
	''' GetLocalAxesAdvanced and written through SetLocalAxesAdvanced.
	''' </summary>
	Private Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer Implements cFrameObj.GetLocalAxes
		GetLocalAxes = ObjInner.GetLocalAxes(Name, Ang, Advanced)
	End Function

	''' <summary>
	''' MassOverL is written back by the inner call; SetMass below takes the same quantity ByVal.
	''' </summary>
	Private Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer Implements cFrameObj.GetMass
		GetMass = ObjInner.GetMass(Name, MassOverL)
	End Function

	Private Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer Implements cFrameObj.GetMaterialOverwrite
		GetMaterialOverwrite = ObjInner.GetMaterialOverwrite(Name, PropName)
	End Function

	''' <summary>
	''' Value is a ByRef array that the inner call fills. SetModifiers takes an array of the same
	''' type, so the result can be edited and passed back.
	''' </summary>
	Private Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements cFrameObj.GetModifiers
		GetModifiers = ObjInner.GetModifiers(Name, Value)
	End Function

	''' <summary>
	''' Takes no Name: both the count and the MyName array are outputs describing the whole set the
	''' inner object reports.
	''' </summary>
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cFrameObj.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function

	''' <summary>
	''' The six outputs mirror the inputs of SetOutputStations in the same order. SetOutputStations
	''' makes the two trailing flags optional with False as their default.
	''' </summary>
	Private Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer Implements cFrameObj.GetOutputStations
		GetOutputStations = ObjInner.GetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads)
	End Function

	Private Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements cFrameObj.GetPoints
		GetPoints = ObjInner.GetPoints(Name, Point1, Point2)
	End Function

	''' <summary>
	''' II and JJ are Boolean arrays and StartValue and EndValue are Double arrays. SetReleases
	''' takes the same four arrays ByRef in the same order, so a caller can read, edit and write
	''' them back.
	''' </summary>
	Private Function GetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer Implements cFrameObj.GetReleases
		GetReleases = ObjInner.GetReleases(Name, II, JJ, StartValue, EndValue)
	End Function

	''' <summary>
	''' SAuto is returned as a string next to PropName; SetSection has no matching SAuto input.
	''' </summary>
	Private Function GetSection(ByVal Name As String, ByRef PropName As String, ByRef SAuto As String) As Integer Implements cFrameObj.GetSection
		GetSection = ObjInner.GetSection(Name, PropName, SAuto)
	End Function

	''' <summary>
	''' Returns SVarTotalLength before SVarRelStartLoc, the reverse of SetSection's order. For
	''' example, SetSection(n, p, eItemType.Objects, 0.25, 10) passes 0.25 as SVarRelStartLoc and 10
	''' as SVarTotalLength, while this method would return 10 first and 0.25 second.
	''' </summary>
	Private Function GetSectionNonPrismatic(ByVal Name As String, ByRef PropName As String, ByRef SVarTotalLength As Double, ByRef SVarRelStartLoc As Double) As Integer Implements cFrameObj.GetSectionNonPrismatic
		GetSectionNonPrismatic = ObjInner.GetSectionNonPrismatic(Name, PropName, SVarTotalLength, SVarRelStartLoc)
	End Function

	Private Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cFrameObj.GetSelected
		GetSelected = ObjInner.GetSelected(Name, Selected)
	End Function

	''' <summary>
	''' Each limit value comes with its own existence flag. The two pairs are returned in
	''' compression-then-tension order, matching SetTCLimits.
	''' </summary>
	Private Function GetTCLimits(ByVal Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer Implements cFrameObj.GetTCLimits
		GetTCLimits = ObjInner.GetTCLimits(Name, LimitCompressionExists, LimitCompression, LimitTensionExists, LimitTension)
	End Function

	''' <summary>
	''' IsGlobal defaults to True and is forwarded unchanged; the inner call decides which matrix it
	''' fills into Value.
	''' </summary>
	Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements cFrameObj.GetTransformationMatrix
		GetTransformationMatrix = ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
	End Function

	''' <summary>
	''' MyType here is a String output, unlike the Integer MyType used by most other members.
	''' </summary>
	Private Function GetTypeOAPI(ByVal Name As String, ByRef MyType As String) As Integer Implements cFrameObj.GetTypeOAPI
		GetTypeOAPI = ObjInner.GetTypeOAPI(Name, MyType)
	End Function

	''' <summary>
	''' The mirror of GetDesignProcedure, with ItemType added so that the inner call decides which
	''' objects Name covers.
	''' </summary>
	Private Function SetDesignProcedure(ByVal Name As String, ByVal MyType As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetDesignProcedure
		SetDesignProcedure = ObjInner.SetDesignProcedure(Name, MyType, ItemType)
	End Function

	''' <summary>
	''' Takes the four values returned by GetEndLengthOffset, in the same order, plus ItemType.
	''' </summary>
	Private Function SetEndLengthOffset(ByVal Name As String, ByVal AutoOffset As Boolean, ByVal Length1 As Double, ByVal Length2 As Double, ByVal RZ As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetEndLengthOffset
		SetEndLengthOffset = ObjInner.SetEndLengthOffset(Name, AutoOffset, Length1, Length2, RZ, ItemType)
	End Function

	''' <summary>
	''' Remove defaults to False. The same member serves both directions, and only that flag differs
	''' between the two requests sent to ObjInner.
	''' </summary>
	Private Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetGroupAssign
		SetGroupAssign = ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
	End Function

	''' <summary>
	''' The GUID argument, optional here, is forwarded exactly as received; how the inner call
	''' treats the default is up to it.
	''' </summary>
	Private Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements cFrameObj.SetGUID
		SetGUID = ObjInner.SetGUID(Name, GUID)
	End Function

	''' <summary>
	''' CSys defaults to "Local" here, whereas AddByCoord defaults it to "Global". Offset1 and
	''' Offset2 are inputs but are declared ByRef, so the arrays themselves are handed on, not
	''' copies.
	''' </summary>
	Private Function SetInsertionPoint(ByVal Name As String, ByVal CardinalPoint As Integer, ByVal Mirror2 As Boolean, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetInsertionPoint
		SetInsertionPoint = ObjInner.SetInsertionPoint(Name, CardinalPoint, Mirror2, StiffTransform, Offset1, Offset2, CSys, ItemType)
	End Function

	''' <summary>
	''' RelDist defaults to True and decides, inside the inner call, how MyDist1 and MyDist2 are
	''' read; no conversion happens here.
	''' </summary>
	Private Function SetLateralBracing(ByVal Name As String, ByVal MyType As Integer, ByVal Loc As Integer, ByVal MyDist1 As Double, ByVal MyDist2 As Double, Optional ByVal RelDist As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLateralBracing
		SetLateralBracing = ObjInner.SetLateralBracing(Name, MyType, Loc, MyDist1, MyDist2, RelDist, ItemType)
	End Function

	''' <summary>
	''' The optional parameters come in the order CSys, RelDist, Replace, ItemType. A positional
	''' caller who wants to change only ItemType must supply the three before it or use a named
	''' argument.
	''' </summary>
	Private Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist1 As Double, ByVal Dist2 As Double, ByVal Val1 As Double, ByVal Val2 As Double, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadDistributed
		SetLoadDistributed = ObjInner.SetLoadDistributed(Name, LoadPat, MyType, Dir, Dist1, Dist2, Val1, Val2, CSys, RelDist, Replace, ItemType)
	End Function

	''' <summary>
	''' Same optional order and defaults as SetLoadDistributed, with a single Dist and Val in place
	''' of the two pairs.
	''' </summary>
	Private Function SetLoadPoint(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist As Double, ByVal Val As Double, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadPoint
		SetLoadPoint = ObjInner.SetLoadPoint(Name, LoadPat, MyType, Dir, Dist, Val, CSys, RelDist, Replace, ItemType)
	End Function

	''' <summary>
	''' PatternName comes before Replace here, while SetLoadStrain puts Replace before PatternName.
	''' Positional arguments are not interchangeable between the two.
	''' </summary>
	Private Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadTemperature
		SetLoadTemperature = ObjInner.SetLoadTemperature(Name, LoadPat, MyType, Val, PatternName, Replace, ItemType)
	End Function

	''' <summary>
	''' Sets only the angle. The advanced definition reported by GetLocalAxes is set separately
	''' through SetLocalAxesAdvanced.
	''' </summary>
	Private Function SetLocalAxes(ByVal Name As String, ByVal Ang As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLocalAxes
		SetLocalAxes = ObjInner.SetLocalAxes(Name, Ang, ItemType)
	End Function

	''' <summary>
	''' Replace defaults to False here but to True in the load setters such as SetLoadPoint. A
	''' caller who relies on defaults therefore sends different Replace values to the two.
	''' </summary>
	Private Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetMass
		SetMass = ObjInner.SetMass(Name, MassOverL, Replace, ItemType)
	End Function

	Private Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetMaterialOverwrite
		SetMaterialOverwrite = ObjInner.SetMaterialOverwrite(Name, PropName, ItemType)
	End Function

	''' <summary>
	''' Value is an input array passed ByRef, so the same array obtained from GetModifiers can be
	''' handed straight back.
	''' </summary>
	Private Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetModifiers
		SetModifiers = ObjInner.SetModifiers(Name, Value, ItemType)
	End Function

	''' <summary>
	''' The two flags default to False. They come before ItemType, so changing ItemType by position
	''' requires both flags to be given.
	''' </summary>
	Private Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetOutputStations
		SetOutputStations = ObjInner.SetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads, ItemType)
	End Function

	''' <summary>
	''' The four arrays are forwarded ByRef with ItemType appended; their lengths are not checked
	''' here.
	''' </summary>
	Private Function SetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetReleases
		SetReleases = ObjInner.SetReleases(Name, II, JJ, StartValue, EndValue, ItemType)
	End Function

	''' <summary>
	''' PropName and ItemType come first, then the two optional lengths, both defaulting to 0. Note
	''' that the relative start comes before the total length, the reverse of
	''' GetSectionNonPrismatic.
	''' </summary>
	Private Function SetSection(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal SVarRelStartLoc As Double = 0, Optional ByVal SVarTotalLength As Double = 0) As Integer Implements cFrameObj.SetSection
		SetSection = ObjInner.SetSection(Name, PropName, ItemType, SVarRelStartLoc, SVarTotalLength)
	End Function

	''' <summary>
	''' Selected is ByVal here and ByRef in GetSelected; the pair reads and writes the same flag.
	''' </summary>
	Private Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetSelected
		SetSelected = ObjInner.SetSelected(Name, Selected, ItemType)
	End Function

	''' <summary>
	''' Each limit value is paired with a Boolean saying whether it applies. Both pairs are always
	''' forwarded, even when a flag is False.
	''' </summary>
	Private Function SetTCLimits(ByVal Name As String, ByVal LimitCompressionExists As Boolean, ByVal LimitCompression As Double, ByVal LimitTensionExists As Boolean, ByVal LimitTension As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetTCLimits
		SetTCLimits = ObjInner.SetTCLimits(Name, LimitCompressionExists, LimitCompression, LimitTensionExists, LimitTension, ItemType)
	End Function

	''' <summary>
	''' NumberGroups and Groups are outputs; SetGroupAssign changes membership one group per call.
	''' </summary>
	Private Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cFrameObj.GetGroupAssign
		GetGroupAssign = ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
	End Function

	''' <summary>
	''' Temp and PatternName are both outputs; SetMatTemp makes PatternName optional.
	''' </summary>
	Private Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cFrameObj.GetMatTemp
		GetMatTemp = ObjInner.GetMatTemp(Name, Temp, PatternName)
	End Function

	''' <summary>
	''' Unlike most members, this takes no Name and returns arrays only. GetCurved_1 below adds a
	''' MyName array in front so that each entry can be tied to a name.
	''' </summary>
	Private Function GetCurved(ByRef NumberItems As Integer, ByRef MyType() As Integer, ByRef GX() As Double, ByRef GY() As Double, ByRef GZ() As Double, ByRef PointName() As String, ByRef Radius() As Double, ByRef NumSegs() As Integer) As Integer Implements cFrameObj.GetCurved
		GetCurved = ObjInner.GetCurved(NumberItems, MyType, GX, GY, GZ, PointName, Radius, NumSegs)
	End Function

	Private Function GetCurved_1(ByRef NumberItems As Integer, ByRef MyName() As String, ByRef MyType() As Integer, ByRef GX() As Double, ByRef GY() As Double, ByRef GZ() As Double, ByRef PointName() As String, ByRef Radius() As Double, ByRef NumSegs() As Integer) As Integer Implements cFrameObj.GetCurved_1
		GetCurved_1 = ObjInner.GetCurved_1(NumberItems, MyName, MyType, GX, GY, GZ, PointName, Radius, NumSegs)
	End Function

	''' <summary>
	''' Removes the fireproofing assignment for the objects the inner call resolves from Name and
	''' ItemType.
	''' </summary>
	Private Function DeleteFireproofing(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteFireproofing
		DeleteFireproofing = ObjInner.DeleteFireproofing(Name, ItemType)
	End Function

	''' <summary>
	''' Replace is required here, not optional. Vec is a single ByRef array, whereas GetSpring
	''' returns the vector as three separate VecX, VecY and VecZ arrays.
	''' </summary>
	Private Function SetSpring(ByVal Name As String, ByVal MyType As Integer, ByVal S As Double, ByVal SimpleSpringType As Integer, ByVal LinkProp As String, ByVal SpringLocalOneType As Integer, ByVal Dir As Integer, ByVal Plane23Angle As Double, ByRef Vec() As Double, ByVal Ang As Double, ByVal Replace As Boolean, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetSpring
		SetSpring = ObjInner.SetSpring(Name, MyType, S, SimpleSpringType, LinkProp, SpringLocalOneType, Dir, Plane23Angle, Vec, Ang, Replace, CSys, ItemType)
	End Function

	''' <summary>
	''' Takes only Name, with no ItemType, so it cannot be scoped to a group or a selection through
	''' this member.
	''' </summary>
	Private Function SetStraight(ByVal Name As String) As Integer Implements cFrameObj.SetStraight
		SetStraight = ObjInner.SetStraight(Name)
	End Function

	''' <summary>
	''' Active, Plane2, PlVectOpt and PlCSys come back as scalars, and PlDir, PlPt and PlVect as
	''' arrays. SetLocalAxesAdvanced takes the same values in the same order.
	''' </summary>
	Private Function GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cFrameObj.GetLocalAxesAdvanced
		GetLocalAxesAdvanced = ObjInner.GetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
	End Function

	''' <summary>
	''' The three arrays are inputs passed ByRef; ItemType is appended as in the other setters.
	''' </summary>
	Private Function SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLocalAxesAdvanced
		SetLocalAxesAdvanced = ObjInner.SetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
	End Function

	''' <summary>
	''' Returns one entry per spring across thirteen ByRef arrays, with NumberSprings as the count.
	''' The vector is split into three component arrays.
	''' </summary>
	Private Function GetSpring(ByVal Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Plane23Angle() As Double, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cFrameObj.GetSpring
		GetSpring = ObjInner.GetSpring(Name, NumberSprings, MyType, S, SimpleSpringType, LinkProp, SpringLocalOneType, Dir, Plane23Angle, VecX, VecY, VecZ, CSys, Ang)
	End Function

	''' <summary>
	''' Takes the same five values that GetAutoMesh returns, in the same order, followed by
	''' ItemType.
	''' </summary>
	Private Function SetAutoMesh(ByVal Name As String, ByVal AutoMesh As Boolean, ByVal AutoMeshAtPoints As Boolean, ByVal AutoMeshAtLines As Boolean, ByVal NumSegs As Integer, ByVal AutoMeshMaxLength As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetAutoMesh
		SetAutoMesh = ObjInner.SetAutoMesh(Name, AutoMesh, AutoMeshAtPoints, AutoMeshAtLines, NumSegs, AutoMeshMaxLength, ItemType)
	End Function

	''' <summary>
	''' Has no ItemType and defaults CSys to "Global"; PointName and the coordinates are both
	''' forwarded, leaving the choice between them to the inner call.
	''' </summary>
	Private Function SetCurved(ByVal Name As String, ByVal MyType As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal PointName As String, ByVal Radius As Double, ByVal NumSegs As Integer, Optional ByVal CSys As String = "Global") As Integer Implements cFrameObj.SetCurved
		SetCurved = ObjInner.SetCurved(Name, MyType, X, Y, Z, PointName, Radius, NumSegs, CSys)
	End Function

	Private Function GetAutoMesh(ByVal Name As String, ByRef AutoMesh As Boolean, ByRef AutoMeshAtPoints As Boolean, ByRef AutoMeshAtLines As Boolean, ByRef NumSegs As Integer, ByRef AutoMeshMaxLength As Double) As Integer Implements cFrameObj.GetAutoMesh
		GetAutoMesh = ObjInner.GetAutoMesh(Name, AutoMesh, AutoMeshAtPoints, AutoMeshAtLines, NumSegs, AutoMeshMaxLength)
	End Function

	''' <summary>
	''' SkewI and SkewJ are outputs; SetEndSkew takes them ByVal in the same order.
	''' </summary>
	Private Function GetEndSkew(ByVal Name As String, ByRef SkewI As Double, ByRef SkewJ As Double) As Integer Implements cFrameObj.GetEndSkew
		GetEndSkew = ObjInner.GetEndSkew(Name, SkewI, SkewJ)
	End Function

	''' <summary>
	''' Returns five values. GetFireproofing_1 returns the same five followed by the two inclusion
	''' flags and a load pattern name.
	''' </summary>
	Private Function GetFireproofing(ByVal Name As String, ByRef MyType As Integer, ByRef Thickness As Double, ByRef Perimeter As Double, ByRef Density As Double, ByRef TF As Boolean) As Integer Implements cFrameObj.GetFireproofing
		GetFireproofing = ObjInner.GetFireproofing(Name, MyType, Thickness, Perimeter, Density, TF)
	End Function

	Private Function SetEndSkew(ByVal Name As String, ByVal SkewI As Double, ByVal SkewJ As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetEndSkew
		SetEndSkew = ObjInner.SetEndSkew(Name, SkewI, SkewJ, ItemType)
	End Function

	Private Function SetFireproofing(ByVal Name As String, ByVal MyType As Integer, ByVal Thickness As Double, ByVal Perimeter As Double, ByVal Density As Double, ByVal TF As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetFireproofing
		SetFireproofing = ObjInner.SetFireproofing(Name, MyType, Thickness, Perimeter, Density, TF, ItemType)
	End Function

	''' <summary>
	''' Like the other load deletes, the removal is limited to the named LoadPat.
	''' </summary>
	Private Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadDeformation
		DeleteLoadDeformation = ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
	End Function

	Private Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadGravity
		DeleteLoadGravity = ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
	End Function

	''' <summary>
	''' Takes DOF as well as LoadPat, so only the strain on that degree of freedom is removed; the
	''' integer is not range-checked here.
	''' </summary>
	Private Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal DOF As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadStrain
		DeleteLoadStrain = ObjInner.DeleteLoadStrain(Name, LoadPat, DOF, ItemType)
	End Function

	Private Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeleteLoadTargetForce
		DeleteLoadTargetForce = ObjInner.DeleteLoadTargetForce(Name, LoadPat, ItemType)
	End Function

	''' <summary>
	''' Takes no LoadPat; only Name and ItemType choose what is removed.
	''' </summary>
	Private Function DeletePDeltaForce(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.DeletePDeltaForce
		DeletePDeltaForce = ObjInner.DeletePDeltaForce(Name, ItemType)
	End Function

	''' <summary>
	''' Returns two modifier values and takes no ItemType.
	''' </summary>
	Private Function GetDAMModifiers(ByVal Name As String, ByRef EAModifier As Double, ByRef EIModifier As Double) As Integer Implements cFrameObj.GetDAMModifiers
		GetDAMModifiers = ObjInner.GetDAMModifiers(Name, EAModifier, EIModifier)
	End Function

	''' <summary>
	''' Extends GetFireproofing with IncludeInSelfWeight, IncludeInGravityLoads and
	''' IncludeInThisLoadPattern. SetFireproofing_1 takes the same order.
	''' </summary>
	Private Function GetFireproofing_1(ByVal Name As String, ByRef MyType As Integer, ByRef Thickness As Double, ByRef Perimeter As Double, ByRef Density As Double, ByRef TF As Boolean, ByRef IncludeInSelfWeight As Boolean, ByRef IncludeInGravityLoads As Boolean, ByRef IncludeInThisLoadPattern As String) As Integer Implements cFrameObj.GetFireproofing_1
		GetFireproofing_1 = ObjInner.GetFireproofing_1(Name, MyType, Thickness, Perimeter, Density, TF, IncludeInSelfWeight, IncludeInGravityLoads, IncludeInThisLoadPattern)
	End Function

	Private Function GetInsertionPoint_1(ByVal Name As String, ByRef CardinalPoint As Integer, ByRef Mirror2 As Boolean, ByRef Mirror3 As Boolean, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer Implements cFrameObj.GetInsertionPoint_1
		GetInsertionPoint_1 = ObjInner.GetInsertionPoint_1(Name, CardinalPoint, Mirror2, Mirror3, StiffTransform, Offset1, Offset2, CSys)
	End Function

	''' <summary>
	''' Returns six Boolean DOF arrays and six matching value arrays. SetLoadDeformation packs the
	''' same data into one DOF array and one D array.
	''' </summary>
	Private Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef u3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadDeformation
		GetLoadDeformation = ObjInner.GetLoadDeformation(Name, NumberItems, FrameName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, U1, U2, u3, R1, R2, R3, ItemType)
	End Function

	''' <summary>
	''' The X, Y and Z arrays come with a CSys array, one entry per item.
	''' </summary>
	Private Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadGravity
		GetLoadGravity = ObjInner.GetLoadGravity(Name, NumberItems, FrameName, LoadPat, CSys, X, Y, Z, ItemType)
	End Function

	Private Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadStrain
		GetLoadStrain = ObjInner.GetLoadStrain(Name, NumberItems, FrameName, LoadPat, DOF, Val, PatternName, ItemType)
	End Function

	''' <summary>
	''' Twenty arrays come back next to NumberItems: FrameName, LoadPat, six Boolean DOF arrays, six
	''' force arrays and six arrays T1 to T6. SetLoadTargetForce takes only the three arrays DOF, F
	''' and RD.
	''' </summary>
	Private Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadTargetForce
		GetLoadTargetForce = ObjInner.GetLoadTargetForce(Name, NumberItems, FrameName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, P, V2, V3, T, M2, M3, T1, T2, T3, T4, T5, T6, ItemType)
	End Function

	Private Function GetLoadTransfer(ByVal Name As String, ByRef Val As Boolean) As Integer Implements cFrameObj.GetLoadTransfer
		GetLoadTransfer = ObjInner.GetLoadTransfer(Name, Val)
	End Function

	''' <summary>
	''' NumberForces counts the entries in the PDeltaForce, Dir and CSys arrays as filled by the
	''' inner call.
	''' </summary>
	Private Function GetPDeltaForce(ByVal Name As String, ByRef NumberForces As Integer, ByRef PDeltaForce() As Double, ByRef Dir() As Integer, ByRef CSys() As String) As Integer Implements cFrameObj.GetPDeltaForce
		GetPDeltaForce = ObjInner.GetPDeltaForce(Name, NumberForces, PDeltaForce, Dir, CSys)
	End Function

	''' <summary>
	''' IncludeInThisLoadPattern defaults to "None" here, a literal string handed on unchanged.
	''' </summary>
	Private Function SetFireproofing_1(ByVal Name As String, ByVal MyType As Integer, ByVal Thickness As Double, ByVal Perimeter As Double, ByVal Density As Double, ByVal TF As Boolean, ByVal IncludeInSelfWeight As Boolean, ByVal IncludeInGravityLoads As Boolean, Optional ByVal IncludeInThisLoadPattern As String = "None", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetFireproofing_1
		SetFireproofing_1 = ObjInner.SetFireproofing_1(Name, MyType, Thickness, Perimeter, Density, TF, IncludeInSelfWeight, IncludeInGravityLoads, IncludeInThisLoadPattern, ItemType)
	End Function

	''' <summary>
	''' Adds Mirror3 after Mirror2, so positional calls written for SetInsertionPoint cannot be
	''' reused without shifting every later argument.
	''' </summary>
	Private Function SetInsertionPoint_1(ByVal Name As String, ByVal CardinalPoint As Integer, ByVal Mirror2 As Boolean, ByVal Mirror3 As Boolean, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetInsertionPoint_1
		SetInsertionPoint_1 = ObjInner.SetInsertionPoint_1(Name, CardinalPoint, Mirror2, Mirror3, StiffTransform, Offset1, Offset2, CSys, ItemType)
	End Function

	''' <summary>
	''' DOF and D are ByRef input arrays; how their lengths must relate is left to the inner call.
	''' </summary>
	Private Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadDeformation
		SetLoadDeformation = ObjInner.SetLoadDeformation(Name, LoadPat, DOF, D, ItemType)
	End Function

	''' <summary>
	''' Replace comes before CSys here, whereas SetLoadDistributed and SetLoadPoint put CSys first.
	''' A positional caller must follow each member's own order.
	''' </summary>
	Private Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadGravity
		SetLoadGravity = ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
	End Function

	''' <summary>
	''' Replace precedes PatternName, the reverse of SetLoadTemperature.
	''' </summary>
	Private Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal DOF As Integer, ByVal Val As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadStrain
		SetLoadStrain = ObjInner.SetLoadStrain(Name, LoadPat, DOF, Val, Replace, PatternName, ItemType)
	End Function

	''' <summary>
	''' DOF, F and RD are input arrays passed ByRef together with LoadPat and ItemType.
	''' </summary>
	Private Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadTargetForce
		SetLoadTargetForce = ObjInner.SetLoadTargetForce(Name, LoadPat, DOF, F, RD, ItemType)
	End Function

	''' <summary>
	''' The Boolean is forwarded as val; the name differs only in case from GetLoadTransfer's Val,
	''' which does not matter in Visual Basic.
	''' </summary>
	Private Function SetLoadTransfer(ByVal Name As String, ByVal val As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetLoadTransfer
		SetLoadTransfer = ObjInner.SetLoadTransfer(Name, val, ItemType)
	End Function

	''' <summary>
	''' PatternName defaults to the literal passed here and is forwarded unchanged.
	''' </summary>
	Private Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetMatTemp
		SetMatTemp = ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
	End Function

	''' <summary>
	''' Replace is required and CSys defaults to "Global", followed by ItemType.
	''' </summary>
	Private Function SetPDeltaForce(ByVal Name As String, ByVal PDeltaForce As Double, ByVal Dir As Integer, ByVal Replace As Boolean, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetPDeltaForce
		SetPDeltaForce = ObjInner.SetPDeltaForce(Name, PDeltaForce, Dir, Replace, CSys, ItemType)
	End Function

	''' <summary>
	''' Identical to GetLoadDistributed except for the GUID output array, which comes just before
	''' ItemType.
	''' </summary>
	Private Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadDistributedWithGUID
		GetLoadDistributedWithGUID = ObjInner.GetLoadDistributedWithGUID(Name, NumberItems, FrameName, LoadPat, MyType, CSys, Dir, RD1, RD2, Dist1, Dist2, Val1, Val2, GUID, ItemType)
	End Function

	''' <summary>
	''' Identical to GetLoadPoint except for the GUID output array before ItemType.
	''' </summary>
	Private Function GetLoadPointWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef FrameName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.GetLoadPointWithGUID
		GetLoadPointWithGUID = ObjInner.GetLoadPointWithGUID(Name, NumberItems, FrameName, LoadPat, MyType, CSys, Dir, RelDist, Dist, Val, GUID, ItemType)
	End Function

	''' <summary>
	''' Takes no ItemType. GUID is ByRef, so whatever the inner call leaves in it is returned to the
	''' caller.
	''' </summary>
	Private Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist1 As Double, ByVal Dist2 As Double, ByVal Val1 As Double, ByVal Val2 As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True) As Integer Implements cFrameObj.SetLoadDistributedWithGUID
		SetLoadDistributedWithGUID = ObjInner.SetLoadDistributedWithGUID(Name, LoadPat, MyType, Dir, Dist1, Dist2, Val1, Val2, GUID, CSys, RelDist, Replace)
	End Function

	''' <summary>
	''' A load is identified only by Name and GUID, with no LoadPat or ItemType.
	''' </summary>
	Private Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer Implements cFrameObj.DeleteLoadDistributedWithGUID
		DeleteLoadDistributedWithGUID = ObjInner.DeleteLoadDistributedWithGUID(Name, GUID)
	End Function

	''' <summary>
	''' Mirrors SetLoadDistributedWithGUID: it takes no ItemType, and the ByRef GUID carries back
	''' the inner call's value.
	''' </summary>
	Private Function SetLoadPointWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Dist As Double, ByVal Val As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal RelDist As Boolean = True, Optional ByVal Replace As Boolean = True) As Integer Implements cFrameObj.SetLoadPointWithGUID
		SetLoadPointWithGUID = ObjInner.SetLoadPointWithGUID(Name, LoadPat, MyType, Dir, Dist, Val, GUID, CSys, RelDist, Replace)
	End Function

	''' <summary>
	''' As with the distributed variant, only Name and GUID identify the load to delete.
	''' </summary>
	Private Function DeleteLoadPointWithGUID(ByVal Name As String, ByVal GUID As String) As Integer Implements cFrameObj.DeleteLoadPointWithGUID
		DeleteLoadPointWithGUID = ObjInner.DeleteLoadPointWithGUID(Name, GUID)
	End Function

	''' <summary>
	''' SpanIndex, FoundationIndex and Part are forwarded unchanged; no range checks happen here.
	''' </summary>
	Private Function SetBridgeObjectFoundationFlag(ByVal Name As String, ByVal BObjName As String, ByVal SpanIndex As Integer, ByVal FoundationIndex As Integer, ByVal Part As eBridgeObjectFoundationPart, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cFrameObj.SetBridgeObjectFoundationFlag
		SetBridgeObjectFoundationFlag = ObjInner.SetBridgeObjectFoundationFlag(Name, BObjName, SpanIndex, FoundationIndex, Part, ItemType)
	End Function

	''' <summary>
	''' Hands an existing object to the base, which supplies it as ObjInner to every forwarding
	''' member above.
	''' </summary>
	Public Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub

	''' <summary>
	''' The channel-name overload also defers entirely to the base; the class does no further setup
	''' of its own.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
