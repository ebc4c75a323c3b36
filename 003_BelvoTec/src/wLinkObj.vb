''' <summary>
''' Passes each cLinkObj call on to the program's link objects unchanged.
''' </summary>
Friend Class wLinkObj
    Inherits cWrapper(Of cLinkObj)
    Implements cLinkObj

    ''' <summary>
    ''' Hands the inner object and version to cWrapper unchanged; wLinkObj declares no fields of its
    ''' own, so all the state it uses is what the base keeps in ObjInner.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Each member is Private and can be reached only through the cLinkObj interface. It forwards
    ''' every argument in the same order and returns the inner call's Integer as is. Name is ByRef,
    ''' so a name the inner call writes comes back to the caller.
    ''' </summary>
    Private Function AddByCoord(XI As Double, YI As Double, ZI As Double, XJ As Double, YJ As Double, ZJ As Double, ByRef Name As String, Optional IsSingleJoint As Boolean = False, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer Implements cLinkObj.AddByCoord
        Return ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, IsSingleJoint, PropName, UserName, CSys)
    End Function

    ''' <summary>
    ''' Works like AddByCoord but takes two existing point names instead of six coordinates, and no
    ''' CSys is passed on here.
    ''' </summary>
    Private Function AddByPoint(Point1 As String, Point2 As String, ByRef Name As String, Optional IsSingleJoint As Boolean = False, Optional PropName As String = "Default", Optional UserName As String = "") As Integer Implements cLinkObj.AddByPoint
        Return ObjInner.AddByPoint(Point1, Point2, Name, IsSingleJoint, PropName, UserName)
    End Function

    ''' <summary>
    ''' Neither name is checked here, so any failure shows only in the returned code.
    ''' </summary>
    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cLinkObj.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Nothing is cached, so each call asks the inner object again.
    ''' </summary>
    Private Function Count() As Integer Implements cLinkObj.Count
        Return ObjInner.Count()
    End Function

    ''' <summary>
    ''' ItemType is passed through unchanged, as in every other method here that takes it.
    ''' </summary>
    Private Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.Delete
        Return ObjInner.Delete(Name, ItemType)
    End Function

    ''' <summary>
    ''' Elm is ByRef and is filled by the inner call; whatever it held on entry is handed over as
    ''' the caller set it.
    ''' </summary>
    Private Function GetElm(Name As String, ByRef Elm As String) As Integer Implements cLinkObj.GetElm
        Return ObjInner.GetElm(Name, Elm)
    End Function

    Private Function GetGUID(Name As String, ByRef GUID As String) As Integer Implements cLinkObj.GetGUID
        Return ObjInner.GetGUID(Name, GUID)
    End Function

    ''' <summary>
    ''' Ang and Advanced are both ByRef and are written by the inner call.
    ''' </summary>
    Private Function GetLocalAxes(Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer Implements cLinkObj.GetLocalAxes
        Return ObjInner.GetLocalAxes(Name, Ang, Advanced)
    End Function

    ''' <summary>
    ''' Thirteen arguments go through in the same order. The array parameters are ByRef, so the
    ''' inner call may hand back new arrays rather than only fill the caller's.
    ''' </summary>
    Private Function GetLocalAxesAdvanced(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cLinkObj.GetLocalAxesAdvanced
        Return ObjInner.GetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
    End Function

    ''' <summary>
    ''' NumberNames and MyName are both written by the inner call; nothing here ties the count to
    ''' the array's length.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cLinkObj.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Point1 and Point2 come back in the order the inner call gives them.
    ''' </summary>
    Private Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements cLinkObj.GetPoints
        Return ObjInner.GetPoints(Name, Point1, Point2)
    End Function

    Private Function GetProperty(Name As String, ByRef PropName As String) As Integer Implements cLinkObj.GetProperty
        Return ObjInner.GetProperty(Name, PropName)
    End Function

    ''' <summary>
    ''' Selected is ByRef and is written by the inner call.
    ''' </summary>
    Private Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer Implements cLinkObj.GetSelected
        Return ObjInner.GetSelected(Name, Selected)
    End Function

    ''' <summary>
    ''' IsGlobal is passed through as given. Value is ByRef, so the matrix array comes back from the
    ''' inner call.
    ''' </summary>
    Private Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer Implements cLinkObj.GetTransformationMatrix
        Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
    End Function

    ''' <summary>
    ''' Remove is forwarded as given, so this one method both adds an item to a group and removes it
    ''' from one.
    ''' </summary>
    Private Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetGroupAssign
        Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
    End Function

    ''' <summary>
    ''' GUID goes through as given; no value is generated here.
    ''' </summary>
    Private Function SetGUID(Name As String, Optional GUID As String = "") As Integer Implements cLinkObj.SetGUID
        Return ObjInner.SetGUID(Name, GUID)
    End Function

    Private Function SetLocalAxes(Name As String, Ang As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLocalAxes
        Return ObjInner.SetLocalAxes(Name, Ang, ItemType)
    End Function

    ''' <summary>
    ''' Unlike GetLocalAxesAdvanced, the scalar settings here are ByVal and only the six arrays are
    ''' ByRef; ItemType is added at the end.
    ''' </summary>
    Private Function SetLocalAxesAdvanced(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLocalAxesAdvanced
        Return ObjInner.SetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
    End Function

    Private Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetProperty
        Return ObjInner.SetProperty(Name, PropName, ItemType)
    End Function

    Private Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetSelected
        Return ObjInner.SetSelected(Name, Selected, ItemType)
    End Function

    ''' <summary>
    ''' NumberGroups and Groups are both outputs of the inner call.
    ''' </summary>
    Private Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cLinkObj.GetGroupAssign
        Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
    End Function

    ''' <summary>
    ''' Load deletions are forwarded by object name and load pattern, and nothing is checked here.
    ''' </summary>
    Private Function DeleteLoadDeformation(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadDeformation
        Return ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadGravity
        Return ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
    End Function

    Private Function DeleteLoadTargetForce(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadTargetForce
        Return ObjInner.DeleteLoadTargetForce(Name, LoadPat, ItemType)
    End Function

    ''' <summary>
    ''' The count and fourteen arrays are all ByRef and are filled by one inner call; this wrapper
    ''' neither sizes nor checks them.
    ''' </summary>
    Private Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadDeformation
        Return ObjInner.GetLoadDeformation(Name, NumberItems, LinkName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, U1, U2, U3, R1, R2, R3, ItemType)
    End Function

    ''' <summary>
    ''' CSys here is a ByRef String array, whereas SetLoadGravity takes a single CSys string.
    ''' </summary>
    Private Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadGravity
        Return ObjInner.GetLoadGravity(Name, NumberItems, LinkName, LoadPat, CSys, X, Y, Z, ItemType)
    End Function

    ''' <summary>
    ''' NumberItems and twenty ByRef arrays pass through in declaration order. That order matters
    ''' because the inner call matches them by position.
    ''' </summary>
    Private Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadTargetForce
        Return ObjInner.GetLoadTargetForce(Name, NumberItems, LinkName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, P, V2, V3, T, M2, M3, T1, T2, T3, T4, T5, T6, ItemType)
    End Function

    ''' <summary>
    ''' This stays separate from GetProperty: it forwards to the inner GetPropertyFD, not to
    ''' GetProperty.
    ''' </summary>
    Private Function GetPropertyFD(Name As String, ByRef PropName As String) As Integer Implements cLinkObj.GetPropertyFD
        Return ObjInner.GetPropertyFD(Name, PropName)
    End Function

    ''' <summary>
    ''' DOF and D are ByRef arrays handed over as given; no check is made here that their lengths
    ''' match.
    ''' </summary>
    Private Function SetLoadDeformation(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadDeformation
        Return ObjInner.SetLoadDeformation(Name, LoadPat, DOF, D, ItemType)
    End Function

    ''' <summary>
    ''' Replace and CSys go through unchanged; the wrapper does not merge or replace loads itself.
    ''' </summary>
    Private Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadGravity
        Return ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
    End Function

    ''' <summary>
    ''' DOF, F and RD are ByRef arrays and are passed on as given.
    ''' </summary>
    Private Function SetLoadTargetForce(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadTargetForce
        Return ObjInner.SetLoadTargetForce(Name, LoadPat, DOF, F, RD, ItemType)
    End Function

    Private Function SetPropertyFD(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetPropertyFD
        Return ObjInner.SetPropertyFD(Name, PropName, ItemType)
    End Function

    ''' <summary>
    ''' Here ItemType is Optional ByRef, so a value the inner call writes to it reaches the caller,
    ''' unlike the ByVal ItemType of the other methods.
    ''' </summary>
    Private Function GetBridgeObjectFoundationFlag(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef BObjName() As String, ByRef SpanIndex() As Integer, ByRef FoundationIndex() As Integer, ByRef Part() As eBridgeObjectFoundationPart, ByRef PartIndex() As Integer, Optional ByRef ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetBridgeObjectFoundationFlag
        Return ObjInner.GetBridgeObjectFoundationFlag(Name, NumberItems, LinkName, BObjName, SpanIndex, FoundationIndex, Part, PartIndex, ItemType)
    End Function

    ''' <summary>
    ''' This is the setter counterpart of GetBridgeObjectFoundationFlag; it takes one set of values
    ''' and a ByVal ItemType.
    ''' </summary>
    Private Function SetBridgeObjectFoundationFlag(Name As String, BObjName As String, SpanIndex As Integer, FoundationIndex As Integer, Part As eBridgeObjectFoundationPart, PartIndex As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetBridgeObjectFoundationFlag
        Return ObjInner.SetBridgeObjectFoundationFlag(Name, BObjName, SpanIndex, FoundationIndex, Part, PartIndex, ItemType)
    End Function
End Class
