''' <summary>
''' Passes each cCableObj call on to the program's cable objects unchanged.
''' </summary>
Friend Class wCableObj
    Inherits cWrapper(Of cCableObj)
    Implements cCableObj

    ''' <summary>
    ''' The object and version are handed to cWrapper unchanged. Every method below reaches that
    ''' object through the inherited ObjInner, so whatever the base constructor keeps from objInner
    ''' is what all later calls act on.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Private together with Implements means this method can be called only through a cCableObj
    ''' reference, not a wCableObj one; the same holds for each member below. All ten arguments are
    ''' passed by position, so they must stay in the order the inner AddByCoord expects. Name is
    ''' ByRef, so whatever the inner call writes into it reaches the caller.
    ''' </summary>
    Private Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer Implements cCableObj.AddByCoord
        Return ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, PropName, UserName, CSys)
    End Function

    ''' <summary>
    ''' This takes two point names instead of six coordinates. Name again comes back through ByRef,
    ''' and the Integer result is returned exactly as the inner object produced it, with no check
    ''' here.
    ''' </summary>
    Private Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer Implements cCableObj.AddByPoint
        Return ObjInner.AddByPoint(Point1, Point2, Name, PropName, UserName)
    End Function

    ''' <summary>
    ''' Neither name is checked or altered before forwarding, so empty or duplicate names are
    ''' handled entirely by the inner object.
    ''' </summary>
    Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cCableObj.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' No arguments are involved; the result is whatever the inner object reports.
    ''' </summary>
    Private Function Count() As Integer Implements cCableObj.Count
        Return ObjInner.Count()
    End Function

    ''' <summary>
    ''' ItemType is passed explicitly even when the caller leaves it out, so the inner object's own
    ''' default for that parameter is never used. The same holds in every method here that has
    ''' optional parameters.
    ''' </summary>
    Private Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.Delete
        Return ObjInner.Delete(Name, ItemType)
    End Function

    ''' <summary>
    ''' Each DeleteLoad method from here to DeleteLoadTemperature forwards Name, LoadPat and
    ''' ItemType in that order; they differ only in which inner method is called.
    ''' </summary>
    Private Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadDeformation
        Return ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadDistributed
        Return ObjInner.DeleteLoadDistributed(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' Nothing here distinguishes a missing load from an existing one; that outcome is carried only
    ''' by the Integer the inner call returns.
    ''' </summary>
    Private Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadGravity
        Return ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadStrain
        Return ObjInner.DeleteLoadStrain(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadTargetForce
        Return ObjInner.DeleteLoadTargetForce(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteLoadTemperature
        Return ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' DeleteMass and DeleteModifiers take no load pattern, so only Name and ItemType are
    ''' forwarded.
    ''' </summary>
    Private Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteMass
        Return ObjInner.DeleteMass(Name, ItemType)
    End Function

    Private Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.DeleteModifiers
        Return ObjInner.DeleteModifiers(Name, ItemType)
    End Function

    ''' <summary>
    ''' Seven of the eight parameters are ByRef outputs passed straight through, so the values and
    ''' the Parameter array set by the inner call land in the caller's variables, with no resizing
    ''' or checking of the array here.
    ''' </summary>
    Private Function GetCableData(ByVal Name As String, ByRef CableType As Integer, ByRef NumSegs As Integer, ByRef Weight As Double, ByRef ProjectedLoad As Double, ByRef UseDeformedGeom As Boolean, ByRef ModelUsingFrames As Boolean, ByRef Parameter() As Double) As Integer Implements cCableObj.GetCableData
        Return ObjInner.GetCableData(Name, CableType, NumSegs, Weight, ProjectedLoad, UseDeformedGeom, ModelUsingFrames, Parameter)
    End Function

    ''' <summary>
    ''' CSys is forwarded as given. NumberPoints and the six arrays come back from the inner call,
    ''' so any agreement between the count and the array lengths depends on the inner object.
    ''' </summary>
    Private Function GetCableGeometry(ByVal Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Sag() As Double, ByRef Dist() As Double, ByRef RD() As Double, Optional ByVal CSys As String = "Global") As Integer Implements cCableObj.GetCableGeometry
        Return ObjInner.GetCableGeometry(Name, NumberPoints, X, Y, Z, Sag, Dist, RD, CSys)
    End Function

    ''' <summary>
    ''' NElm, Elm, RDI and RDJ are outputs passed through by reference; the wrapper does not relate
    ''' the count to the array sizes.
    ''' </summary>
    Private Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer Implements cCableObj.GetElm
        Return ObjInner.GetElm(Name, NElm, Elm, RDI, RDJ)
    End Function

    Private Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cCableObj.GetGroupAssign
        Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    Private Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cCableObj.GetGUID
        Return ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' The offsets and CSys are all ByRef here, so the coordinate system name is an output of this
    ''' call. In SetInsertionPoint, CSys is instead an optional input.
    ''' </summary>
    Private Function GetInsertionPoint(ByVal Name As String, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer Implements cCableObj.GetInsertionPoint
        Return ObjInner.GetInsertionPoint(Name, StiffTransform, Offset1, Offset2, CSys)
    End Function

    ''' <summary>
    ''' The Get load methods share one shape: Name goes in, NumberItems and parallel arrays come
    ''' out, and ItemType comes last. Adding an array means changing both this signature and the
    ''' forwarded argument list together, because arguments are matched by position.
    ''' </summary>
    Private Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadDeformation
        Return ObjInner.GetLoadDeformation(Name, NumberItems, CableName, LoadPat, U1, ItemType)
    End Function

    Private Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadDistributed
        Return ObjInner.GetLoadDistributed(Name, NumberItems, CableName, LoadPat, MyType, CSys, Dir, Value, ItemType)
    End Function

    ''' <summary>
    ''' CSys is an array output here, one entry per item, unlike SetLoadGravity, where it is a
    ''' single optional string.
    ''' </summary>
    Private Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadGravity
        Return ObjInner.GetLoadGravity(Name, NumberItems, CableName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    ''' <summary>
    ''' GetLoadStrain and GetLoadTemperature both end with a PatternName array before ItemType,
    ''' matching the optional PatternName in their Set counterparts.
    ''' </summary>
    Private Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadStrain
        Return ObjInner.GetLoadStrain(Name, NumberItems, CableName, LoadPat, Strain, PatternName, ItemType)
    End Function

    Private Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef P() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadTargetForce
        Return ObjInner.GetLoadTargetForce(Name, NumberItems, CableName, LoadPat, P, RD, ItemType)
    End Function

    Private Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadTemperature
        Return ObjInner.GetLoadTemperature(Name, NumberItems, CableName, LoadPat, Val, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' MassOverL is the only output and comes back through ByRef; there is no ItemType parameter
    ''' here, unlike SetMass.
    ''' </summary>
    Private Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer Implements cCableObj.GetMass
        Return ObjInner.GetMass(Name, MassOverL)
    End Function

    Private Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer Implements cCableObj.GetMaterialOverwrite
        Return ObjInner.GetMaterialOverwrite(Name, PropName)
    End Function

    Private Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements cCableObj.GetMatTemp
        Return ObjInner.GetMatTemp(Name, Temp, PatternName)
    End Function

    Private Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements cCableObj.GetModifiers
        Return ObjInner.GetModifiers(Name, Value)
    End Function

    ''' <summary>
    ''' No Name is taken; both arguments are outputs returned through ByRef.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cCableObj.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' The two Boolean flags are outputs here. In SetOutputStations they are optional inputs
    ''' declared with a default of False.
    ''' </summary>
    Private Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer Implements cCableObj.GetOutputStations
        Return ObjInner.GetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads)
    End Function

    ''' <summary>
    ''' Point1 and Point2 are outputs here, while AddByPoint takes them as inputs.
    ''' </summary>
    Private Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements cCableObj.GetPoints
        Return ObjInner.GetPoints(Name, Point1, Point2)
    End Function

    Private Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer Implements cCableObj.GetProperty
        Return ObjInner.GetProperty(Name, PropName)
    End Function

    Private Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cCableObj.GetSelected
        Return ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' IsGlobal is declared optional with True and is forwarded explicitly, so the inner method's
    ''' own default is bypassed.
    ''' </summary>
    Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements cCableObj.GetTransformationMatrix
        Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    ''' <summary>
    ''' Value is a single Double here, while GetCableData returns a Parameter array, so reading and
    ''' writing cable data do not use matching signatures. UseDeformedGeom and ModelUsingFrames are
    ''' declared with a default of False.
    ''' </summary>
    Private Function SetCableData(ByVal Name As String, ByVal CableType As Integer, ByVal NumSegs As Integer, ByVal Weight As Double, ByVal ProjectedLoad As Double, ByVal Value As Double, Optional ByVal UseDeformedGeom As Boolean = False, Optional ByVal ModelUsingFrames As Boolean = False) As Integer Implements cCableObj.SetCableData
        Return ObjInner.SetCableData(Name, CableType, NumSegs, Weight, ProjectedLoad, Value, UseDeformedGeom, ModelUsingFrames)
    End Function

    ''' <summary>
    ''' Remove and ItemType are forwarded even when the caller omits them, so the inner call always
    ''' receives explicit values for both.
    ''' </summary>
    Private Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetGroupAssign
        Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    Private Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements cCableObj.SetGUID
        Return ObjInner.SetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' Offset1 and Offset2 are ByRef although they serve as inputs, so any write the inner call
    ''' makes to them reaches the caller's arrays. CSys is declared with "Local" here, while the
    ''' load setters declare "Global".
    ''' </summary>
    Private Function SetInsertionPoint(ByVal Name As String, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetInsertionPoint
        Return ObjInner.SetInsertionPoint(Name, StiffTransform, Offset1, Offset2, CSys, ItemType)
    End Function

    ''' <summary>
    ''' D is ByRef, so any value the inner call assigns to it returns to the caller; the same holds
    ''' for P and RD in SetLoadTargetForce.
    ''' </summary>
    Private Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef D As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadDeformation
        Return ObjInner.SetLoadDeformation(Name, LoadPat, D, ItemType)
    End Function

    ''' <summary>
    ''' The optional arguments here run CSys, Replace, ItemType, while SetLoadGravity runs Replace,
    ''' CSys, ItemType. Because each method forwards in its own order, changing one signature
    ''' without its forwarded call would send values into the wrong parameters.
    ''' </summary>
    Private Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadDistributed
        Return ObjInner.SetLoadDistributed(Name, LoadPat, MyType, Dir, Value, CSys, Replace, ItemType)
    End Function

    Private Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadGravity
        Return ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' SetLoadStrain puts Replace before PatternName, and SetLoadTemperature puts PatternName
    ''' before Replace. Each forwards in its own order, so the two must not be made consistent by
    ''' editing only one side of either call.
    ''' </summary>
    Private Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Strain As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadStrain
        Return ObjInner.SetLoadStrain(Name, LoadPat, Strain, Replace, PatternName, ItemType)
    End Function

    Private Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef P As Double, ByRef RD As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadTargetForce
        Return ObjInner.SetLoadTargetForce(Name, LoadPat, P, RD, ItemType)
    End Function

    Private Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetLoadTemperature
        Return ObjInner.SetLoadTemperature(Name, LoadPat, Val, PatternName, Replace, ItemType)
    End Function

    ''' <summary>
    ''' Replace is declared with a default of False here, unlike the load setters, which declare
    ''' True.
    ''' </summary>
    Private Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetMass
        Return ObjInner.SetMass(Name, MassOverL, Replace, ItemType)
    End Function

    Private Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetMaterialOverwrite
        Return ObjInner.SetMaterialOverwrite(Name, PropName, ItemType)
    End Function

    Private Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetMatTemp
        Return ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
    End Function

    ''' <summary>
    ''' Value is ByRef, so both element changes and a reassigned array from the inner call reach the
    ''' caller.
    ''' </summary>
    Private Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetModifiers
        Return ObjInner.SetModifiers(Name, Value, ItemType)
    End Function

    ''' <summary>
    ''' All seven arguments pass through in order. The two Boolean flags are declared with a default
    ''' of False and are always sent explicitly.
    ''' </summary>
    Private Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetOutputStations
        Return ObjInner.SetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads, ItemType)
    End Function

    Private Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetProperty
        Return ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' Selected is a plain input here, while GetSelected returns it ByRef; ItemType is forwarded
    ''' the same way as in the other setters.
    ''' </summary>
    Private Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.SetSelected
        Return ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' This matches GetLoadDistributed with one extra parallel output array, GUID, placed just
    ''' before ItemType; the order must match the inner method's signature.
    ''' </summary>
    Private Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cCableObj.GetLoadDistributedWithGUID
        Return ObjInner.GetLoadDistributedWithGUID(Name, NumberItems, CableName, LoadPat, MyType, CSys, Dir, Value, GUID, ItemType)
    End Function

    ''' <summary>
    ''' Unlike SetLoadDistributed, this takes no ItemType. GUID is ByRef and sits between Value and
    ''' CSys, so a GUID written by the inner call comes back to the caller.
    ''' </summary>
    Private Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True) As Integer Implements cCableObj.SetLoadDistributedWithGUID
        Return ObjInner.SetLoadDistributedWithGUID(Name, LoadPat, MyType, Dir, Value, GUID, CSys, Replace)
    End Function

    ''' <summary>
    ''' Both arguments are plain inputs; the deletion is keyed by Name and GUID rather than by load
    ''' pattern or ItemType.
    ''' </summary>
    Private Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer Implements cCableObj.DeleteLoadDistributedWithGUID
        Return ObjInner.DeleteLoadDistributedWithGUID(Name, GUID)
    End Function
End Class
