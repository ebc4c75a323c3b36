' Adapts an inner area-object implementation to the cAreaObj interface. Each member is a private
' function that passes its arguments, in the order received, to the same-named member of ObjInner
' and returns that member's integer code unchanged. Four members, the two wind-pressure _1
' functions and the two bridge foundation flag functions, first call CheckVersionMethod and return
' -99 without touching ObjInner when it returns True. Results other than the return code come back
' through ByRef parameters filled by the inner call. Option Strict Off permits late-bound calls
' and implicit narrowing conversions anywhere in this file.
Option Strict Off
Option Explicit On

''' <summary>
''' No fields are declared here, so the inner object and anything else shared between members live
''' in cWrapper. Because every implementing function is Private, callers reach them only through a
''' reference typed as cAreaObj, never through wAreaObj itself.
''' </summary>
Friend Class wAreaObj
    Inherits cWrapper(Of cAreaObj)
    Implements cAreaObj

    ''' <summary>
    ''' Does no work of its own beyond handing both arguments to cWrapper. Nothing here checks that
    ''' objInner is non-null, so any such check has to happen in the base constructor.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        ' Visual Basic requires the base constructor call to be the first statement, so no
        ' validation or setup can run before it.
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' The X, Y and Z arrays and Name are passed ByRef and forwarded as they are, so a name the
    ''' inner call writes into Name reaches the caller's variable. The defaults shown apply only to
    ''' callers compiled against this declaration; callers using the interface get the interface's
    ''' defaults.
    ''' </summary>
    Private Function cAreaObj_AddByCoord(NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer Implements cAreaObj.AddByCoord
        cAreaObj_AddByCoord = ObjInner.AddByCoord(NumberPoints, X, Y, Z, Name, PropName, UserName, CSys)
    End Function

    ''' <summary>
    ''' Point holds point names rather than coordinates. The wrapper does not compare NumberPoints
    ''' with the array length, so any mismatch reaches the inner call unchecked.
    ''' </summary>
    Private Function cAreaObj_AddByPoint(NumberPoints As Integer, ByRef Point() As String, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "") As Integer Implements cAreaObj.AddByPoint
        cAreaObj_AddByPoint = ObjInner.AddByPoint(NumberPoints, Point, Name, PropName, UserName)
    End Function

    ''' <summary>
    ''' The success or failure of the rename comes only from the inner return code; the wrapper
    ''' keeps no cache of names that would need updating.
    ''' </summary>
    Private Function cAreaObj_ChangeName(Name As String, NewName As String) As Integer Implements cAreaObj.ChangeName
        cAreaObj_ChangeName = ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Count takes no arguments and passes the inner count straight through, so the value always
    ''' matches the inner object at the moment of the call.
    ''' </summary>
    Private Function cAreaObj_Count() As Integer Implements cAreaObj.Count
        cAreaObj_Count = ObjInner.Count()
    End Function

    ''' <summary>
    ''' ItemType defaults to eItemType.Objects, as it does for most members below, so leaving it out
    ''' acts on the named object only.
    ''' </summary>
    Private Function cAreaObj_Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.Delete
        cAreaObj_Delete = ObjInner.Delete(Name, ItemType)
    End Function

    ''' <summary>
    ''' This and the other Delete functions with a LoadPat argument all share the same Name,
    ''' LoadPat, ItemType shape and forward it unchanged.
    ''' </summary>
    Private Function cAreaObj_DeleteLoadTemperature(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadTemperature
        cAreaObj_DeleteLoadTemperature = ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadUniform(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadUniform
        cAreaObj_DeleteLoadUniform = ObjInner.DeleteLoadUniform(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadUniformToFrame(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadUniformToFrame
        cAreaObj_DeleteLoadUniformToFrame = ObjInner.DeleteLoadUniformToFrame(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadWindPressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadWindPressure
        cAreaObj_DeleteLoadWindPressure = ObjInner.DeleteLoadWindPressure(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteMass(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteMass
        cAreaObj_DeleteMass = ObjInner.DeleteMass(Name, ItemType)
    End Function

    Private Function cAreaObj_DeleteModifiers(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteModifiers
        cAreaObj_DeleteModifiers = ObjInner.DeleteModifiers(Name, ItemType)
    End Function

    Private Function cAreaObj_DeleteSpring(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteSpring
        cAreaObj_DeleteSpring = ObjInner.DeleteSpring(Name, ItemType)
    End Function

    ''' <summary>
    ''' ConstraintExists is an output only; whatever value the caller passes in is left for the
    ''' inner call to overwrite.
    ''' </summary>
    Private Function cAreaObj_GetEdgeConstraint(Name As String, ByRef ConstraintExists As Boolean) As Integer Implements cAreaObj.GetEdgeConstraint
        cAreaObj_GetEdgeConstraint = ObjInner.GetEdgeConstraint(Name, ConstraintExists)
    End Function

    ''' <summary>
    ''' NElm and Elm are both outputs. Any resizing of Elm is done by the inner call, which is why
    ''' the array is passed ByRef.
    ''' </summary>
    Private Function cAreaObj_GetElm(Name As String, ByRef NElm As Integer, ByRef Elm() As String) As Integer Implements cAreaObj.GetElm
        cAreaObj_GetElm = ObjInner.GetElm(Name, NElm, Elm)
    End Function

    Private Function cAreaObj_GetGUID(Name As String, ByRef GUID As String) As Integer Implements cAreaObj.GetGUID
        cAreaObj_GetGUID = ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' The NumberItems output says how many entries of the parallel output arrays AreaName,
    ''' LoadPat, MyType, Value and PatternName belong together. Index i across all five describes
    ''' one temperature load.
    ''' </summary>
    Private Function cAreaObj_GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Value() As Double, ByRef [PatternName]() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadTemperature
        cAreaObj_GetLoadTemperature = ObjInner.GetLoadTemperature(Name, NumberItems, AreaName, LoadPat, MyType, Value, [PatternName], ItemType)
    End Function

    ''' <summary>
    ''' CSys, Dir and Value are parallel outputs lined up with AreaName and LoadPat by index, up to
    ''' NumberItems entries.
    ''' </summary>
    Private Function cAreaObj_GetLoadUniform(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadUniform
        cAreaObj_GetLoadUniform = ObjInner.GetLoadUniform(Name, NumberItems, AreaName, LoadPat, CSys, Dir, Value, ItemType)
    End Function

    Private Function cAreaObj_GetLoadUniformToFrame(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef DistType() As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadUniformToFrame
        cAreaObj_GetLoadUniformToFrame = ObjInner.GetLoadUniformToFrame(Name, NumberItems, AreaName, LoadPat, CSys, Dir, Value, DistType, ItemType)
    End Function

    ''' <summary>
    ''' This older form has no DistributionType output; GetLoadWindPressure_1 below is the variant
    ''' that adds it.
    ''' </summary>
    Private Function cAreaObj_GetLoadWindPressure(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Cp() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadWindPressure
        cAreaObj_GetLoadWindPressure = ObjInner.GetLoadWindPressure(Name, NumberItems, AreaName, LoadPat, MyType, Cp, ItemType)
    End Function

    ''' <summary>
    ''' The Advanced output only reports a flag. The full advanced axis settings are read separately
    ''' through GetLocalAxesAdvanced.
    ''' </summary>
    Private Function cAreaObj_GetLocalAxes(Name As String, ByRef Ang As Double, ByRef [Advanced] As Boolean) As Integer Implements cAreaObj.GetLocalAxes
        cAreaObj_GetLocalAxes = ObjInner.GetLocalAxes(Name, Ang, [Advanced])
    End Function

    Private Function cAreaObj_GetMass(Name As String, ByRef MassOverL2 As Double) As Integer Implements cAreaObj.GetMass
        cAreaObj_GetMass = ObjInner.GetMass(Name, MassOverL2)
    End Function

    Private Function cAreaObj_GetMaterialOverwrite(Name As String, ByRef PropName As String) As Integer Implements cAreaObj.GetMaterialOverwrite
        cAreaObj_GetMaterialOverwrite = ObjInner.GetMaterialOverwrite(Name, PropName)
    End Function

    ''' <summary>
    ''' Value is ByRef so the inner call can fill or resize the caller's array; the wrapper does not
    ''' check its length.
    ''' </summary>
    Private Function cAreaObj_GetModifiers(Name As String, ByRef Value() As Double) As Integer Implements cAreaObj.GetModifiers
        cAreaObj_GetModifiers = ObjInner.GetModifiers(Name, Value)
    End Function

    ''' <summary>
    ''' NumberNames and MyName are both written by the inner call; no name filtering happens in the
    ''' wrapper.
    ''' </summary>
    Private Function cAreaObj_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cAreaObj.GetNameList
        cAreaObj_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Private Function cAreaObj_GetOpening(Name As String, ByRef IsOpening As Boolean) As Integer Implements cAreaObj.GetOpening
        cAreaObj_GetOpening = ObjInner.GetOpening(Name, IsOpening)
    End Function

    Private Function cAreaObj_GetPoints(Name As String, ByRef NumberPoints As Integer, ByRef Point() As String) As Integer Implements cAreaObj.GetPoints
        cAreaObj_GetPoints = ObjInner.GetPoints(Name, NumberPoints, Point)
    End Function

    Private Function cAreaObj_GetProperty(Name As String, ByRef PropName As String) As Integer Implements cAreaObj.GetProperty
        cAreaObj_GetProperty = ObjInner.GetProperty(Name, PropName)
    End Function

    ''' <summary>
    ''' GetSelectedEdge below reports selection per edge, whereas this function returns a single
    ''' flag for the whole object.
    ''' </summary>
    Private Function cAreaObj_GetSelected(Name As String, ByRef Selected As Boolean) As Integer Implements cAreaObj.GetSelected
        cAreaObj_GetSelected = ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' NumberEdges tells how many leading entries of Selected are meaningful after the call.
    ''' </summary>
    Private Function cAreaObj_GetSelectedEdge(Name As String, ByRef NumberEdges As Integer, ByRef Selected() As Boolean) As Integer Implements cAreaObj.GetSelectedEdge
        cAreaObj_GetSelectedEdge = ObjInner.GetSelectedEdge(Name, NumberEdges, Selected)
    End Function

    ''' <summary>
    ''' IsGlobal defaults to True here, and the flag is forwarded untouched, so a caller that omits
    ''' it gets whatever the inner call does for True.
    ''' </summary>
    Private Function cAreaObj_GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer Implements cAreaObj.GetTransformationMatrix
        cAreaObj_GetTransformationMatrix = ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    Private Function cAreaObj_SetEdgeConstraint(Name As String, ConstraintExists As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetEdgeConstraint
        cAreaObj_SetEdgeConstraint = ObjInner.SetEdgeConstraint(Name, ConstraintExists, ItemType)
    End Function

    ''' <summary>
    ''' Remove defaults to False, so a call without it adds the object to GroupName; passing True
    ''' sends the same call with the flag inverted to the inner object.
    ''' </summary>
    Private Function cAreaObj_SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetGroupAssign
        cAreaObj_SetGroupAssign = ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    ''' <summary>
    ''' GUID defaults to an empty string, and that value is forwarded like any other. Any special
    ''' handling of an empty GUID belongs to the inner implementation.
    ''' </summary>
    Private Function cAreaObj_SetGUID(Name As String, Optional GUID As String = "") As Integer Implements cAreaObj.SetGUID
        cAreaObj_SetGUID = ObjInner.SetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' PatternName comes before Replace here, whereas SetLoadStrain below takes Replace before
    ''' PatternName. Callers that pass arguments by position must follow each declaration's own
    ''' order.
    ''' </summary>
    Private Function cAreaObj_SetLoadTemperature(Name As String, LoadPat As String, MyType As Integer, Value As Double, Optional [PatternName] As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadTemperature
        cAreaObj_SetLoadTemperature = ObjInner.SetLoadTemperature(Name, LoadPat, MyType, Value, [PatternName], Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace defaults to True and CSys to "Global", so an omitted Replace asks the inner call to
    ''' replace rather than add; the wrapper only forwards the flag.
    ''' </summary>
    Private Function cAreaObj_SetLoadUniform(Name As String, LoadPat As String, Value As Double, Dir As Integer, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadUniform
        cAreaObj_SetLoadUniform = ObjInner.SetLoadUniform(Name, LoadPat, Value, Dir, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' DistType is required here and is passed between Dir and Replace, matching the order of the
    ''' inner member.
    ''' </summary>
    Private Function cAreaObj_SetLoadUniformToFrame(Name As String, LoadPat As String, Value As Double, Dir As Integer, DistType As Integer, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadUniformToFrame
        cAreaObj_SetLoadUniformToFrame = ObjInner.SetLoadUniformToFrame(Name, LoadPat, Value, Dir, DistType, Replace, CSys, ItemType)
    End Function

    Private Function cAreaObj_SetLoadWindPressure(Name As String, LoadPat As String, MyType As Integer, Cp As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadWindPressure
        cAreaObj_SetLoadWindPressure = ObjInner.SetLoadWindPressure(Name, LoadPat, MyType, Cp, ItemType)
    End Function

    Private Function cAreaObj_SetLocalAxes(Name As String, Ang As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLocalAxes
        cAreaObj_SetLocalAxes = ObjInner.SetLocalAxes(Name, Ang, ItemType)
    End Function

    ''' <summary>
    ''' Unlike the load setters such as SetLoadUniform, Replace defaults to False here, so omitting
    ''' it asks the inner call to add to the existing mass.
    ''' </summary>
    Private Function cAreaObj_SetMass(Name As String, MassOverL2 As Double, Optional Replace As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMass
        cAreaObj_SetMass = ObjInner.SetMass(Name, MassOverL2, Replace, ItemType)
    End Function

    Private Function cAreaObj_SetMaterialOverwrite(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMaterialOverwrite
        cAreaObj_SetMaterialOverwrite = ObjInner.SetMaterialOverwrite(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' Value is passed ByRef even though this is a setter, so the inner call receives the caller's
    ''' own array rather than a new one.
    ''' </summary>
    Private Function cAreaObj_SetModifiers(Name As String, ByRef Value() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetModifiers
        cAreaObj_SetModifiers = ObjInner.SetModifiers(Name, Value, ItemType)
    End Function

    Private Function cAreaObj_SetOpening(Name As String, IsOpening As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetOpening
        cAreaObj_SetOpening = ObjInner.SetOpening(Name, IsOpening, ItemType)
    End Function

    Private Function cAreaObj_SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetProperty
        cAreaObj_SetProperty = ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    Private Function cAreaObj_SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetSelected
        cAreaObj_SetSelected = ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' EdgeNum has no ItemType companion, so this applies to one edge of one named object only.
    ''' </summary>
    Private Function cAreaObj_SetSelectedEdge(Name As String, EdgeNum As Integer, Selected As Boolean) As Integer Implements cAreaObj.SetSelectedEdge
        cAreaObj_SetSelectedEdge = ObjInner.SetSelectedEdge(Name, EdgeNum, Selected)
    End Function

    ''' <summary>
    ''' NumberGroups and Groups are outputs paired by index, with NumberGroups giving the count of
    ''' meaningful entries.
    ''' </summary>
    Private Function cAreaObj_GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cAreaObj.GetGroupAssign
        cAreaObj_GetGroupAssign = ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    ''' <summary>
    ''' When CheckVersionMethod returns True, the function returns -99 and skips ObjInner. For
    ''' example, a True result leaves NumberItems, DistributionType and the other ByRef outputs
    ''' holding whatever the caller put in them before the call.
    ''' </summary>
    Private Function cAreaObj_GetLoadWindPressure_1(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Cp() As Double, ByRef DistributionType() As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadWindPressure_1
        ' If evaluates only the branch it selects, so the inner member is not called at all on the
        ' -99 path.
        cAreaObj_GetLoadWindPressure_1 = If(CheckVersionMethod(1.008, 1.008, 1.008, 0, 0), _
            -99, _
            ObjInner.GetLoadWindPressure_1(Name, NumberItems, AreaName, LoadPat, MyType, Cp, DistributionType, ItemType))
    End Function

    ''' <summary>
    ''' Uses the same guard arguments as GetLoadWindPressure_1. On a True result nothing is sent to
    ''' ObjInner and the caller gets -99 instead of an inner code.
    ''' </summary>
    Private Function cAreaObj_SetLoadWindPressure_1(Name As String, LoadPat As String, MyType As Integer, Cp As Double, DistributionType As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadWindPressure_1
        cAreaObj_SetLoadWindPressure_1 = If(CheckVersionMethod(1.008, 1.008, 1.008, 0, 0), _
            -99, _
            ObjInner.SetLoadWindPressure_1(Name, LoadPat, MyType, Cp, DistributionType, ItemType))
    End Function

    ''' <summary>
    ''' PlDir, PlPt and PlVect are ByRef arrays passed as given; their required lengths are not
    ''' checked here.
    ''' </summary>
    Private Function cAreaObj_SetLocalAxesAdvanced(Name As String, Active As Boolean, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLocalAxesAdvanced
        cAreaObj_SetLocalAxesAdvanced = ObjInner.SetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
    End Function

    ''' <summary>
    ''' OffsetType, OffsetPattern and OffsetPatternSF are forwarded together with Offset, and
    ''' GetOffsets returns the same four values in the same order.
    ''' </summary>
    Private Function cAreaObj_SetOffsets(Name As String, OffsetType As Integer, OffsetPattern As String, OffsetPatternSF As Double, ByRef Offset() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetOffsets
        cAreaObj_SetOffsets = ObjInner.SetOffsets(Name, OffsetType, OffsetPattern, OffsetPatternSF, Offset, ItemType)
    End Function

    ''' <summary>
    ''' CSys defaults to "Local", unlike the "Global" default of the load setters, and Replace has
    ''' no default, so every caller must supply it. Vec is a single array here, while GetSpring
    ''' returns the vector as separate VecX, VecY and VecZ arrays.
    ''' </summary>
    Private Function cAreaObj_SetSpring(Name As String, MyType As Integer, S As Double, SimpleSpringType As Integer, LinkProp As String, Face As Integer, SpringLocalOneType As Integer, Dir As Integer, Outward As Boolean, ByRef Vec() As Double, Ang As Double, Replace As Boolean, Optional CSys As String = "Local", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetSpring
        cAreaObj_SetSpring = ObjInner.SetSpring(Name, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, Vec, Ang, Replace, CSys, ItemType)
    End Function

    Private Function cAreaObj_SetThickness(Name As String, ThicknessType As Integer, ThicknessPattern As String, ThicknessPatternSF As Double, ByRef Thickness() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetThickness
        cAreaObj_SetThickness = ObjInner.SetThickness(Name, ThicknessType, ThicknessPattern, ThicknessPatternSF, Thickness, ItemType)
    End Function

    ''' <summary>
    ''' All eighteen settings after MeshType are optional, with N1 and N2 defaulting to 2, sizes and
    ''' Rotation to 0, flags to False and Group to "ALL". They are forwarded in the order declared.
    ''' </summary>
    Private Function cAreaObj_SetAutoMesh(Name As String, MeshType As Integer, Optional N1 As Integer = 2, Optional N2 As Integer = 2, Optional MaxSize1 As Double = 0, Optional MaxSize2 As Double = 0, Optional PointOnEdgeFromLine As Boolean = False, Optional PointOnEdgeFromPoint As Boolean = False, Optional ExtendCookieCutLines As Boolean = False, Optional Rotation As Double = 0, Optional MaxSizeGeneral As Double = 0, Optional LocalAxesOnEdge As Boolean = False, Optional LocalAxesOnFace As Boolean = False, Optional RestraintsOnEdge As Boolean = False, Optional RestraintsOnFace As Boolean = False, Optional Group As String = "ALL", Optional SubMesh As Boolean = False, Optional SubMeshSize As Double = 0, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetAutoMesh
        cAreaObj_SetAutoMesh = ObjInner.SetAutoMesh(Name, MeshType, N1, N2, MaxSize1, MaxSize2, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, RestraintsOnFace, Group, SubMesh, SubMeshSize, ItemType)
    End Function

    ''' <summary>
    ''' Returns the same settings SetAutoMesh accepts, in the same order, but takes no ItemType, so
    ''' it reads one named object only.
    ''' </summary>
    Private Function cAreaObj_GetAutoMesh(Name As String, ByRef MeshType As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MaxSize1 As Double, ByRef MaxSize2 As Double, ByRef PointOnEdgeFromLine As Boolean, ByRef PointOnEdgeFromPoint As Boolean, ByRef ExtendCookieCutLines As Boolean, ByRef Rotation As Double, ByRef MaxSizeGeneral As Double, ByRef LocalAxesOnEdge As Boolean, ByRef LocalAxesOnFace As Boolean, ByRef RestraintsOnEdge As Boolean, ByRef RestraintsOnFace As Boolean, ByRef Group As String, ByRef SubMesh As Boolean, ByRef SubMeshSize As Double) As Integer Implements cAreaObj.GetAutoMesh
        cAreaObj_GetAutoMesh = ObjInner.GetAutoMesh(Name, MeshType, N1, N2, MaxSize1, MaxSize2, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, RestraintsOnFace, Group, SubMesh, SubMeshSize)
    End Function

    ''' <summary>
    ''' Mirrors SetLocalAxesAdvanced with every setting turned into a ByRef output, including the
    ''' three arrays.
    ''' </summary>
    Private Function cAreaObj_GetLocalAxesAdvanced(Name As String, ByRef Active As Boolean, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cAreaObj.GetLocalAxesAdvanced
        cAreaObj_GetLocalAxesAdvanced = ObjInner.GetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
    End Function

    Private Function cAreaObj_GetOffsets(Name As String, ByRef OffsetType As Integer, ByRef OffsetPattern As String, ByRef OffsetPatternSF As Double, ByRef Offset() As Double) As Integer Implements cAreaObj.GetOffsets
        cAreaObj_GetOffsets = ObjInner.GetOffsets(Name, OffsetType, OffsetPattern, OffsetPatternSF, Offset)
    End Function

    ''' <summary>
    ''' NumberSprings says how many entries of each of the fourteen parallel output arrays describe
    ''' springs, one spring per index.
    ''' </summary>
    Private Function cAreaObj_GetSpring(Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef Face() As Integer, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Outward() As Boolean, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cAreaObj.GetSpring
        cAreaObj_GetSpring = ObjInner.GetSpring(Name, NumberSprings, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, VecX, VecY, VecZ, CSys, Ang)
    End Function

    ''' <summary>
    ''' ThicknessType, pattern, scale factor and Thickness come back in the same order SetThickness
    ''' accepts them.
    ''' </summary>
    Private Function cAreaObj_GetThickness(Name As String, ByRef ThicknessType As Integer, ByRef ThicknessPattern As String, ByRef ThicknessPatternSF As Double, ByRef Thickness() As Double) As Integer Implements cAreaObj.GetThickness
        cAreaObj_GetThickness = ObjInner.GetThickness(Name, ThicknessType, ThicknessPattern, ThicknessPatternSF, Thickness)
    End Function

    Private Function cAreaObj_DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadGravity
        cAreaObj_DeleteLoadGravity = ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadPorePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadPorePressure
        cAreaObj_DeleteLoadPorePressure = ObjInner.DeleteLoadPorePressure(Name, LoadPat, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadRotate(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadRotate
        cAreaObj_DeleteLoadRotate = ObjInner.DeleteLoadRotate(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' This is the only Delete function here that takes an extra Component argument between LoadPat
    ''' and ItemType, so strain loads can be removed one component at a time.
    ''' </summary>
    Private Function cAreaObj_DeleteLoadStrain(Name As String, LoadPat As String, Component As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadStrain
        cAreaObj_DeleteLoadStrain = ObjInner.DeleteLoadStrain(Name, LoadPat, Component, ItemType)
    End Function

    Private Function cAreaObj_DeleteLoadSurfacePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadSurfacePressure
        cAreaObj_DeleteLoadSurfacePressure = ObjInner.DeleteLoadSurfacePressure(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' CSys, X, Y and Z are parallel outputs, one gravity multiplier set per index up to
    ''' NumberItems.
    ''' </summary>
    Private Function cAreaObj_GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadGravity
        cAreaObj_GetLoadGravity = ObjInner.GetLoadGravity(Name, NumberItems, AreaName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    Private Function cAreaObj_GetLoadPorePressure(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef [PatternName]() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadPorePressure
        cAreaObj_GetLoadPorePressure = ObjInner.GetLoadPorePressure(Name, NumberItems, AreaName, LoadPat, Value, [PatternName], ItemType)
    End Function

    Private Function cAreaObj_GetLoadRotate(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadRotate
        cAreaObj_GetLoadRotate = ObjInner.GetLoadRotate(Name, NumberItems, AreaName, LoadPat, Value, ItemType)
    End Function

    ''' <summary>
    ''' Component is an output array here, lining up by index with Value and PatternName.
    ''' </summary>
    Private Function cAreaObj_GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef [PatternName]() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadStrain
        cAreaObj_GetLoadStrain = ObjInner.GetLoadStrain(Name, NumberItems, AreaName, LoadPat, Component, Value, [PatternName], ItemType)
    End Function

    ''' <summary>
    ''' Face, Value and PatternName are parallel by index, up to NumberItems entries.
    ''' </summary>
    Private Function cAreaObj_GetLoadSurfacePressure(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef [PatternName]() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadSurfacePressure
        cAreaObj_GetLoadSurfacePressure = ObjInner.GetLoadSurfacePressure(Name, NumberItems, AreaName, LoadPat, Face, Value, [PatternName], ItemType)
    End Function

    ''' <summary>
    ''' Temp and PatternName are single values rather than arrays, since one material temperature is
    ''' read per named object.
    ''' </summary>
    Private Function cAreaObj_GetMatTemp(Name As String, ByRef Temp As Double, ByRef [PatternName] As String) As Integer Implements cAreaObj.GetMatTemp
        cAreaObj_GetMatTemp = ObjInner.GetMatTemp(Name, Temp, [PatternName])
    End Function

    ''' <summary>
    ''' X, Y and Z are scalars here, while GetLoadGravity returns them as arrays, one per stored
    ''' load.
    ''' </summary>
    Private Function cAreaObj_SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadGravity
        cAreaObj_SetLoadGravity = ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    Private Function cAreaObj_SetLoadPorePressure(Name As String, LoadPat As String, Value As Double, Optional [PatternName] As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadPorePressure
        cAreaObj_SetLoadPorePressure = ObjInner.SetLoadPorePressure(Name, LoadPat, Value, [PatternName], Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace defaults to False, unlike SetLoadPorePressure and SetLoadSurfacePressure, so
    ''' omitting it asks the inner call to add rather than replace.
    ''' </summary>
    Private Function cAreaObj_SetLoadRotate(Name As String, LoadPat As String, Value As Double, Optional Replace As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadRotate
        cAreaObj_SetLoadRotate = ObjInner.SetLoadRotate(Name, LoadPat, Value, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace comes before PatternName in this declaration, the reverse of SetLoadTemperature and
    ''' SetLoadPorePressure.
    ''' </summary>
    Private Function cAreaObj_SetLoadStrain(Name As String, LoadPat As String, Component As Integer, Value As Double, Optional Replace As Boolean = True, Optional [PatternName] As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadStrain
        cAreaObj_SetLoadStrain = ObjInner.SetLoadStrain(Name, LoadPat, Component, Value, Replace, [PatternName], ItemType)
    End Function

    Private Function cAreaObj_SetLoadSurfacePressure(Name As String, LoadPat As String, Face As Integer, Value As Double, Optional [PatternName] As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadSurfacePressure
        cAreaObj_SetLoadSurfacePressure = ObjInner.SetLoadSurfacePressure(Name, LoadPat, Face, Value, [PatternName], Replace, ItemType)
    End Function

    Private Function cAreaObj_SetMatTemp(Name As String, Temp As Double, Optional [PatternName] As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMatTemp
        cAreaObj_SetMatTemp = ObjInner.SetMatTemp(Name, Temp, [PatternName], ItemType)
    End Function

    ''' <summary>
    ''' ItemType is declared Optional ByRef here, unlike every other member, so a value the inner
    ''' call writes back into it reaches the caller's variable. A True result from
    ''' CheckVersionMethod returns -99 and leaves all outputs untouched.
    ''' </summary>
    Private Function cAreaObj_GetBridgeObjectFoundationFlag(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef BObjName() As String, ByRef SpanIndex() As Integer, ByRef FoundationIndex() As Integer, ByRef Part() As eBridgeObjectFoundationPart, Optional ByRef ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetBridgeObjectFoundationFlag
        cAreaObj_GetBridgeObjectFoundationFlag = If(CheckVersionMethod(1.001, 0, 1.001, 0, 0), _
            -99, _
            ObjInner.GetBridgeObjectFoundationFlag(Name, NumberItems, AreaName, BObjName, SpanIndex, FoundationIndex, Part, ItemType))
    End Function

    ''' <summary>
    ''' Guarded by the same CheckVersionMethod arguments as GetBridgeObjectFoundationFlag, so both
    ''' members of the pair either reach ObjInner or both return -99 for a given wrapper.
    ''' </summary>
    Private Function cAreaObj_SetBridgeObjectFoundationFlag(Name As String, BObjName As String, SpanIndex As Integer, FoundationIndex As Integer, Part As eBridgeObjectFoundationPart, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetBridgeObjectFoundationFlag
        cAreaObj_SetBridgeObjectFoundationFlag = If(CheckVersionMethod(1.001, 0, 1.001, 0, 0), _
            -99, _
            ObjInner.SetBridgeObjectFoundationFlag(Name, BObjName, SpanIndex, FoundationIndex, Part, ItemType))
    End Function
End Class
