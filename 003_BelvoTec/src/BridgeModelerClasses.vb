' Adapts bridge-modeling interfaces by wrapping an inner object of the same interface and
' forwarding each call to it. Each class inherits cWrapper, which receives the inner object and a
' version number through the class constructor. Each class implements its interface with Private
' members, so callers reach them only through the interface type. The tendon and steel-girder
' wrappers pass every argument, including ByRef outputs and arrays, straight through and return
' the inner Integer status. wBridgeModeler_1 also exposes sixteen sub-objects, each built from the
' inner property on first read and kept in a field for reuse. Option Strict On makes every
' forwarding call early-bound, so a mismatch with an interface signature fails the build rather
' than at run time.
Option Strict On
' ReSharper disable InconsistentNaming
''' <summary>
''' Every member is Private but implements cBridgeTendon, so callers reach them only through the
''' interface, never through a wBridgeTendon reference. Each call forwards to ObjInner and returns
''' its Integer result unchanged. No status code is turned into an exception here.
''' </summary>
Friend Class wBridgeTendon
    Inherits cWrapper(Of cBridgeTendon)
    Implements cBridgeTendon
    'Public Functions
    Private Function Add(BridgeObj As String, ByRef Name As String, StartSpan As String, StartType As Integer, StartDist As Double, EndSpan As String, EndType As Integer, EndDist As Double, PreType As Integer, Material As String, TendonArea As Double, MaxDiscLen As Double, ModelAs As Integer, DuctDiam As Double, BondType As Integer, Optional UserName As String = "") As Integer Implements cBridgeTendon.Add
        ' Name is ByRef both here and on the inner call, so whatever the inner Add writes into it
        ' reaches the caller's variable. UserName is forwarded as received, including its default
        ' when the caller omits it.
        Return ObjInner.Add(BridgeObj, Name, StartSpan, StartType, StartDist, EndSpan, EndType, EndDist, PreType, Material, TendonArea, MaxDiscLen, ModelAs, DuctDiam, BondType, UserName)
    End Function

    Private Function Add_1(BridgeObj As String, ByRef Name As String, ReferenceLine As Integer, StartSpan As String, StartLoc As String, StartDistType As Integer, StartDist As Double, EndSpan As String, EndLoc As String, EndDistType As Integer, EndDist As Double, PreType As Integer, Material As String, TendonArea As Double, MaxDiscLen As Double, ModelAs As Integer, DuctDiam As Double, BondType As Integer, Optional UserName As String = "") As Integer Implements cBridgeTendon.Add_1
        ' Same pass-through as Add, with ReferenceLine and the StartLoc and EndLoc strings added.
        ' No position argument is checked or converted here.
        Return ObjInner.Add_1(BridgeObj, Name, ReferenceLine, StartSpan, StartLoc, StartDistType, StartDist, EndSpan, EndLoc, EndDistType, EndDist, PreType, Material, TendonArea, MaxDiscLen, ModelAs, DuctDiam, BondType, UserName)
    End Function

    Private Function Delete(BridgeObj As String, Name As String) As Integer Implements cBridgeTendon.Delete
        Return ObjInner.Delete(BridgeObj, Name)
    End Function

    Private Function CheckExists(BridgeObj As String, Name As String, ByRef Exists As Integer) As Integer Implements cBridgeTendon.CheckExists
        ' Exists is an output filled by the inner call, and because it is ByRef here too, the
        ' value lands in the caller's variable. The returned Integer is a separate status from
        ' Exists.
        Return ObjInner.CheckExists(BridgeObj, Name, Exists)
    End Function

    Private Function GetNameList(BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBridgeTendon.GetNameList
        ' NumberNames and MyName are outputs. Because the array is passed ByRef, the inner call
        ' may hand back a different array instance, which replaces the caller's reference.
        Return ObjInner.GetNameList(BridgeObj, NumberNames, MyName)
    End Function

    Private Function GetNameListSegmental(BridgeObj As String, MyType As eBridgeTendonCategory, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBridgeTendon.GetNameListSegmental
        ' Works like GetNameList but narrowed by MyType, an eBridgeTendonCategory value forwarded
        ' unchanged.
        Return ObjInner.GetNameListSegmental(BridgeObj, MyType, NumberNames, MyName)
    End Function

    Private Function SetLoadForceStress(BridgeObj As String, Name As String, LoadName As String, JackFrom As Integer, LoadType As Integer, Value As Double, CurvatureCoeff As Double, WobbleCoeff As Double, LossAnchorage As Double, LossShortening As Double, LossCreep As Double, LossShrinkage As Double, LossSteelRelax As Double) As Integer Implements cBridgeTendon.SetLoadForceStress
        ' Argument order must match the inner signature exactly. Many adjacent parameters are
        ' Double, so transposing two loss or coefficient values would still compile without any
        ' error.
        Return ObjInner.SetLoadForceStress(BridgeObj, Name, LoadName, JackFrom, LoadType, Value, CurvatureCoeff, WobbleCoeff, LossAnchorage, LossShortening, LossCreep, LossShrinkage, LossSteelRelax)
    End Function

    Private Function SetHorizontalTendonData(BridgeObj As String, Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer Implements cBridgeTendon.SetHorizontalTendonData
        ' NumberPoints and the four arrays reach the inner call as given, with no length check
        ' here. The arrays are ByRef, so any replacement the inner call makes is visible to the
        ' caller.
        Return ObjInner.SetHorizontalTendonData(BridgeObj, Name, NumberPoints, MyType, TendonDist, HorizOff, Slope)
    End Function

    Private Function SetHorizontalTendonData_1(BridgeObj As String, Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef LengthType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer Implements cBridgeTendon.SetHorizontalTendonData_1
        ' Variant of SetHorizontalTendonData that carries an extra LengthType array between MyType
        ' and TendonDist.
        Return ObjInner.SetHorizontalTendonData_1(BridgeObj, Name, NumberPoints, MyType, LengthType, TendonDist, HorizOff, Slope)
    End Function

    Private Function SetVerticalTendonData(BridgeObj As String, Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer Implements cBridgeTendon.SetVerticalTendonData
        ' Vertical counterpart of SetHorizontalTendonData, with VertOff in place of HorizOff.
        Return ObjInner.SetVerticalTendonData(BridgeObj, Name, NumberPoints, MyType, TendonDist, VertOff, Slope)
    End Function

    Private Function SetVerticalTendonData_1(BridgeObj As String, Name As String, NumberPoints As Integer, ByRef MyType() As Integer, ByRef LengthType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer Implements cBridgeTendon.SetVerticalTendonData_1
        ' Vertical counterpart of SetHorizontalTendonData_1, again with LengthType placed after
        ' MyType.
        Return ObjInner.SetVerticalTendonData_1(BridgeObj, Name, NumberPoints, MyType, LengthType, TendonDist, VertOff, Slope)
    End Function

    Private Function GetTendonCategory(BridgeObj As String, Name As String, ByRef MyType As eBridgeTendonCategory) As Integer Implements cBridgeTendon.GetTendonCategory
        ' MyType is ByRef, so the category the inner call reads is written to the caller's
        ' variable.
        Return ObjInner.GetTendonCategory(BridgeObj, Name, MyType)
    End Function

    Private Function SetTendonCategory(BridgeObj As String, Name As String, MyType As eBridgeTendonCategory) As Integer Implements cBridgeTendon.SetTendonCategory
        ' Pairs with GetTendonCategory, but here MyType is ByVal and only flows inward.
        Return ObjInner.SetTendonCategory(BridgeObj, Name, MyType)
    End Function

    ''' <summary>
    ''' objInner is typed Object and is passed with version to cWrapper unchanged. Nothing here
    ''' checks that it implements cBridgeTendon.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Forwards cBS_SteelGirderI calls to its inner object. The Get methods return data through an
