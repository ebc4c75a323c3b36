#Region "PRIVATE WRAPPED-CLASS"
'***           PRIVATE WRAPPED-CLASS

Friend Class wSolidObj
    Inherits cWrapper(Of cSolidObj)
    Implements cSolidObj

    Function AddByCoord(ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer Implements cSolidObj.AddByCoord
        Return Me.ObjInner.AddByCoord(X, Y, Z, Name, PropName, UserName, CSys)
    End Function

    Function AddByPoint(ByRef Point() As String, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "") As Integer Implements cSolidObj.AddByPoint
        Return Me.ObjInner.AddByPoint(Point, Name, PropName, UserName)
    End Function

    Function ChangeName(Name As String, NewName As String) As Integer Implements cSolidObj.ChangeName
        Return Me.ObjInner.ChangeName(Name, NewName)
    End Function

    Function Count() As Integer Implements cSolidObj.Count
        ' The count is whatever integer the inner object returns. Nothing is cached at this layer,
        ' so each call reaches the inner object again.
        Return Me.ObjInner.Count()
    End Function

    ''' <summary>
    ''' When ItemType is omitted, eItemType.Objects is what the inner Delete receives. Every method
    ''' in this file that takes an ItemType uses that same default and always passes the value on
    ''' explicitly.
    ''' </summary>
    Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.Delete
        Return Me.ObjInner.Delete(Name, ItemType)
    End Function

    ''' <summary>
    ''' Forwards only the object or group name, the load pattern and ItemType, and returns the inner
    ''' status as is.
    ''' </summary>
    Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteLoadGravity
        Return Me.ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    Function DeleteLoadPorePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteLoadPorePressure
        Return Me.ObjInner.DeleteLoadPorePressure(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' Component sits between LoadPat and ItemType. No range check is made on it here, so any
    ''' integer reaches the inner call.
    ''' </summary>
    Function DeleteLoadStrain(Name As String, LoadPat As String, Component As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteLoadStrain
        Return Me.ObjInner.DeleteLoadStrain(Name, LoadPat, Component, ItemType)
    End Function

    Function DeleteLoadSurfacePressure(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteLoadSurfacePressure
        Return Me.ObjInner.DeleteLoadSurfacePressure(Name, LoadPat, ItemType)
    End Function

    Function DeleteLoadTemperature(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteLoadTemperature
        Return Me.ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
    End Function

    Function DeleteSpring(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.DeleteSpring
        Return Me.ObjInner.DeleteSpring(Name, ItemType)
    End Function

    ''' <summary>
    ''' Every mesh setting comes back through ByRef parameters passed straight on, and the return
    ''' value is only the integer status. Unlike SetAutoMesh, this getter takes no ItemType, so it
    ''' reads settings for the one named object.
    ''' </summary>
    Function GetAutoMesh(Name As String, ByRef MeshType As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef N3 As Integer, ByRef MaxSize1 As Double, ByRef MaxSize2 As Double, ByRef MaxSize3 As Double, ByRef RestraintsOnEdge As Boolean, ByRef RestraintsOnFace As Boolean) As Integer Implements cSolidObj.GetAutoMesh
        Return Me.ObjInner.GetAutoMesh(Name, MeshType, N1, N2, N3, MaxSize1, MaxSize2, MaxSize3, RestraintsOnEdge, RestraintsOnFace)
    End Function

    ''' <summary>
    ''' ConstraintExists is an output flag filled by the inner call. The wrapper does not read or
    ''' change it.
    ''' </summary>
    Function GetEdgeConstraint(Name As String, ByRef ConstraintExists As Boolean) As Integer Implements cSolidObj.GetEdgeConstraint
        Return Me.ObjInner.GetEdgeConstraint(Name, ConstraintExists)
    End Function

    ''' <summary>
    ''' NElm and Elm are outputs. The wrapper neither sizes Elm nor compares its length with NElm,
    ''' so both are exactly what the inner call leaves.
    ''' </summary>
    Function GetElm(Name As String, ByRef NElm As Integer, ByRef Elm() As String) As Integer Implements cSolidObj.GetElm
        Return Me.ObjInner.GetElm(Name, NElm, Elm)
    End Function

    ''' <summary>
    ''' Returns the group count and the array of group names together. Callers should read Groups up
    ''' to NumberGroups rather than trusting the array bounds, since nothing here reconciles the
    ''' two.
    ''' </summary>
    Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cSolidObj.GetGroupAssign
        Return Me.ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    Function GetGUID(Name As String, ByRef GUID As String) As Integer Implements cSolidObj.GetGUID
        Return Me.ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' Results come back as a count plus six arrays (SolidName, LoadPat, CSys, X, Y, Z) read
    ''' together by index. Entry i of each array belongs to the same load item. Here CSys comes
    ''' before the three component arrays, whereas in SetLoadGravity it follows Replace.
    ''' </summary>
    Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.GetLoadGravity
        Return Me.ObjInner.GetLoadGravity(Name, NumberItems, SolidName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    ''' <summary>
    ''' The outputs are a count plus four arrays, with PatternName last after Value. Positional
    ''' callers must keep that order, because the wrapper relays arguments purely by position.
    ''' </summary>
    Function GetLoadPorePressure(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.GetLoadPorePressure
        Return Me.ObjInner.GetLoadPorePressure(Name, NumberItems, SolidName, LoadPat, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Component is an Integer array placed between LoadPat and Value. Swapping positional
    ''' arguments here would pass arrays of the wrong element type.
    ''' </summary>
    Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.GetLoadStrain
        Return Me.ObjInner.GetLoadStrain(Name, NumberItems, SolidName, LoadPat, Component, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Face is an Integer array placed between LoadPat and Value, in the same slot that
    ''' GetLoadStrain uses for Component.
    ''' </summary>
    Function GetLoadSurfacePressure(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.GetLoadSurfacePressure
        Return Me.ObjInner.GetLoadSurfacePressure(Name, NumberItems, SolidName, LoadPat, Face, Value, PatternName, ItemType)
    End Function

    Function GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef SolidName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.GetLoadTemperature
        Return Me.ObjInner.GetLoadTemperature(Name, NumberItems, SolidName, LoadPat, Value, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' The three angles and the Advanced flag are all outputs. When Advanced comes back True,
    ''' GetLocalAxesAdvanced is the separate call that reads the fuller settings.
    ''' </summary>
    Function GetLocalAxes(Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Advanced As Boolean) As Integer Implements cSolidObj.GetLocalAxes
        Return Me.ObjInner.GetLocalAxes(Name, A, B, C, Advanced)
    End Function

    ''' <summary>
    ''' Twelve outputs follow Name in two matching groups: an axis group (AxVectOpt, AxCSys, AxDir,
    ''' AxPt, AxVect) and a plane group (PlVectOpt, PlCSys, PlDir, PlPt, PlVect), with Plane2
    ''' between them. SetLocalAxesAdvanced takes the same groups in the same order, plus ItemType at
    ''' the end.
    ''' </summary>
    Function GetLocalAxesAdvanced(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cSolidObj.GetLocalAxesAdvanced
        Return Me.ObjInner.GetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
    End Function

    Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cSolidObj.GetMatTemp
        Return Me.ObjInner.GetMatTemp(Name, Temp, PatternName)
    End Function

    ''' <summary>
    ''' Takes no object name. It reports the count and name array of all objects as the inner call
    ''' lists them, without filtering.
    ''' </summary>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cSolidObj.GetNameList
        Return Me.ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Point is a ByRef string array that the inner call fills with point names. No length is fixed
    ''' here.
    ''' </summary>
    Function GetPoints(Name As String, ByRef Point() As String) As Integer Implements cSolidObj.GetPoints
        Return Me.ObjInner.GetPoints(Name, Point)
    End Function

    Function GetProperty(Name As String, ByRef PropName As String) As Integer Implements cSolidObj.GetProperty
        Return Me.ObjInner.GetProperty(Name, PropName)
    End Function

    Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer Implements cSolidObj.GetSelected
        Return Me.ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' Returns NumberSprings plus fourteen parallel arrays, one entry per spring, read by the same
    ''' index. SetSpring takes single values in nearly the same order, but with one Vec array in
    ''' place of VecX, VecY and VecZ, and with Replace added before CSys.
    ''' </summary>
    Function GetSpring(Name As String, ByRef NumberSprings As Integer, ByRef MyType() As Integer, ByRef S() As Double, ByRef SimpleSpringType() As Integer, ByRef LinkProp() As String, ByRef Face() As Integer, ByRef SpringLocalOneType() As Integer, ByRef Dir() As Integer, ByRef Outward() As Boolean, ByRef VecX() As Double, ByRef VecY() As Double, ByRef VecZ() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cSolidObj.GetSpring
        Return Me.ObjInner.GetSpring(Name, NumberSprings, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, VecX, VecY, VecZ, CSys, Ang)
    End Function

    ''' <summary>
    ''' IsGlobal defaults to True when omitted. The filled Value array is whatever the inner call
    ''' writes.
    ''' </summary>
    Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer Implements cSolidObj.GetTransformationMatrix
        Return Me.ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    ''' <summary>
    ''' Omitted arguments arrive inside as N1, N2 and N3 of 2, all three MaxSize values of 0.0, both
    ''' restraint flags False, and ItemType Objects. For example, SetAutoMesh("S1", 1) forwards
    ''' "S1", 1, 2, 2, 2, 0, 0, 0, False, False, Objects.
    ''' </summary>
    Function SetAutoMesh(Name As String, MeshType As Integer, Optional N1 As Integer = 2, Optional N2 As Integer = 2, Optional N3 As Integer = 2, Optional MaxSize1 As Double = 0.0#, Optional MaxSize2 As Double = 0.0#, Optional MaxSize3 As Double = 0.0#, Optional RestraintsOnEdge As Boolean = False, Optional RestraintsOnFace As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetAutoMesh
        Return Me.ObjInner.SetAutoMesh(Name, MeshType, N1, N2, N3, MaxSize1, MaxSize2, MaxSize3, RestraintsOnEdge, RestraintsOnFace, ItemType)
    End Function

    Function SetEdgeConstraint(Name As String, ConstraintExists As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetEdgeConstraint
        Return Me.ObjInner.SetEdgeConstraint(Name, ConstraintExists, ItemType)
    End Function

    ''' <summary>
    ''' Remove defaults to False. The same group name and flag go on unchanged, with no check that
    ''' the group exists.
    ''' </summary>
    Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetGroupAssign
        Return Me.ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    Function SetGUID(Name As String, Optional GUID As String = "") As Integer Implements cSolidObj.SetGUID
        Return Me.ObjInner.SetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' Replace defaults to True and CSys to "Global". Replace comes before CSys here, the reverse
    ''' of their order among GetLoadGravity's outputs.
    ''' </summary>
    Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLoadGravity
        Return Me.ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' PatternName comes before Replace in this method. SetLoadStrain puts Replace before
    ''' PatternName, so positional callers must follow each signature separately.
    ''' </summary>
    Function SetLoadPorePressure(Name As String, LoadPat As String, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLoadPorePressure
        Return Me.ObjInner.SetLoadPorePressure(Name, LoadPat, Value, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Here Replace precedes PatternName, unlike the pore pressure, surface pressure and
    ''' temperature setters. The wrapper keeps each order exactly as declared.
    ''' </summary>
    Function SetLoadStrain(Name As String, LoadPat As String, Component As Integer, Value As Double, Optional Replace As Boolean = True, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLoadStrain
        Return Me.ObjInner.SetLoadStrain(Name, LoadPat, Component, Value, Replace, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Face is an Integer given before Value, and PatternName comes before Replace, as in
    ''' SetLoadPorePressure.
    ''' </summary>
    Function SetLoadSurfacePressure(Name As String, LoadPat As String, Face As Integer, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLoadSurfacePressure
        Return Me.ObjInner.SetLoadSurfacePressure(Name, LoadPat, Face, Value, PatternName, Replace, ItemType)
    End Function

    Function SetLoadTemperature(Name As String, LoadPat As String, Value As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLoadTemperature
        Return Me.ObjInner.SetLoadTemperature(Name, LoadPat, Value, PatternName, Replace, ItemType)
    End Function

    Function SetLocalAxes(Name As String, A As Double, B As Double, C As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLocalAxes
        Return Me.ObjInner.SetLocalAxes(Name, A, B, C, ItemType)
    End Function

    ''' <summary>
    ''' The six direction, point and vector arrays are declared ByRef even though they carry input
    ''' settings. The scalar options are passed by value, and ItemType is added at the end.
    ''' </summary>
    Function SetLocalAxesAdvanced(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetLocalAxesAdvanced
        Return Me.ObjInner.SetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
    End Function

    ''' <summary>
    ''' PatternName defaults to an empty string and is forwarded as is, alongside Temp and ItemType.
    ''' </summary>
    Function SetMatTemp(Name As String, Temp As Double, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetMatTemp
        Return Me.ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
    End Function

    Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetProperty
        Return Me.ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' Selected is forwarded as given, so the same call both selects and deselects depending on the
    ''' flag.
    ''' </summary>
    Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetSelected
        Return Me.ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' Replace is a required argument here, not optional as in the load setters. CSys defaults to
    ''' "Local" rather than "Global". Vec is one ByRef array where GetSpring returns separate VecX,
    ''' VecY and VecZ arrays.
    ''' </summary>
    Function SetSpring(Name As String, MyType As Integer, S As Double, SimpleSpringType As Integer, LinkProp As String, Face As Integer, SpringLocalOneType As Integer, Dir As Integer, Outward As Boolean, ByRef Vec() As Double, Ang As Double, Replace As Boolean, Optional CSys As String = "Local", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cSolidObj.SetSpring
        Return Me.ObjInner.SetSpring(Name, MyType, S, SimpleSpringType, LinkProp, Face, SpringLocalOneType, Dir, Outward, Vec, Ang, Replace, CSys, ItemType)
    End Function
    ''' <summary>
    ''' ObjInner is not declared in this class, so every forwarding method relies on cWrapper. This
    ''' overload hands an already existing inner object, typed as Object, to the base constructor
    ''' and does nothing else.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Alternative construction from a channel name string. Like the other overload, it only calls
    ''' the base constructor, so any setup belongs to cWrapper.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Implements cTendonObj by forwarding each call to the inner object with the same arguments and
''' returning its integer status unchanged. Being Friend, it is visible only inside this assembly.
''' </summary>
Friend Class wTendonObj
    Inherits cWrapper(Of cTendonObj)
    Implements cTendonObj

    Function ChangeName(Name As String, NewName As String) As Integer Implements cTendonObj.ChangeName
        Return Me.ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Returns the inner count directly, with no caching.
    ''' </summary>
    Function Count() As Integer Implements cTendonObj.Count
        Return Me.ObjInner.Count()
    End Function

    ''' <summary>
    ''' The count and names come straight from the inner call, unfiltered.
    ''' </summary>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cTendonObj.GetNameList
        Return Me.ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Function GetProperty(Name As String, ByRef PropName As String) As Integer Implements cTendonObj.GetProperty
        Return Me.ObjInner.GetProperty(Name, PropName)
    End Function

    Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer Implements cTendonObj.GetSelected
        Return Me.ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' Outputs a point count and three coordinate arrays. CSys defaults to "Global" when omitted.
    ''' </summary>
    Function GetTendonGeometry(Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer Implements cTendonObj.GetTendonGeometry
        Return Me.ObjInner.GetTendonGeometry(Name, NumberPoints, X, Y, Z, CSys)
    End Function

    ''' <summary>
    ''' The Selected flag and ItemType are forwarded without change.
    ''' </summary>
    Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetSelected
        Return Me.ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' Groups should be read up to NumberGroups, since the wrapper does not reconcile the count
    ''' with the array bounds.
    ''' </summary>
    Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cTendonObj.GetGroupAssign
        Return Me.ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetGroupAssign
        Return Me.ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    ''' <summary>
    ''' The outputs come in two pairs: an Exists flag followed by its limit value, first for
    ''' compression and then for tension. SetTCLimits takes them in the same order.
    ''' </summary>
    Function GetTCLimits(Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer Implements cTendonObj.GetTCLimits
        Return Me.ObjInner.GetTCLimits(Name, LimitCompressionExists, LimitCompression, LimitTensionExists, LimitTension)
    End Function

    ''' <summary>
    ''' Like GetTendonGeometry, but with a MyType Integer array inserted between NumberPoints and
    ''' the coordinate arrays. SetTendonData takes the same shape as input.
    ''' </summary>
    Function GetTendonData(Name As String, ByRef NumberPoints As Integer, ByRef MyType() As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer Implements cTendonObj.GetTendonData
        Return Me.ObjInner.GetTendonData(Name, NumberPoints, MyType, X, Y, Z, CSys)
    End Function

    Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer Implements cTendonObj.GetTransformationMatrix
        Return Me.ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    ''' <summary>
    ''' The discretization Value is forwarded with no range check. GetDiscretization reads it back.
    ''' </summary>
    Function SetDiscretization(Name As String, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetDiscretization
        Return Me.ObjInner.SetDiscretization(Name, Value, ItemType)
    End Function

    Function SetGUID(Name As String, Optional GUID As String = "") As Integer Implements cTendonObj.SetGUID
        Return Me.ObjInner.SetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' The deformation value is taken and forwarded ByRef, ahead of ItemType.
    ''' </summary>
    Function SetLoadDeformation(Name As String, LoadPat As String, ByRef D As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadDeformation
        Return Me.ObjInner.SetLoadDeformation(Name, LoadPat, D, ItemType)
    End Function

    ''' <summary>
    ''' Passes the tendon name, group name and ItemType through. GetLoadedGroup reads the assignment
    ''' back.
    ''' </summary>
    Function SetLoadedGroup(Name As String, GroupName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadedGroup
        Return Me.ObjInner.SetLoadedGroup(Name, GroupName, ItemType)
    End Function

    ''' <summary>
    ''' Fourteen arguments are forwarded in one fixed order: the jacking and load type integers,
    ''' Value, two coefficients, then five loss values (anchorage, shortening, creep, shrinkage,
    ''' steel relaxation). Replace defaults to True. GetLoadForceStress returns the same fields as
    ''' arrays in the same sequence.
    ''' </summary>
    Function SetLoadForceStress(Name As String, LoadPat As String, JackFrom As Integer, LoadType As Integer, Value As Double, CurvatureCoeff As Double, WobbleCoeff As Double, LossAnchorage As Double, LossShortening As Double, LossCreep As Double, LossShrinkage As Double, LossSteelRelax As Double, Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadForceStress
        Return Me.ObjInner.SetLoadForceStress(Name, LoadPat, JackFrom, LoadType, Value, CurvatureCoeff, WobbleCoeff, LossAnchorage, LossShortening, LossCreep, LossShrinkage, LossSteelRelax, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Same argument order and defaults as the solid version: Replace True, CSys "Global", ItemType
    ''' Objects.
    ''' </summary>
    Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadGravity
        Return Me.ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' Unlike the solid strain setter, there is no Component argument. Strain is followed by
    ''' Replace, then PatternName.
    ''' </summary>
    Function SetLoadStrain(Name As String, LoadPat As String, Strain As Double, Optional Replace As Boolean = True, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadStrain
        Return Me.ObjInner.SetLoadStrain(Name, LoadPat, Strain, Replace, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' The value parameter is named Val here. PatternName precedes Replace, the reverse of
    ''' SetLoadStrain just above.
    ''' </summary>
    Function SetLoadTemperature(Name As String, LoadPat As String, Val As Double, Optional PatternName As String = "", Optional Replace As Boolean = True, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLoadTemperature
        Return Me.ObjInner.SetLoadTemperature(Name, LoadPat, Val, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Takes a single angle, where the solid setter takes three. GetLocalAxes returns that one
    ''' angle.
    ''' </summary>
    Function SetLocalAxes(Name As String, Ang As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetLocalAxes
        Return Me.ObjInner.SetLocalAxes(Name, Ang, ItemType)
    End Function

    Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetProperty
        Return Me.ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' Both Exists flags and both limit values go through unchanged. The wrapper does not check the
    ''' limits against each other or against the flags.
    ''' </summary>
    Function SetTCLimits(Name As String, LimitCompressionExists As Boolean, LimitCompression As Double, LimitTensionExists As Boolean, LimitTension As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetTCLimits
        Return Me.ObjInner.SetTCLimits(Name, LimitCompressionExists, LimitCompression, LimitTensionExists, LimitTension, ItemType)
    End Function

    ''' <summary>
    ''' NumberPoints is passed by value while the four arrays go ByRef. The wrapper does not check
    ''' that each array holds NumberPoints entries.
    ''' </summary>
    Function SetTendonData(Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer Implements cTendonObj.SetTendonData
        Return Me.ObjInner.SetTendonData(Name, NumberPoints, MyType, X, Y, Z, CSys)
    End Function
    ''' <summary>
    ''' The two end coordinates arrive as six scalars, not as arrays as in the solid AddByCoord.
    ''' Name is ByRef so the name chosen by the inner call can reach the caller.
    ''' </summary>
    Function AddByCoord(XI As Double, YI As Double, ZI As Double, XJ As Double, YJ As Double, ZJ As Double, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer Implements cTendonObj.AddByCoord
        Return Me.ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, PropName, UserName, CSys)
    End Function

    ''' <summary>
    ''' Takes exactly two point names. Omitted PropName and UserName arrive as "Default" and an
    ''' empty string.
    ''' </summary>
    Function AddByPoint(Point1 As String, Point2 As String, ByRef Name As String, Optional PropName As String = "Default", Optional UserName As String = "") As Integer Implements cTendonObj.AddByPoint
        Return Me.ObjInner.AddByPoint(Point1, Point2, Name, PropName, UserName)
    End Function

    Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.Delete
        Return Me.ObjInner.Delete(Name, ItemType)
    End Function

    Function DeleteLoadDeformation(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.DeleteLoadDeformation
        Return Me.ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' Removes force or stress loads for one load pattern, forwarding Name, LoadPat and ItemType
    ''' only.
    ''' </summary>
    Function DeleteLoadForceStress(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.DeleteLoadForceStress
        Return Me.ObjInner.DeleteLoadForceStress(Name, LoadPat, ItemType)
    End Function

    Function DeleteLoadTemperature(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.DeleteLoadTemperature
        Return Me.ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
    End Function

    Function GetDiscretization(Name As String, ByRef Value As Double) As Integer Implements cTendonObj.GetDiscretization
        Return Me.ObjInner.GetDiscretization(Name, Value)
    End Function

    ''' <summary>
    ''' Along with NElm and Elm, two further Double arrays, RDI and RDJ, come back ByRef and are
    ''' relayed unchanged.
    ''' </summary>
    Function GetElm(Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer Implements cTendonObj.GetElm
        Return Me.ObjInner.GetElm(Name, NElm, Elm, RDI, RDJ)
    End Function

    Function GetGUID(Name As String, ByRef GUID As String) As Integer Implements cTendonObj.GetGUID
        Return Me.ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' Outputs a count and three parallel arrays indexed together: tendon names, load patterns and
    ''' U1 values.
    ''' </summary>
    Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.GetLoadDeformation
        Return Me.ObjInner.GetLoadDeformation(Name, NumberItems, TendonName, LoadPat, U1, ItemType)
    End Function

    Function GetLoadedGroup(Name As String, ByRef GroupName As String) As Integer Implements cTendonObj.GetLoadedGroup
        Return Me.ObjInner.GetLoadedGroup(Name, GroupName)
    End Function

    ''' <summary>
    ''' Returns NumberItems and thirteen parallel arrays that mirror SetLoadForceStress's inputs, so
    ''' entry i across all of them describes one stored load.
    ''' </summary>
    Function GetLoadForceStress(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef JackFrom() As Integer, ByRef LoadType() As Integer, ByRef Value() As Double, ByRef CurvatureCoeff() As Double, ByRef WobbleCoeff() As Double, ByRef LossAnchorage() As Double, ByRef LossShortening() As Double, ByRef LossCreep() As Double, ByRef LossShrinkage() As Double, ByRef LossSteelRelax() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.GetLoadForceStress
        Return Me.ObjInner.GetLoadForceStress(Name, NumberItems, TendonName, LoadPat, JackFrom, LoadType, Value, CurvatureCoeff, WobbleCoeff, LossAnchorage, LossShortening, LossCreep, LossShrinkage, LossSteelRelax, ItemType)
    End Function

    Function GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.GetLoadTemperature
        Return Me.ObjInner.GetLoadTemperature(Name, NumberItems, TendonName, LoadPat, Val, PatternName, ItemType)
    End Function

    Function GetLocalAxes(Name As String, ByRef Ang As Double) As Integer Implements cTendonObj.GetLocalAxes
        Return Me.ObjInner.GetLocalAxes(Name, Ang)
    End Function

    ''' <summary>
    ''' Reads the two end point names as separate ByRef strings rather than as an array.
    ''' </summary>
    Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements cTendonObj.GetPoints
        Return Me.ObjInner.GetPoints(Name, Point1, Point2)
    End Function

    Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.DeleteLoadGravity
        Return Me.ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' Takes no Component argument, unlike the solid DeleteLoadStrain.
    ''' </summary>
    Function DeleteLoadStrain(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.DeleteLoadStrain
        Return Me.ObjInner.DeleteLoadStrain(Name, LoadPat, ItemType)
    End Function

    Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.GetLoadGravity
        Return Me.ObjInner.GetLoadGravity(Name, NumberItems, TendonName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    ''' <summary>
    ''' The outputs are a count and parallel arrays, with Strain before PatternName.
    ''' </summary>
    Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef TendonName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.GetLoadStrain
        Return Me.ObjInner.GetLoadStrain(Name, NumberItems, TendonName, LoadPat, Strain, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Reads a single temperature value and its pattern name through ByRef outputs.
    ''' </summary>
    Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cTendonObj.GetMatTemp
        Return Me.ObjInner.GetMatTemp(Name, Temp, PatternName)
    End Function

    Function SetMatTemp(Name As String, Temp As Double, Optional PatternName As String = "", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cTendonObj.SetMatTemp
        Return Me.ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
    End Function
    ''' <summary>
    ''' Hands an existing inner object to cWrapper, where the ObjInner used above comes from.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel name overload that only calls the base constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Implements cOptions with two methods that relay a fixed set of twelve display and editing
''' dimensions.
''' </summary>
Friend Class wOptions
    Inherits cWrapper(Of cOptions)
    Implements cOptions

    ''' <summary>
    ''' Twelve ByRef outputs: three Double values first, then nine Integer values. SetDimensions
    ''' takes them in the same order.
    ''' </summary>
    Function GetDimensions(ByRef CuttingPlaneTol As Double, ByRef WorldSpacing As Double, ByRef NudgeValue As Double, ByRef PixelClickSize As Integer, ByRef PixelSnapSize As Integer, ByRef ScrLinThk As Integer, ByRef PrtLinThk As Integer, ByRef MaxFont As Integer, ByRef MinFont As Integer, ByRef ZoomStep As Integer, ByRef ShrinkFact As Integer, ByRef TextFileMaxChar As Integer) As Integer Implements cOptions.GetDimensions
        Return Me.ObjInner.GetDimensions(CuttingPlaneTol, WorldSpacing, NudgeValue, PixelClickSize, PixelSnapSize, ScrLinThk, PrtLinThk, MaxFont, MinFont, ZoomStep, ShrinkFact, TextFileMaxChar)
    End Function

    ''' <summary>
    ''' Every argument is optional with a zero default. A call with no arguments therefore forwards
    ''' three 0.0 values and nine 0 values. Because of this, the inner object cannot tell an omitted
    ''' argument from an explicit zero passed by the caller.
    ''' </summary>
    Function SetDimensions(Optional CuttingPlaneTol As Double = 0.0#, Optional WorldSpacing As Double = 0.0#, Optional NudgeValue As Double = 0.0#, Optional PixelClickSize As Integer = 0, Optional PixelSnapSize As Integer = 0, Optional ScrLinThk As Integer = 0, Optional PrtLinThk As Integer = 0, Optional MaxFont As Integer = 0, Optional MinFont As Integer = 0, Optional ZoomStep As Integer = 0, Optional ShrinkFact As Integer = 0, Optional TextFileMaxChar As Integer = 0) As Integer Implements cOptions.SetDimensions
        Return Me.ObjInner.SetDimensions(CuttingPlaneTol, WorldSpacing, NudgeValue, PixelClickSize, PixelSnapSize, ScrLinThk, PrtLinThk, MaxFont, MinFont, ZoomStep, ShrinkFact, TextFileMaxChar)
    End Function
    ''' <summary>
    ''' Wraps an existing inner object through the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Implements cSelect by forwarding each selection request to the inner object. Nearly every method
''' carries a Deselect flag that defaults to False.
''' </summary>
Friend Class wSelect
    Inherits cWrapper(Of cSelect)
    Implements cSelect

    ''' <summary>
    ''' Deselect defaults to False and is forwarded explicitly. Passing True sends the same call
    ''' with the flag reversed.
    ''' </summary>
    Function All(Optional Deselect As Boolean = False) As Integer Implements cSelect.All
        Return Me.ObjInner.All(Deselect)
    End Function

    Function ClearSelection() As Integer Implements cSelect.ClearSelection
        Return Me.ObjInner.ClearSelection()
    End Function

    ''' <summary>
    ''' Outputs a count and two parallel arrays. ObjectType(i) and ObjectName(i) describe the same
    ''' selected item.
    ''' </summary>
    Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer Implements cSelect.GetSelected
        Return Me.ObjInner.GetSelected(NumberItems, ObjectType, ObjectName)
    End Function

    Function Group(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.Group
        Return Me.ObjInner.Group(Name, Deselect)
    End Function

    Function InvertSelection() As Integer Implements cSelect.InvertSelection
        Return Me.ObjInner.InvertSelection()
    End Function

    Function PreviousSelection() As Integer Implements cSelect.PreviousSelection
        Return Me.ObjInner.PreviousSelection()
    End Function
    ''' <summary>
    ''' Like Group, this takes a name and a Deselect flag. The name is not checked here.
    ''' </summary>
    Function Constraint(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.Constraint
        Return Me.ObjInner.Constraint(Name, Deselect)
    End Function

    ''' <summary>
    ''' Six range bounds come first, followed by options. Deselect defaults to False, CSys to
    ''' "Global", IncludeIntersections to False, and all five object type flags (Point, Line, Area,
    ''' Solid, Link) to True. The wrapper does not check that each minimum is below its maximum.
    ''' </summary>
    Function CoordinateRange(XMin As Double, XMax As Double, YMin As Double, YMax As Double, ZMin As Double, ZMax As Double, Optional Deselect As Boolean = False, Optional CSys As String = "Global", Optional IncludeIntersections As Boolean = False, Optional Point As Boolean = True, Optional Line As Boolean = True, Optional Area As Boolean = True, Optional Solid As Boolean = True, Optional Link As Boolean = True) As Integer Implements cSelect.CoordinateRange
        Return Me.ObjInner.CoordinateRange(XMin, XMax, YMin, YMax, ZMin, ZMax, Deselect, CSys, IncludeIntersections, Point, Line, Area, Solid, Link)
    End Function

    ''' <summary>
    ''' ParallelTo is a ByRef Boolean array. When Tolerance is omitted, the literal 0.057 is what
    ''' the inner call receives.
    ''' </summary>
    Function LinesParallelToCoordAxis(ByRef ParallelTo() As Boolean, Optional CSys As String = "Global", Optional Tolerance As Double = 0.057, Optional Deselect As Boolean = False) As Integer Implements cSelect.LinesParallelToCoordAxis
        Return Me.ObjInner.LinesParallelToCoordAxis(ParallelTo, CSys, Tolerance, Deselect)
    End Function

    Function LinesParallelToLine(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.LinesParallelToLine
        Return Me.ObjInner.LinesParallelToLine(Name, Deselect)
    End Function

    ''' <summary>
    ''' The three plane methods share one shape: a name plus Deselect, forwarded unchanged.
    ''' </summary>
    Function PlaneXY(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PlaneXY
        Return Me.ObjInner.PlaneXY(Name, Deselect)
    End Function

    Function PlaneXZ(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PlaneXZ
        Return Me.ObjInner.PlaneXZ(Name, Deselect)
    End Function

    Function PlaneYZ(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PlaneYZ
        Return Me.ObjInner.PlaneYZ(Name, Deselect)
    End Function

    ''' <summary>
    ''' The property selectors that follow all take a property name and a Deselect flag and differ
    ''' only in the inner method they call.
    ''' </summary>
    Function PropertyArea(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyArea
        Return Me.ObjInner.PropertyArea(Name, Deselect)
    End Function

    Function PropertyFrame(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyFrame
        Return Me.ObjInner.PropertyFrame(Name, Deselect)
    End Function

    Function PropertyLink(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyLink
        Return Me.ObjInner.PropertyLink(Name, Deselect)
    End Function

    Function PropertyMaterial(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyMaterial
        Return Me.ObjInner.PropertyMaterial(Name, Deselect)
    End Function

    Function PropertyTendon(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyTendon
        Return Me.ObjInner.PropertyTendon(Name, Deselect)
    End Function

    ''' <summary>
    ''' DOF is a ByRef Boolean array. CSys defaults to "Local" rather than "Global", and all six
    ''' Select flags default to True, so omitting them forwards True for every support kind.
    ''' </summary>
    Function SupportedPoints(ByRef DOF() As Boolean, Optional CSys As String = "Local", Optional Deselect As Boolean = False, Optional SelectRestraints As Boolean = True, Optional SelectJointSprings As Boolean = True, Optional SelectLineSprings As Boolean = True, Optional SelectAreaSprings As Boolean = True, Optional SelectSolidSprings As Boolean = True, Optional SelectOneJointLinks As Boolean = True) As Integer Implements cSelect.SupportedPoints
        Return Me.ObjInner.SupportedPoints(DOF, CSys, Deselect, SelectRestraints, SelectJointSprings, SelectLineSprings, SelectAreaSprings, SelectSolidSprings, SelectOneJointLinks)
    End Function

    Function PropertyCable(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyCable
        Return Me.ObjInner.PropertyCable(Name, Deselect)
    End Function

    Function PropertyLinkFD(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertyLinkFD
        Return Me.ObjInner.PropertyLinkFD(Name, Deselect)
    End Function

    Function PropertySolid(Name As String, Optional Deselect As Boolean = False) As Integer Implements cSelect.PropertySolid
        Return Me.ObjInner.PropertySolid(Name, Deselect)
    End Function
    ''' <summary>
    ''' Wraps an existing inner object through the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Implements cNamedDisplay with five pass-through calls for counting, listing, renaming, deleting
''' and saving named displays.
''' </summary>
Friend Class wNamedDisplay
    Inherits cWrapper(Of cNamedDisplay)
    Implements cNamedDisplay

    Function ChangeName(Name As String, NewName As String) As Integer Implements cNamedDisplay.ChangeName
        Return Me.ObjInner.ChangeName(Name, NewName)
    End Function

    Function Count() As Integer Implements cNamedDisplay.Count
        Return Me.ObjInner.Count()
    End Function

    ''' <summary>
    ''' Unlike the object classes above, Delete here has no ItemType argument. Only the name is
    ''' forwarded.
    ''' </summary>
    Function Delete(Name As String) As Integer Implements cNamedDisplay.Delete
        Return Me.ObjInner.Delete(Name)
    End Function

    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cNamedDisplay.GetNameList
        Return Me.ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Both the name and Filepath go to the inner call unchecked. Whether the file is written is
    ''' shown only by the returned integer.
    ''' </summary>
    Function SaveToFile(Name As String, Filepath As String) As Integer Implements cNamedDisplay.SaveToFile
        Return Me.ObjInner.SaveToFile(Name, Filepath)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class

''' <summary>
''' Implements cView with two refresh calls forwarded to the inner object.
''' </summary>
Friend Class wView
    Inherits cWrapper(Of cView)
    Implements cView

    ''' <summary>
    ''' Window defaults to 0 and Zoom to True. Both are always passed explicitly to the inner call.
    ''' </summary>
    Function RefreshView(Optional Window As Integer = 0, Optional Zoom As Boolean = True) As Integer Implements cView.RefreshView
        Return Me.ObjInner.RefreshView(Window, Zoom)
    End Function

    ''' <summary>
    ''' Takes only the Window argument, defaulting to 0, with no Zoom flag.
    ''' </summary>
    Function RefreshWindow(Optional Window As Integer = 0) As Integer Implements cView.RefreshWindow
        Return Me.ObjInner.RefreshWindow(Window)
    End Function
    ''' <summary>
    ''' Wraps an existing inner object through the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Channel name overload that only calls the base constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

End Class
'***           END PRIVATE WRAPPED-CLASS
#End Region 'PRIVATE WRAPPED-CLASS
