''' <summary>
''' Implements the cAreaObj interface by forwarding each member, argument for argument, to the inner
''' object reached through the cWrapper base, and returning that call's integer result unchanged. No
''' member keeps state, checks input or catches errors, so what happens on empty names, unknown
''' objects, null arrays or a failing call is decided entirely by the inner object. The members are
''' Private, so from outside the class they are reached only through a cAreaObj reference; omitted
''' optional arguments are therefore filled from the interface's declaration at the call site and
''' then passed on explicitly. ByRef parameters are handed straight through, so counts, flags and
''' arrays written by the inner call land in the caller's own variables. An instance is built either
''' from an existing object or from a channel name, and both constructors pass their argument to the
''' base constructor.
''' </summary>
Friend Class wAreaObj
    Inherits cWrapper(Of cAreaObj)
    Implements cAreaObj

#Region "Wrapper for cAreaObj"
    ''' <summary>
    ''' Name is ByRef, so a name the inner call writes back replaces the caller's variable. The X, Y
    ''' and Z arrays are also passed by reference, so any change the inner call makes to them
    ''' reaches the caller.
    ''' </summary>
    Private Function AddByCoord(ByVal NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer Implements cAreaObj.AddByCoord
        ' The inner call binds by position, so reordering these eight arguments would pair
        ' coordinates or names with the wrong inner parameters, and this class would raise no
        ' error.
        Return ObjInner.AddByCoord(NumberPoints, X, Y, Z, Name, PropName, UserName, CSys)
    End Function

    ''' <summary>
    ''' Takes the same shape as AddByCoord, but with existing point names in Point instead of three
    ''' coordinate arrays, and with no coordinate-system argument.
    ''' </summary>
    Private Function AddByPoint(ByVal NumberPoints As Integer, ByRef Point() As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer Implements cAreaObj.AddByPoint
        Return ObjInner.AddByPoint(NumberPoints, Point, Name, PropName, UserName)
    End Function

    ''' <summary>
    ''' Both names go by value. This class does not check that NewName differs from Name or is
    ''' unused; the result is whatever the inner call returns.
    ''' </summary>
    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cAreaObj.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Takes no arguments, so the value reflects the inner object's state at the moment of the
    ''' call.
    ''' </summary>
    Private Function Count() As Integer Implements cAreaObj.Count
        Return ObjInner.Count()
    End Function

    ''' <summary>
    ''' ItemType defaults to eItemType.Objects here, and the same default appears on every member
    ''' below that takes ItemType.
    ''' </summary>
    Private Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.Delete
        Return ObjInner.Delete(Name, ItemType)
    End Function

    ''' <summary>
    ''' Every DeleteLoad member takes Name, LoadPat and ItemType in that order. DeleteLoadStrain
    ''' alone adds Component between LoadPat and ItemType.
    ''' </summary>
    Private Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadTemperature
        Return ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadUniform(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadUniform
        Return ObjInner.DeleteLoadUniform(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadUniformToFrame(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadUniformToFrame
        Return ObjInner.DeleteLoadUniformToFrame(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadWindPressure(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadWindPressure
        Return ObjInner.DeleteLoadWindPressure(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' DeleteMass, DeleteModifiers and DeleteSpring take no load pattern, so they are addressed by
    ''' Name and ItemType alone.
    ''' </summary>
    Private Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteMass
        Return ObjInner.DeleteMass(Name, ItemType)
    End Function

    Private Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteModifiers
        Return ObjInner.DeleteModifiers(Name, ItemType)
    End Function

    Private Function DeleteSpring(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteSpring
        Return ObjInner.DeleteSpring(Name, ItemType)
    End Function

    ''' <summary>
    ''' ConstraintExists is ByRef, so the flag comes back through the caller's variable, separate
    ''' from the integer return value.
    ''' </summary>
    Private Function GetEdgeConstraint(ByVal Name As String, ByRef ConstraintExists As Boolean) As Integer Implements cAreaObj.GetEdgeConstraint
        Return ObjInner.GetEdgeConstraint(Name, ConstraintExists)
    End Function

    ''' <summary>
    ''' NElm and Elm are both written through ByRef. Because Elm is a ByRef array, the inner call
    ''' may hand back a different or resized array in place of the caller's.
    ''' </summary>
    Private Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String) As Integer Implements cAreaObj.GetElm
        Return ObjInner.GetElm(Name, NElm, Elm)
    End Function

    Private Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cAreaObj.GetGUID
        Return ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' NumberItems and the five arrays all come back through ByRef. Name and ItemType are the only
    ''' inputs.
    ''' </summary>
    Private Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadTemperature
        Return ObjInner.GetLoadTemperature(Name, NumberItems, AreaName, LoadPat, MyType, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Compared with GetLoadTemperature, this returns CSys and Dir arrays in place of MyType and
    ''' PatternName, in the order CSys, Dir, Value.
    ''' </summary>
    Private Function GetLoadUniform(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadUniform
        Return ObjInner.GetLoadUniform(Name, NumberItems, AreaName, LoadPat, CSys, Dir, Value, ItemType)
    End Function

    ''' <summary>
    ''' Returns the same outputs as GetLoadUniform plus a DistType array, placed after Value and
    ''' before ItemType.
    ''' </summary>
    Private Function GetLoadUniformToFrame(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef DistType() As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadUniformToFrame
        Return ObjInner.GetLoadUniformToFrame(Name, NumberItems, AreaName, LoadPat, CSys, Dir, Value, DistType, ItemType)
    End Function

    ''' <summary>
    ''' Returns MyType and Cp arrays. GetLoadWindPressure_1 further down returns the same arrays
    ''' plus DistributionType; both remain separate interface members.
    ''' </summary>
    Private Function GetLoadWindPressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Cp() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadWindPressure
        Return ObjInner.GetLoadWindPressure(Name, NumberItems, AreaName, LoadPat, MyType, Cp, ItemType)
    End Function

    ''' <summary>
    ''' Ang and Advanced both come back through ByRef. SetLocalAxes sets only Ang, while the
    ''' advanced settings travel through SetLocalAxesAdvanced and GetLocalAxesAdvanced.
    ''' </summary>
    Private Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer Implements cAreaObj.GetLocalAxes
        Return ObjInner.GetLocalAxes(Name, Ang, Advanced)
    End Function

    ''' <summary>
    ''' Returns a single Double through ByRef. The matching setter SetMass also takes Replace and
    ''' ItemType.
    ''' </summary>
    Private Function GetMass(ByVal Name As String, ByRef MassOverL2 As Double) As Integer Implements cAreaObj.GetMass
        Return ObjInner.GetMass(Name, MassOverL2)
    End Function

    Private Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer Implements cAreaObj.GetMaterialOverwrite
        Return ObjInner.GetMaterialOverwrite(Name, PropName)
    End Function

    ''' <summary>
    ''' Value is a ByRef array here and in SetModifiers, so the same array variable serves as output
    ''' here and as input there.
    ''' </summary>
    Private Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements cAreaObj.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function

    ''' <summary>
    ''' Needs no Name. NumberNames and MyName are both outputs.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cAreaObj.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' IsOpening is the output. SetOpening takes it by value, together with ItemType.
    ''' </summary>
    Private Function GetOpening(ByVal Name As String, ByRef IsOpening As Boolean) As Integer Implements cAreaObj.GetOpening
        Return ObjInner.GetOpening(Name, IsOpening)
    End Function

    ''' <summary>
    ''' NumberPoints and Point are outputs here, with the same shape as the inputs of AddByPoint.
    ''' </summary>
    Private Function GetPoints(ByVal Name As String, ByRef NumberPoints As Integer, ByRef Point() As String) As Integer Implements cAreaObj.GetPoints
        Return ObjInner.GetPoints(Name, NumberPoints, Point)
    End Function

    Private Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer Implements cAreaObj.GetProperty
        Return ObjInner.GetProperty(Name, PropName)
    End Function

    Private Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cAreaObj.GetSelected
        Return ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' NumberEdges and the Selected array come back together. SetSelectedEdge changes one edge at a
    ''' time, chosen by EdgeNum.
    ''' </summary>
    Private Function GetSelectedEdge(ByVal Name As String, ByRef NumberEdges As Integer, ByRef Selected() As Boolean) As Integer Implements cAreaObj.GetSelectedEdge
        Return ObjInner.GetSelectedEdge(Name, NumberEdges, Selected)
    End Function

    ''' <summary>
    ''' IsGlobal defaults to True, and Value is an output array.
    ''' </summary>
    Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements cAreaObj.GetTransformationMatrix
        Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    Private Function SetEdgeConstraint(ByVal Name As String, ByVal ConstraintExists As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetEdgeConstraint
        Return ObjInner.SetEdgeConstraint(Name, ConstraintExists, ItemType)
    End Function

    ''' <summary>
    ''' Remove defaults to False and sits before ItemType. Both are optional, so a caller can give
    ''' Remove without ItemType but not the other way round without naming arguments.
    ''' </summary>
    Private Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetGroupAssign
        Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    Private Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements cAreaObj.SetGUID
        Return ObjInner.SetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' PatternName comes before Replace here, as in SetLoadPorePressure and SetLoadSurfacePressure.
    ''' SetLoadStrain uses the opposite order, and since all calls are positional, each order must
    ''' be kept as it is.
    ''' </summary>
    Private Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Value As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadTemperature
        Return ObjInner.SetLoadTemperature(Name, LoadPat, MyType, Value, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace comes before CSys; the defaults are True and "Global". SetLoadGravity and
    ''' SetLoadUniformToFrame follow the same order.
    ''' </summary>
    Private Function SetLoadUniform(ByVal Name As String, ByVal LoadPat As String, ByVal Value As Double, ByVal Dir As Integer, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadUniform
        Return ObjInner.SetLoadUniform(Name, LoadPat, Value, Dir, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' Has the same arguments as SetLoadUniform, with DistType inserted after Dir.
    ''' </summary>
    Private Function SetLoadUniformToFrame(ByVal Name As String, ByVal LoadPat As String, ByVal Value As Double, ByVal Dir As Integer, ByVal DistType As Integer, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadUniformToFrame
        Return ObjInner.SetLoadUniformToFrame(Name, LoadPat, Value, Dir, DistType, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' Takes no Replace argument, unlike the other load setters in this class.
    ''' </summary>
    Private Function SetLoadWindPressure(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Cp As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadWindPressure
        Return ObjInner.SetLoadWindPressure(Name, LoadPat, MyType, Cp, ItemType)
    End Function

    Private Function SetLocalAxes(ByVal Name As String, ByVal Ang As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLocalAxes
        Return ObjInner.SetLocalAxes(Name, Ang, ItemType)
    End Function

    ''' <summary>
    ''' Replace defaults to False here and in SetLoadRotate, whereas the other load setters default
    ''' it to True, so an omitted Replace passes a different value depending on the member.
    ''' </summary>
    Private Function SetMass(ByVal Name As String, ByVal MassOverL2 As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMass
        Return ObjInner.SetMass(Name, MassOverL2, Replace, ItemType)
    End Function

    Private Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMaterialOverwrite
        Return ObjInner.SetMaterialOverwrite(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' The Value array is passed by reference as input, so the inner call receives the caller's
    ''' array variable itself.
    ''' </summary>
    Private Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetModifiers
        Return ObjInner.SetModifiers(Name, Value, ItemType)
    End Function

    Private Function SetOpening(ByVal Name As String, ByVal IsOpening As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetOpening
        Return ObjInner.SetOpening(Name, IsOpening, ItemType)
    End Function

    Private Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetProperty
        Return ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    Private Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetSelected
        Return ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' Takes no ItemType and changes a single edge, chosen by EdgeNum.
    ''' </summary>
    Private Function SetSelectedEdge(ByVal Name As String, ByVal EdgeNum As Integer, ByVal Selected As Boolean) As Integer Implements cAreaObj.SetSelectedEdge
        Return ObjInner.SetSelectedEdge(Name, EdgeNum, Selected)
    End Function

    ''' <summary>
    ''' NumberGroups and Groups are outputs.
    ''' </summary>
    Private Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cAreaObj.GetGroupAssign
        Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    ''' <summary>
    ''' PlDir, PlPt and PlVect are ByRef arrays used as inputs. The argument order matches the
    ''' outputs of GetLocalAxesAdvanced, which makes round-tripping straightforward.
    ''' </summary>
    Private Function SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLocalAxesAdvanced
        Return ObjInner.SetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
    End Function

    ''' <summary>
    ''' Takes a type, a pattern name, a scale factor and an array, the same shape as SetThickness,
    ''' so the two are easy to confuse when editing.
    ''' </summary>
    Private Function SetOffsets(ByVal Name As String, ByVal OffsetType As Integer, ByVal OffsetPattern As String, ByVal OffsetPatternSF As Double, ByRef Offset() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetOffsets
        Return ObjInner.SetOffsets(Name, OffsetType, OffsetPattern, OffsetPatternSF, Offset, ItemType)
    End Function

    ''' <summary>
    ''' Passes fourteen arguments by position. The vector arrives as a single Vec array, Replace is
    ''' required rather than optional, and CSys defaults to "Local" where the other setters here
    ''' default to "Global".
    ''' </summary>
    Private Function SetSpring(ByVal Name As String, ByVal MyType As Integer, ByVal S As Double, ByVal SimpleSpringType As Integer, ByVal LinkProp As String, ByVal Face As Integer, ByVal SpringLocalOneType As Integer, ByVal Dir As Integer, ByVal Outward As Boolean, ByRef Vec() As Double, ByVal Ang As Double, ByVal Replace As Boolean, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetSpring
        Return ObjInner.SetSpring(Name, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, Vec, Ang, Replace, CSys, ItemType)
    End Function

    Private Function SetThickness(ByVal Name As String, ByVal ThicknessType As Integer, ByVal ThicknessPattern As String, ByVal ThicknessPatternSF As Double, ByRef Thickness() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetThickness
        Return ObjInner.SetThickness(Name, ThicknessType, ThicknessPattern, ThicknessPatternSF, Thickness, ItemType)
    End Function

    ''' <summary>
    ''' The defaults are N1 = N2 = 2, every size and Rotation 0.0, every Boolean False, and Group
    ''' "ALL". All nineteen arguments are forwarded by position, so their order must match the inner
    ''' member exactly.
    ''' </summary>
    Private Function SetAutoMesh(ByVal Name As String, ByVal MeshType As Integer, Optional ByVal N1 As Integer = 2, Optional ByVal N2 As Integer = 2, Optional ByVal MaxSize1 As Double = 0.0, Optional ByVal MaxSize2 As Double = 0.0, Optional ByVal PointOnEdgeFromLine As Boolean = False, Optional ByVal PointOnEdgeFromPoint As Boolean = False, Optional ByVal ExtendCookieCutLines As Boolean = False, Optional ByVal Rotation As Double = 0.0, Optional ByVal MaxSizeGeneral As Double = 0.0, Optional ByVal LocalAxesOnEdge As Boolean = False, Optional ByVal LocalAxesOnFace As Boolean = False, Optional ByVal RestraintsOnEdge As Boolean = False, Optional ByVal RestraintsOnFace As Boolean = False, Optional ByVal Group As String = "ALL", Optional ByVal SubMesh As Boolean = False, Optional ByVal SubMeshSize As Double = 0.0, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetAutoMesh
        Return ObjInner.SetAutoMesh(Name, MeshType, N1, N2, MaxSize1, MaxSize2, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, RestraintsOnFace, Group, SubMesh, SubMeshSize, ItemType)
    End Function

    ''' <summary>
    ''' Returns the same seventeen settings in the same order as SetAutoMesh's arguments after Name,
    ''' but without ItemType.
    ''' </summary>
    Private Function GetAutoMesh(ByVal Name As String, ByRef MeshType As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef MaxSize1 As Double, ByRef MaxSize2 As Double, ByRef PointOnEdgeFromLine As Boolean, ByRef PointOnEdgeFromPoint As Boolean, ByRef ExtendCookieCutLines As Boolean, ByRef Rotation As Double, ByRef MaxSizeGeneral As Double, ByRef LocalAxesOnEdge As Boolean, ByRef LocalAxesOnFace As Boolean, ByRef RestraintsOnEdge As Boolean, ByRef RestraintsOnFace As Boolean, ByRef Group As String, ByRef SubMesh As Boolean, ByRef SubMeshSize As Double) As Integer Implements cAreaObj.GetAutoMesh
        Return ObjInner.GetAutoMesh(Name, MeshType, N1, N2, MaxSize1, MaxSize2, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, RestraintsOnFace, Group, SubMesh, SubMeshSize)
    End Function

    ''' <summary>
    ''' Mirrors SetLocalAxesAdvanced, returning every setting through ByRef, including the three
    ''' arrays.
    ''' </summary>
    Private Function GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cAreaObj.GetLocalAxesAdvanced
        Return ObjInner.GetLocalAxesAdvanced(Name, Active, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
    End Function

    ''' <summary>
    ''' Returns OffsetType, OffsetPattern, OffsetPatternSF and the Offset array, in the order
    ''' SetOffsets takes them.
    ''' </summary>
    Private Function GetOffsets(ByVal Name As String, ByRef OffsetType As Integer, ByRef OffsetPattern As String, ByRef OffsetPatternSF As Double, ByRef Offset() As Double) As Integer Implements cAreaObj.GetOffsets
        Return ObjInner.GetOffsets(Name, OffsetType, OffsetPattern, OffsetPatternSF, Offset)
    End Function

    ''' <summary>
    ''' Unlike SetSpring, the vector comes back as three arrays, VecX, VecY and VecZ, and CSys and
    ''' Ang are arrays too, returned together with NumberSprings.
    ''' </summary>
    Private Function GetSpring(ByVal Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef Face() As Integer, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Outward() As Boolean, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cAreaObj.GetSpring
        Return ObjInner.GetSpring(Name, NumberSprings, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, VecX, VecY, VecZ, CSys, Ang)
    End Function

    ''' <summary>
    ''' Returns the four thickness settings in the order SetThickness takes them.
    ''' </summary>
    Private Function GetThickness(ByVal Name As String, ByRef ThicknessType As Integer, ByRef ThicknessPattern As String, ByRef ThicknessPatternSF As Double, ByRef Thickness() As Double) As Integer Implements cAreaObj.GetThickness
        Return ObjInner.GetThickness(Name, ThicknessType, ThicknessPattern, ThicknessPatternSF, Thickness)
    End Function

    Private Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadGravity
        Return ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadPorePressure(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadPorePressure
        Return ObjInner.DeleteLoadPorePressure(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadRotate(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadRotate
        Return ObjInner.DeleteLoadRotate(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' Component is required here, so strain loads are deleted per component as well as per
    ''' pattern.
    ''' </summary>
    Private Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Component As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadStrain
        Return ObjInner.DeleteLoadStrain(Name, LoadPat, Component, ItemType)
    End Function

    Private Function DeleteLoadSurfacePressure(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.DeleteLoadSurfacePressure
        Return ObjInner.DeleteLoadSurfacePressure(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' X, Y and Z are output arrays here, whereas SetLoadGravity takes them as scalar inputs.
    ''' </summary>
    Private Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadGravity
        Return ObjInner.GetLoadGravity(Name, NumberItems, AreaName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    Private Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadPorePressure
        Return ObjInner.GetLoadPorePressure(Name, NumberItems, AreaName, LoadPat, Value, PatternName, ItemType)
    End Function

    Private Function GetLoadRotate(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadRotate
        Return ObjInner.GetLoadRotate(Name, NumberItems, AreaName, LoadPat, Value, ItemType)
    End Function

    ''' <summary>
    ''' Adds a Component array between LoadPat and Value, matching the extra Component argument of
    ''' SetLoadStrain and DeleteLoadStrain.
    ''' </summary>
    Private Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadStrain
        Return ObjInner.GetLoadStrain(Name, NumberItems, AreaName, LoadPat, Component, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Adds a Face array between LoadPat and Value, matching the Face argument of
    ''' SetLoadSurfacePressure.
    ''' </summary>
    Private Function GetLoadSurfacePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadSurfacePressure
        Return ObjInner.GetLoadSurfacePressure(Name, NumberItems, AreaName, LoadPat, Face, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Temp and PatternName come back through ByRef. There is no ItemType, although SetMatTemp has
    ''' one.
    ''' </summary>
    Private Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cAreaObj.GetMatTemp
        Return ObjInner.GetMatTemp(Name, Temp, PatternName)
    End Function

    Private Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadGravity
        Return ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    Private Function SetLoadPorePressure(ByVal Name As String, ByVal LoadPat As String, ByVal Value As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadPorePressure
        Return ObjInner.SetLoadPorePressure(Name, LoadPat, Value, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace defaults to False here, and the member takes no PatternName.
    ''' </summary>
    Private Function SetLoadRotate(ByVal Name As String, ByVal LoadPat As String, ByVal Value As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadRotate
        Return ObjInner.SetLoadRotate(Name, LoadPat, Value, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace comes before PatternName, the reverse of SetLoadTemperature, SetLoadPorePressure and
    ''' SetLoadSurfacePressure.
    ''' </summary>
    Private Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Component As Integer, ByVal Value As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadStrain
        Return ObjInner.SetLoadStrain(Name, LoadPat, Component, Value, Replace, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Face comes before Value, and PatternName before Replace.
    ''' </summary>
    Private Function SetLoadSurfacePressure(ByVal Name As String, ByVal LoadPat As String, ByVal Face As Integer, ByVal Value As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadSurfacePressure
        Return ObjInner.SetLoadSurfacePressure(Name, LoadPat, Face, Value, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Takes PatternName but no Replace argument.
    ''' </summary>
    Private Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetMatTemp
        Return ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
    End Function
#End Region

#Region "Wrapper constructors"
    ''' <summary>
    ''' Accepts any Object and passes it to the base constructor as is; this class performs no type
    ''' check.
    ''' </summary>
    Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Passes channelName unchanged to the base constructor. Which constructor is used is the only
    ''' difference between the two ways of building the wrapper.
    ''' </summary>
    Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
#End Region

    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cAreaObj_GetLoadWindPressure_1(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Cp() As Double, ByRef DistributionType() As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetLoadWindPressure_1
        ' DistributionType sits between Cp and ItemType. This member forwards to the _1 inner
        ' member, not to GetLoadWindPressure, so the two variants stay distinct all the way
        ' through.
        Return ObjInner.GetLoadWindPressure_1(Name, NumberItems, AreaName, LoadPat, MyType, Cp, DistributionType, ItemType)
    End Function
    Private Function cAreaObj_SetLoadWindPressure_1(Name As String, LoadPat As String, MyType As Integer, Cp As Double, DistributionType As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetLoadWindPressure_1
        ' Adds DistributionType before ItemType and, like SetLoadWindPressure, takes no Replace
        ' argument.
        Return ObjInner.SetLoadWindPressure_1(Name, LoadPat, MyType, Cp, DistributionType, ItemType)
    End Function
    ''' <summary>
    ''' ItemType is declared ByRef here, so whatever the inner call leaves in it is written back to
    ''' the caller's variable when one is supplied.
    ''' </summary>
    Private Function cAreaObj_GetBridgeObjectFoundationFlag(Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef BObjName() As String, ByRef SpanIndex() As Integer, ByRef FoundationIndex() As Integer, ByRef Part() As eBridgeObjectFoundationPart, Optional ByRef ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.GetBridgeObjectFoundationFlag
        ' Returns parallel output arrays, with Part typed as eBridgeObjectFoundationPart rather
        ' than Integer.
        Return ObjInner.GetBridgeObjectFoundationFlag(Name, NumberItems, AreaName, BObjName, SpanIndex, FoundationIndex, Part, ItemType)
    End Function
    ''' <summary>
    ''' Takes single values where GetBridgeObjectFoundationFlag returns arrays, in the same order:
    ''' BObjName, SpanIndex, FoundationIndex, Part.
    ''' </summary>
    Private Function cAreaObj_SetBridgeObjectFoundationFlag(Name As String, BObjName As String, SpanIndex As Integer, FoundationIndex As Integer, Part As eBridgeObjectFoundationPart, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cAreaObj.SetBridgeObjectFoundationFlag
        Return ObjInner.SetBridgeObjectFoundationFlag(Name, BObjName, SpanIndex, FoundationIndex, Part, ItemType)
    End Function
End Class
