' Adapts an inner SAP2000v20.cCableObj to the same interface by forwarding every member to
' ObjInner, which comes from the base cWrapper class. Each method passes its arguments on
' unchanged and in the same order, then returns the inner Integer result as is. Nothing is
' checked, retried or caught, so any exception the inner call throws reaches the caller. ByRef
' arguments work both ways: their values go in, and afterwards the caller's variables hold
' whatever the inner call left in them. The class declares no fields, and the two constructors
' only choose which base constructor runs.
Option Strict On
Option Explicit On

''' <summary>
''' Friend limits the class to its own assembly. Every member is Private yet Implements an interface
''' member, so outside this class the members are reached only through a SAP2000v20.cCableObj
''' reference holding a wCableObj.
''' </summary>
Friend Class wCableObj
  Inherits cWrapper(Of SAP2000v20.cCableObj)
  Implements SAP2000v20.cCableObj

  ''' <summary>
  ''' All optional arguments are forwarded explicitly, so the inner call always receives a concrete
  ''' value and never falls back on its own defaults. Name is ByRef, so after the call the caller's
  ''' variable holds whatever value the inner call left in it.
  ''' </summary>
  Private Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer Implements SAP2000v20.cCableObj.AddByCoord
    Return ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, PropName, UserName, CSys)
  End Function

  ''' <summary>
  ''' Point1 and Point2 are forwarded in that order, so swapping them at the call site swaps the two
  ''' ends handed to the inner call. Name comes back through ByRef exactly as in AddByCoord.
  ''' </summary>
  Private Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer Implements SAP2000v20.cCableObj.AddByPoint
    Return ObjInner.AddByPoint(Point1, Point2, Name, PropName, UserName)
  End Function

  ''' <summary>
  ''' The existing name comes first and the new one second. Both are ByVal, so the caller's strings
  ''' are never altered here.
  ''' </summary>
  Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements SAP2000v20.cCableObj.ChangeName
    Return ObjInner.ChangeName(Name, NewName)
  End Function

  ''' <summary>
  ''' Nothing is cached, so each call asks ObjInner again and returns its answer unchanged.
  ''' </summary>
  Private Function Count() As Integer Implements SAP2000v20.cCableObj.Count
    Return ObjInner.Count()
  End Function

  ''' <summary>
  ''' ItemType is always forwarded, so the inner call sees either the caller's choice or the default
  ''' when it is omitted.
  ''' </summary>
  Private Function Delete(ByVal Name As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.Delete
    Return ObjInner.Delete(Name, ItemType)
  End Function

  ''' <summary>
  ''' The DeleteLoad* methods all have one shape: object name, load pattern name and ItemType,
  ''' forwarded in that order.
  ''' </summary>
  Private Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadDeformation
    Return ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
  End Function

  Private Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadDistributed
    Return ObjInner.DeleteLoadDistributed(Name, LoadPat, ItemType)
  End Function

  Private Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadGravity
    Return ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
  End Function

  Private Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadStrain
    Return ObjInner.DeleteLoadStrain(Name, LoadPat, ItemType)
  End Function

  Private Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadTargetForce
    Return ObjInner.DeleteLoadTargetForce(Name, LoadPat, ItemType)
  End Function

  Private Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteLoadTemperature
    Return ObjInner.DeleteLoadTemperature(Name, LoadPat, ItemType)
  End Function

  ''' <summary>
  ''' DeleteMass and DeleteModifiers take no load pattern, unlike the DeleteLoad* group. Only the
  ''' name and ItemType are forwarded.
  ''' </summary>
  Private Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteMass
    Return ObjInner.DeleteMass(Name, ItemType)
  End Function

  Private Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.DeleteModifiers
    Return ObjInner.DeleteModifiers(Name, ItemType)
  End Function

  ''' <summary>
  ''' Every argument after Name is a ByRef output. The wrapper neither allocates nor sizes
  ''' Parameter. Afterwards the caller's array variable refers to whatever array the parameter holds
  ''' when the inner call returns, which may be a different or resized array.
  ''' </summary>
  Private Function GetCableData(ByVal Name As String, ByRef CableType As Integer, ByRef NumSegs As Integer, ByRef Weight As Double, ByRef ProjectedLoad As Double, ByRef UseDeformedGeom As Boolean, ByRef ModelUsingFrames As Boolean, ByRef Parameter() As Double) As Integer Implements SAP2000v20.cCableObj.GetCableData
    Return ObjInner.GetCableData(Name, CableType, NumSegs, Weight, ProjectedLoad, UseDeformedGeom, ModelUsingFrames, Parameter)
  End Function

  ''' <summary>
  ''' NumberPoints and the X, Y, Z, Sag, Dist and RD arrays are all ByRef outputs. CSys is the only
  ''' optional input and is passed through as given.
  ''' </summary>
  Private Function GetCableGeometry(ByVal Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Sag() As Double, ByRef Dist() As Double, ByRef RD() As Double, Optional ByVal CSys As String = "Global") As Integer Implements SAP2000v20.cCableObj.GetCableGeometry
    Return ObjInner.GetCableGeometry(Name, NumberPoints, X, Y, Z, Sag, Dist, RD, CSys)
  End Function

  ''' <summary>
  ''' NElm, Elm, RDI and RDJ are ByRef outputs. The wrapper reads none of them, so it never depends
  ''' on the count matching the array lengths.
  ''' </summary>
  Private Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer Implements SAP2000v20.cCableObj.GetElm
    Return ObjInner.GetElm(Name, NElm, Elm, RDI, RDJ)
  End Function

  Private Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements SAP2000v20.cCableObj.GetGroupAssign
    Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
  End Function

  Private Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements SAP2000v20.cCableObj.GetGUID
    Return ObjInner.GetGUID(Name, GUID)
  End Function

  Private Function GetInsertionPoint(ByVal Name As String, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer Implements SAP2000v20.cCableObj.GetInsertionPoint
    Return ObjInner.GetInsertionPoint(Name, StiffTransform, Offset1, Offset2, CSys)
  End Function

  ''' <summary>
  ''' The GetLoad* methods return parallel ByRef arrays plus a NumberItems count. The wrapper passes
  ''' them through untouched and leaves any agreement between the count and the array lengths to the
  ''' inner call.
  ''' </summary>
  Private Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadDeformation
    Return ObjInner.GetLoadDeformation(Name, NumberItems, CableName, LoadPat, U1, ItemType)
  End Function

  Private Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadDistributed
    Return ObjInner.GetLoadDistributed(Name, NumberItems, CableName, LoadPat, MyType, CSys, Dir, Value, ItemType)
  End Function

  Private Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadGravity
    Return ObjInner.GetLoadGravity(Name, NumberItems, CableName, LoadPat, CSys, X, Y, Z, ItemType)
  End Function

  Private Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadStrain
    Return ObjInner.GetLoadStrain(Name, NumberItems, CableName, LoadPat, Strain, PatternName, ItemType)
  End Function

  Private Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef P() As Double, ByRef RD() As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadTargetForce
    Return ObjInner.GetLoadTargetForce(Name, NumberItems, CableName, LoadPat, P, RD, ItemType)
  End Function

  Private Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadTemperature
    Return ObjInner.GetLoadTemperature(Name, NumberItems, CableName, LoadPat, Val, PatternName, ItemType)
  End Function

  Private Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer Implements SAP2000v20.cCableObj.GetMass
    Return ObjInner.GetMass(Name, MassOverL)
  End Function

  Private Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer Implements SAP2000v20.cCableObj.GetMaterialOverwrite
    Return ObjInner.GetMaterialOverwrite(Name, PropName)
  End Function

  Private Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer Implements SAP2000v20.cCableObj.GetMatTemp
    Return ObjInner.GetMatTemp(Name, Temp, PatternName)
  End Function

  Private Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer Implements SAP2000v20.cCableObj.GetModifiers
    Return ObjInner.GetModifiers(Name, Value)
  End Function

  ''' <summary>
  ''' Takes no object name. NumberNames and MyName are both ByRef outputs forwarded directly.
  ''' </summary>
  Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements SAP2000v20.cCableObj.GetNameList
    Return ObjInner.GetNameList(NumberNames, MyName)
  End Function

  Private Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer Implements SAP2000v20.cCableObj.GetOutputStations
    Return ObjInner.GetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads)
  End Function

  Private Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements SAP2000v20.cCableObj.GetPoints
    Return ObjInner.GetPoints(Name, Point1, Point2)
  End Function

  Private Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer Implements SAP2000v20.cCableObj.GetProperty
    Return ObjInner.GetProperty(Name, PropName)
  End Function

  Private Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements SAP2000v20.cCableObj.GetSelected
    Return ObjInner.GetSelected(Name, Selected)
  End Function

  ''' <summary>
  ''' IsGlobal defaults to True and is forwarded along with Value, the ByRef array that receives the
  ''' inner call's output.
  ''' </summary>
  Private Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements SAP2000v20.cCableObj.GetTransformationMatrix
    Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
  End Function

  ''' <summary>
  ''' The order differs from GetCableData. The single Double Value sits where GetCableData has its
  ''' ByRef flags and Parameter array, and the two Boolean options come last as optional inputs.
  ''' Positional callers must follow this declaration, not the getter's.
  ''' </summary>
  Private Function SetCableData(ByVal Name As String, ByVal CableType As Integer, ByVal NumSegs As Integer, ByVal Weight As Double, ByVal ProjectedLoad As Double, ByVal Value As Double, Optional ByVal UseDeformedGeom As Boolean = False, Optional ByVal ModelUsingFrames As Boolean = False) As Integer Implements SAP2000v20.cCableObj.SetCableData
    Return ObjInner.SetCableData(Name, CableType, NumSegs, Weight, ProjectedLoad, Value, UseDeformedGeom, ModelUsingFrames)
  End Function

  ''' <summary>
  ''' Remove defaults to False. The same entry point is used whether Remove is True or False, and
  ''' the flag is forwarded with GroupName and ItemType.
  ''' </summary>
  Private Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetGroupAssign
    Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
  End Function

  ''' <summary>
  ''' GUID is optional. Whatever value it ends up with, supplied or defaulted, is forwarded
  ''' unchanged.
  ''' </summary>
  Private Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements SAP2000v20.cCableObj.SetGUID
    Return ObjInner.SetGUID(Name, GUID)
  End Function

  ''' <summary>
  ''' Offset1 and Offset2 are inputs yet declared ByRef, so the caller's array variables take on
  ''' whatever the parameters refer to after the inner call. The CSys default here is "Local",
  ''' unlike the "Global" default on AddByCoord and the load setters.
  ''' </summary>
  Private Function SetInsertionPoint(ByVal Name As String, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetInsertionPoint
    Return ObjInner.SetInsertionPoint(Name, StiffTransform, Offset1, Offset2, CSys, ItemType)
  End Function

  ''' <summary>
  ''' D is ByRef although the caller supplies it, so a variable passed here holds whatever value
  ''' remains after the inner call. A literal or expression is still accepted, because VB then
  ''' passes a temporary.
  ''' </summary>
  Private Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef D As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadDeformation
    Return ObjInner.SetLoadDeformation(Name, LoadPat, D, ItemType)
  End Function

  ''' <summary>
  ''' Replace defaults to True and comes after CSys here. SetLoadGravity puts Replace before CSys,
  ''' so positional callers must follow each declaration's own order.
  ''' </summary>
  Private Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadDistributed
    Return ObjInner.SetLoadDistributed(Name, LoadPat, MyType, Dir, Value, CSys, Replace, ItemType)
  End Function

  ''' <summary>
  ''' Same optional arguments as SetLoadDistributed, but Replace precedes CSys, and both precede
  ''' ItemType.
  ''' </summary>
  Private Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadGravity
    Return ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
  End Function

  Private Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Strain As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadStrain
    Return ObjInner.SetLoadStrain(Name, LoadPat, Strain, Replace, PatternName, ItemType)
  End Function

  ''' <summary>
  ''' P and RD are ByRef inputs, with the same effect on the caller's variables as D in
  ''' SetLoadDeformation.
  ''' </summary>
  Private Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef P As Double, ByRef RD As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadTargetForce
    Return ObjInner.SetLoadTargetForce(Name, LoadPat, P, RD, ItemType)
  End Function

  ''' <summary>
  ''' PatternName comes before Replace here, the reverse of SetLoadStrain's order. Mixing them up
  ''' positionally would pass a string where a Boolean is expected, which Option Strict rejects at
  ''' compile time.
  ''' </summary>
  Private Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetLoadTemperature
    Return ObjInner.SetLoadTemperature(Name, LoadPat, Val, PatternName, Replace, ItemType)
  End Function

  ''' <summary>
  ''' Replace defaults to False here, unlike the load setters, where it defaults to True.
  ''' </summary>
  Private Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetMass
    Return ObjInner.SetMass(Name, MassOverL, Replace, ItemType)
  End Function

  Private Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetMaterialOverwrite
    Return ObjInner.SetMaterialOverwrite(Name, PropName, ItemType)
  End Function

  ''' <summary>
  ''' Temp and PatternName are forwarded with ItemType. Like SetLoadTemperature and SetLoadStrain,
  ''' PatternName is optional.
  ''' </summary>
  Private Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetMatTemp
    Return ObjInner.SetMatTemp(Name, Temp, PatternName, ItemType)
  End Function

  ''' <summary>
  ''' Value is a ByRef array input, forwarded as is with no length check by the wrapper.
  ''' </summary>
  Private Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetModifiers
    Return ObjInner.SetModifiers(Name, Value, ItemType)
  End Function

  ''' <summary>
  ''' Both Boolean options default to False and precede ItemType. All seven arguments are forwarded
  ''' in declared order.
  ''' </summary>
  Private Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetOutputStations
    Return ObjInner.SetOutputStations(Name, MyType, MaxSegSize, MinSections, NoOutPutAndDesignAtElementEnds, NoOutPutAndDesignAtPointLoads, ItemType)
  End Function

  Private Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetProperty
    Return ObjInner.SetProperty(Name, PropName, ItemType)
  End Function

  Private Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.SetSelected
    Return ObjInner.SetSelected(Name, Selected, ItemType)
  End Function

  ''' <summary>
  ''' Matches GetLoadDistributed, plus one more parallel ByRef array, GUID, forwarded just before
  ''' ItemType.
  ''' </summary>
  Private Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef GUID() As String, Optional ByVal ItemType As SAP2000v20.eItemType = eItemType.Objects) As Integer Implements SAP2000v20.cCableObj.GetLoadDistributedWithGUID
    Return ObjInner.GetLoadDistributedWithGUID(Name, NumberItems, CableName, LoadPat, MyType, CSys, Dir, Value, GUID, ItemType)
  End Function

  ''' <summary>
  ''' GUID is ByRef, so the caller's string holds whatever value the inner call leaves in it. Unlike
  ''' SetLoadDistributed, there is no ItemType parameter, and CSys still precedes Replace.
  ''' </summary>
  Private Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True) As Integer Implements SAP2000v20.cCableObj.SetLoadDistributedWithGUID
    Return ObjInner.SetLoadDistributedWithGUID(Name, LoadPat, MyType, Dir, Value, GUID, CSys, Replace)
  End Function

  ''' <summary>
  ''' Takes only the object name and a GUID, both ByVal. No load pattern or ItemType is forwarded.
  ''' </summary>
  Private Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer Implements SAP2000v20.cCableObj.DeleteLoadDistributedWithGUID
    Return ObjInner.DeleteLoadDistributedWithGUID(Name, GUID)
  End Function

  ''' <summary>
  ''' Hands the given object to the base constructor unchanged. Because the parameter is typed
  ''' Object, nothing here checks at compile time that it implements the cable interface.
  ''' </summary>
  Public Sub New(ByVal objInner As Object)
    MyBase.New(objInner)
  End Sub

  ''' <summary>
  ''' Overload for a string argument: channelName goes to the matching base constructor, and nothing
  ''' else is set up in this class.
  ''' </summary>
  Public Sub New(ByVal channelName As String)
    MyBase.New(channelName)
  End Sub

End Class
