''' <summary>
''' Forwards tendon operations to ObjInner: add, delete, existence check, name lists, load and
''' profile data, and category. Every method takes BridgeObj as its first argument. No state is kept
''' here; each call passes its arguments through in order and returns the inner integer result.
''' </summary>
Friend Class wBridgeTendon
    Inherits cWrapper(Of LorbeTor.cBridgeTendon)
    Implements LorbeTor.cBridgeTendon
    ''' <summary>
    ''' Name is ByRef, so any name the inner call writes into it reaches the caller; UserName is a
    ''' separate optional input that defaults to an empty string. The sixteen arguments are
    ''' positional and must stay in this order.
    ''' </summary>
    Function Add(ByVal BridgeObj As String, ByRef Name As String, ByVal StartSpan As String, ByVal StartType As Integer, ByVal StartDist As Double, ByVal EndSpan As String, ByVal EndType As Integer, ByVal EndDist As Double, ByVal PreType As Integer, ByVal Material As String, ByVal TendonArea As Double, ByVal MaxDiscLen As Double, ByVal ModelAs As Integer, ByVal DuctDiam As Double, ByVal BondType As Integer, Optional ByVal UserName As String = "") As Integer Implements LorbeTor.cBridgeTendon.Add
        Add = ObjInner.Add(BridgeObj, Name, StartSpan, StartType, StartDist, EndSpan, EndType, EndDist, PreType, Material, TendonArea, MaxDiscLen, ModelAs, DuctDiam, BondType, UserName)
    End Function
    Function Delete(ByVal BridgeObj As String, ByVal Name As String) As Integer Implements LorbeTor.cBridgeTendon.Delete
        Delete = ObjInner.Delete(BridgeObj, Name)
    End Function
    ''' <summary>
    ''' Existence comes back as an Integer in Exists, not a Boolean, and is separate from the call's
    ''' own result.
    ''' </summary>
    Function CheckExists(ByVal BridgeObj As String, ByVal Name As String, ByRef Exists As Integer) As Integer Implements LorbeTor.cBridgeTendon.CheckExists
        CheckExists = ObjInner.CheckExists(BridgeObj, Name, Exists)
    End Function
    Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements LorbeTor.cBridgeTendon.GetNameList
        GetNameList = ObjInner.GetNameList(BridgeObj, NumberNames, MyName)
    End Function
    ''' <summary>
    ''' MyType is an eBridgeTendonCategory, the same enum that GetTendonCategory and
    ''' SetTendonCategory use, so a category read there can be passed here.
    ''' </summary>
    Function GetNameListSegmental(ByVal BridgeObj As String, ByVal MyType As eBridgeTendonCategory, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements LorbeTor.cBridgeTendon.GetNameListSegmental
        GetNameListSegmental = ObjInner.GetNameListSegmental(BridgeObj, MyType, NumberNames, MyName)
    End Function
    ''' <summary>
    ''' All thirteen inputs are ByVal; the two coefficients and the five Loss values go through in
    ''' this exact order.
    ''' </summary>
    Function SetLoadForceStress(ByVal BridgeObj As String, ByVal Name As String, ByVal LoadName As String, ByVal JackFrom As Integer, ByVal LoadType As Integer, ByVal Value As Double, ByVal CurvatureCoeff As Double, ByVal WobbleCoeff As Double, ByVal LossAnchorage As Double, ByVal LossShortening As Double, ByVal LossCreep As Double, ByVal LossShrinkage As Double, ByVal LossSteelRelax As Double) As Integer Implements LorbeTor.cBridgeTendon.SetLoadForceStress
        SetLoadForceStress = ObjInner.SetLoadForceStress(BridgeObj, Name, LoadName, JackFrom, LoadType, Value, CurvatureCoeff, WobbleCoeff, LossAnchorage, LossShortening, LossCreep, LossShrinkage, LossSteelRelax)
    End Function
    ''' <summary>
    ''' NumberPoints travels with four ByRef arrays, and the wrapper does not compare their lengths
    ''' with it.
    ''' </summary>
    Function SetHorizontalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer Implements LorbeTor.cBridgeTendon.SetHorizontalTendonData
        SetHorizontalTendonData = ObjInner.SetHorizontalTendonData(BridgeObj, Name, NumberPoints, MyType, TendonDist, HorizOff, Slope)
    End Function
    ''' <summary>
    ''' Same layout as SetHorizontalTendonData, with VertOff in place of HorizOff.
    ''' </summary>
    Function SetVerticalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer Implements LorbeTor.cBridgeTendon.SetVerticalTendonData
        SetVerticalTendonData = ObjInner.SetVerticalTendonData(BridgeObj, Name, NumberPoints, MyType, TendonDist, VertOff, Slope)
    End Function
    Function GetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByRef MyType As eBridgeTendonCategory) As Integer Implements LorbeTor.cBridgeTendon.GetTendonCategory
        GetTendonCategory = ObjInner.GetTendonCategory(BridgeObj, Name, MyType)
    End Function
    Function SetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByVal MyType As eBridgeTendonCategory) As Integer Implements LorbeTor.cBridgeTendon.SetTendonCategory
        SetTendonCategory = ObjInner.SetTendonCategory(BridgeObj, Name, MyType)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