''' Object-typed ByRef Value, so under Option Strict On callers must cast it explicitly.
''' </summary>
Friend Class wBS_SteelGirderI
    Inherits cWrapper(Of cBS_SteelGirderI)
    Implements cBS_SteelGirderI
    'Public Functions
    Private Function GetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, ByRef Value As Object) As Integer Implements cBS_SteelGirderI.GetGirder
        ' Index, IType and Item are forwarded untouched, so their meaning and valid ranges are
        ' decided by the inner implementation. Value receives whatever that implementation writes.
        Return ObjInner.GetGirder(Name, Index, IType, Item, Value)
    End Function

    Private Function GetSection(Name As String, IType As Integer, Item As Integer, ByRef Value As Object) As Integer Implements cBS_SteelGirderI.GetSection
        ' Section-level read with no Index argument; otherwise the same pass-through as GetGirder.
        Return ObjInner.GetSection(Name, IType, Item, Value)
    End Function

    Private Function SetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, Value As Object) As Integer Implements cBS_SteelGirderI.SetGirder
        ' Value is ByVal here, so the setter only passes data inward, and the wrapper does no type
        ' check on it.
        Return ObjInner.SetGirder(Name, Index, IType, Item, Value)
    End Function

    Private Function SetSection(Name As String, IType As Integer, Item As Integer, Value As Object) As Integer Implements cBS_SteelGirderI.SetSection
        Return ObjInner.SetSection(Name, IType, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Has the same four method signatures as wBS_SteelGirderI, but against cBS_SteelGirderU. A change
''' to the forwarding in one class has its counterpart in the other.
''' </summary>
Friend Class wBS_SteelGirderU
    Inherits cWrapper(Of cBS_SteelGirderU)
    Implements cBS_SteelGirderU
    'Public Functions
    Private Function GetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, ByRef Value As Object) As Integer Implements cBS_SteelGirderU.GetGirder
        Return ObjInner.GetGirder(Name, Index, IType, Item, Value)
    End Function

    Private Function GetSection(Name As String, IType As Integer, Item As Integer, ByRef Value As Object) As Integer Implements cBS_SteelGirderU.GetSection
        Return ObjInner.GetSection(Name, IType, Item, Value)
    End Function

    Private Function SetGirder(Name As String, Index As Integer, IType As Integer, Item As Integer, Value As Object) As Integer Implements cBS_SteelGirderU.SetGirder
        Return ObjInner.SetGirder(Name, Index, IType, Item, Value)
    End Function

    Private Function SetSection(Name As String, IType As Integer, Item As Integer, Value As Object) As Integer Implements cBS_SteelGirderU.SetSection
        Return ObjInner.SetSection(Name, IType, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class

''' <summary>
''' Top-level wrapper with sixteen sub-object properties and two directly forwarded methods. Each
''' property caches its wrapper in one of the fields declared below.
''' </summary>
Friend Class wBridgeModeler_1
    Inherits cWrapper(Of cBridgeModeler_1)
    Implements cBridgeModeler_1
    'Public Functions
    Private ReadOnly Property LayoutLine As cBMLayoutLine Implements cBridgeModeler_1.LayoutLine
        Get
            ' On first read the field is Nothing, so the inner LayoutLine is fetched through
            ' SafeProp and wrapped with OAPIVersionNumberGUI. Later reads return the same
            ' wBMLayoutLine without touching the inner property again, since nothing shown resets
            ' the field.
            If m_LayoutLine Is Nothing Then m_LayoutLine = New wBMLayoutLine(SafeProp(Function(t As cBridgeModeler_1) t.LayoutLine), OAPIVersionNumberGUI)
            Return m_LayoutLine
        End Get
    End Property

    Private ReadOnly Property BridgeObject As cBMBridgeObject Implements cBridgeModeler_1.BridgeObject
        Get
            ' Uses the same lazy pattern as LayoutLine: one wBMBridgeObject is built on first
            ' access and then reused.
            If m_BridgeObject Is Nothing Then m_BridgeObject = New wBMBridgeObject(SafeProp(Function(t As cBridgeModeler_1) t.BridgeObject), OAPIVersionNumberGUI)
            Return m_BridgeObject
        End Get
    End Property

    Private ReadOnly Property Lane As cBMLane Implements cBridgeModeler_1.Lane
        Get
            ' Each remaining property repeats this pattern with its own field. Adding a sub-object
            ' therefore means a new property, a matching m_ field and a matching wrapper class.
            If m_Lane Is Nothing Then m_Lane = New wBMLane(SafeProp(Function(t As cBridgeModeler_1) t.Lane), OAPIVersionNumberGUI)
            Return m_Lane
        End Get
    End Property

    Private ReadOnly Property Vehicle As cBMVehicle Implements cBridgeModeler_1.Vehicle
        Get
            If m_Vehicle Is Nothing Then m_Vehicle = New wBMVehicle(SafeProp(Function(t As cBridgeModeler_1) t.Vehicle), OAPIVersionNumberGUI)
            Return m_Vehicle
        End Get
    End Property

    Private ReadOnly Property VehicleClass As cBMVehicleClass Implements cBridgeModeler_1.VehicleClass
        Get
            If m_VehicleClass Is Nothing Then m_VehicleClass = New wBMVehicleClass(SafeProp(Function(t As cBridgeModeler_1) t.VehicleClass), OAPIVersionNumberGUI)
            Return m_VehicleClass
        End Get
    End Property

    Private ReadOnly Property DeckSection As cBMDeckSection Implements cBridgeModeler_1.DeckSection
        Get
            If m_DeckSection Is Nothing Then m_DeckSection = New wBMDeckSection(SafeProp(Function(t As cBridgeModeler_1) t.DeckSection), OAPIVersionNumberGUI)
            Return m_DeckSection
        End Get
    End Property

    Private ReadOnly Property Diaphragm As cBMDiaphragm Implements cBridgeModeler_1.Diaphragm
        Get
            If m_Diaphragm Is Nothing Then m_Diaphragm = New wBMDiaphragm(SafeProp(Function(t As cBridgeModeler_1) t.Diaphragm), OAPIVersionNumberGUI)
            Return m_Diaphragm
        End Get
    End Property

    Private ReadOnly Property Splice As cBMSplice Implements cBridgeModeler_1.Splice
        Get
            If m_Splice Is Nothing Then m_Splice = New wBMSplice(SafeProp(Function(t As cBridgeModeler_1) t.Splice), OAPIVersionNumberGUI)
            Return m_Splice
        End Get
    End Property

    Private ReadOnly Property Variation As cBMVariation Implements cBridgeModeler_1.Variation
        Get
            If m_Variation Is Nothing Then m_Variation = New wBMVariation(SafeProp(Function(t As cBridgeModeler_1) t.Variation), OAPIVersionNumberGUI)
            Return m_Variation
        End Get
    End Property

    Private ReadOnly Property Bearing As cBMBearing Implements cBridgeModeler_1.Bearing
        Get
            If m_Bearing Is Nothing Then m_Bearing = New wBMBearing(SafeProp(Function(t As cBridgeModeler_1) t.Bearing), OAPIVersionNumberGUI)
            Return m_Bearing
        End Get
    End Property

    Private ReadOnly Property Restrainer As cBMRestrainer Implements cBridgeModeler_1.Restrainer
        Get
            If m_Restrainer Is Nothing Then m_Restrainer = New wBMRestrainer(SafeProp(Function(t As cBridgeModeler_1) t.Restrainer), OAPIVersionNumberGUI)
            Return m_Restrainer
        End Get
    End Property

    Private ReadOnly Property SoilProfile As cBMSoilProfile Implements cBridgeModeler_1.SoilProfile
        Get
            If m_SoilProfile Is Nothing Then m_SoilProfile = New wBMSoilProfile(SafeProp(Function(t As cBridgeModeler_1) t.SoilProfile), OAPIVersionNumberGUI)
            Return m_SoilProfile
        End Get
    End Property

    Private ReadOnly Property FoundationSpring As cBMFoundationSpring Implements cBridgeModeler_1.FoundationSpring
        Get
            If m_FoundationSpring Is Nothing Then m_FoundationSpring = New wBMFoundationSpring(SafeProp(Function(t As cBridgeModeler_1) t.FoundationSpring), OAPIVersionNumberGUI)
            Return m_FoundationSpring
        End Get
    End Property

    Private ReadOnly Property Abutment As cBMAbutment Implements cBridgeModeler_1.Abutment
        Get
            If m_Abutment Is Nothing Then m_Abutment = New wBMAbutment(SafeProp(Function(t As cBridgeModeler_1) t.Abutment), OAPIVersionNumberGUI)
            Return m_Abutment
        End Get
    End Property

    Private ReadOnly Property Bent As cBMBent Implements cBridgeModeler_1.Bent
        Get
            If m_Bent Is Nothing Then m_Bent = New wBMBent(SafeProp(Function(t As cBridgeModeler_1) t.Bent), OAPIVersionNumberGUI)
            Return m_Bent
        End Get
    End Property

    Private ReadOnly Property LoadDistribution As cBMLoadDistribution Implements cBridgeModeler_1.LoadDistribution
        Get
            If m_LoadDistribution Is Nothing Then m_LoadDistribution = New wBMLoadDistribution(SafeProp(Function(t As cBridgeModeler_1) t.LoadDistribution), OAPIVersionNumberGUI)
            Return m_LoadDistribution
        End Get
    End Property

    Private Function NewBridgeModel(StartStation As Double, InitialBearing As String, Grade As Double, Skew As String, Radius As Double, Superelevation As Double, ByRef SpanLength() As Double, SectionType As Integer) As Integer Implements cBridgeModeler_1.NewBridgeModel
        ' SpanLength is ByRef, so the inner call can write into or replace the caller's array. All
        ' other arguments are ByVal.
        Return ObjInner.NewBridgeModel(StartStation, InitialBearing, Grade, Skew, Radius, Superelevation, SpanLength, SectionType)
    End Function

    Private Function DefaultBridgeLoadCasesAndRequests(Name As String, GenerateNLLC As Boolean, GenerateWLC As Boolean, GenerateSuperDesignReq As Boolean, GenerateSuperRatingReq As Boolean, GenerateTendonDesignReg As Boolean) As Integer Implements cBridgeModeler_1.DefaultBridgeLoadCasesAndRequests
        ' Five Boolean flags pass through by position. Because they all share one type, reordering
        ' them would compile silently and switch the wrong options.
        Return ObjInner.DefaultBridgeLoadCasesAndRequests(Name, GenerateNLLC, GenerateWLC, GenerateSuperDesignReq, GenerateSuperRatingReq, GenerateTendonDesignReg)
    End Function

    ''' <summary>
    ''' Cache fields for the properties above. Each stays Nothing until its property is first read,
    ''' then holds that single wrapper for the rest of the object's lifetime.
    ''' </summary>
    Private m_LayoutLine As wBMLayoutLine
    Private m_BridgeObject As wBMBridgeObject
    Private m_Lane As wBMLane
    Private m_Vehicle As wBMVehicle
    Private m_VehicleClass As wBMVehicleClass
    Private m_DeckSection As wBMDeckSection
    Private m_Diaphragm As wBMDiaphragm
    Private m_Splice As wBMSplice
    Private m_Variation As wBMVariation
    Private m_Bearing As wBMBearing
    Private m_Restrainer As wBMRestrainer
    Private m_SoilProfile As wBMSoilProfile
    Private m_FoundationSpring As wBMFoundationSpring
    Private m_Abutment As wBMAbutment
    Private m_Bent As wBMBent
    Private m_LoadDistribution As wBMLoadDistribution

    ''' <summary>
    ''' The version given here goes to cWrapper, while the sub-object wrappers above are built with
    ''' OAPIVersionNumberGUI rather than with this parameter directly.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
