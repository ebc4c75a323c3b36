' Declares COM interfaces for bridge modelling. Two hub interfaces expose only read-only
' properties that return other interfaces, plus two functions on the second hub. Two further
' interfaces manage bridge sections and tendons by name. cBridgeModeler and cBridgeModeler_1 are
' separate interfaces with their own Guids, not one extending the other, and no property type
' appears in both. Every tendon member takes the bridge object's name as its first argument.
Imports System.Runtime.InteropServices

<Guid("C6D4C4A5-54C4-4D9A-9567-B5C0CDC5133A")> Public Interface cBridgeModeler
    <DispId(1)> ReadOnly Property CrossDiaphragm As cBridgeCrossDiaphragm
    <DispId(2)> ReadOnly Property SuperSection As cBridgeSection
    <DispId(3)> ReadOnly Property LayoutLine As cBridgeLayoutLine
    <DispId(4)> ReadOnly Property BridgeObj As cBridge
    <DispId(5)> ReadOnly Property ConcretePour As cBridgeConcretePour
End Interface

''' <summary>
''' The Guid is written in lowercase hex. GUID parsing ignores case, so this is the same identifier
''' as its uppercase form.
''' </summary>
<Guid("34793a08-8958-41b6-888b-ea4c6984a0e4")>
Public Interface cBridgeModeler_1
    <DispId(1)> ReadOnly Property LayoutLine As cBMLayoutLine
    <DispId(2)> ReadOnly Property BridgeObject As cBMBridgeObject
    <DispId(3)> ReadOnly Property Lane As cBMLane
    <DispId(4)> ReadOnly Property Vehicle As cBMVehicle
    <DispId(5)> ReadOnly Property VehicleClass As cBMVehicleClass
    <DispId(6)> ReadOnly Property DeckSection As cBMDeckSection
    <DispId(7)> ReadOnly Property Diaphragm As cBMDiaphragm
    <DispId(8)> ReadOnly Property Splice As cBMSplice
    <DispId(9)> ReadOnly Property Variation As cBMVariation
    <DispId(10)> ReadOnly Property Bearing As cBMBearing
    <DispId(11)> ReadOnly Property Restrainer As cBMRestrainer
    <DispId(12)> ReadOnly Property SoilProfile As cBMSoilProfile
    <DispId(13)> ReadOnly Property FoundationSpring As cBMFoundationSpring
    <DispId(14)> ReadOnly Property Abutment As cBMAbutment
    <DispId(15)> ReadOnly Property Bent As cBMBent
    <DispId(16)> ReadOnly Property LoadDistribution As cBMLoadDistribution
    ''' <summary>
    ''' SpanLength has no count argument, so the array's own length is the only size this call
    ''' receives. The other arguments are ByVal scalars.
    ''' </summary>
    <DispId(17)> Function NewBridgeModel(ByVal StartStation As Double, ByVal InitialBearing As String, ByVal Grade As Double, ByVal Skew As String, ByVal Radius As Double, ByVal Superelevation As Double, ByRef SpanLength() As Double, ByVal SectionType As Integer) As Integer
    ''' <summary>
    ''' After Name come five Boolean flags of the same type. Swapping two of them in a positional
    ''' call still compiles, so their order has to be matched by hand.
    ''' </summary>
    <DispId(18)> Function DefaultBridgeLoadCasesAndRequests(ByVal Name As String, ByVal GenerateNLLC As Boolean, ByVal GenerateWLC As Boolean, ByVal GenerateSuperDesignReq As Boolean, ByVal GenerateSuperRatingReq As Boolean, ByVal GenerateTendonDesignReg As Boolean) As Integer
End Interface

<Guid("D2A68EF0-4789-47BE-8CA3-E4695A3F7ACB")> Public Interface cBridgeSection
    ''' <summary>
    ''' parentSection is Optional and ByRef, so the implementation can write back to a variable the
    ''' caller supplies. When omitted, the default value is passed.
    ''' </summary>
    <DispId(1)> Function Add(ByVal Name As String, ByVal SectionType As Integer, Optional ByRef parentSection As String = "") As Integer
    <DispId(2)> Function Delete(ByVal Name As String) As Integer
    ''' <summary>
    ''' SectionType is optional, and callers that omit it pass 0.
    ''' </summary>
    <DispId(3)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal SectionType As Integer = 0) As Integer
    <DispId(4)> Function GetSectionType(ByVal Name As String, ByRef SectionType As Integer) As Integer
    <DispId(5)> ReadOnly Property SteelGirderI As cBS_SteelGirderI
    <DispId(6)> ReadOnly Property SteelGirderU As cBS_SteelGirderU
    ''' <summary>
    ''' Validation results come back through IsValid and ErrorMsg ByRef, separate from the Integer
    ''' return.
    ''' </summary>
    <DispId(7)> Function Validate(ByVal Name As String, ByRef IsValid As Boolean, ByRef ErrorMsg As String) As Integer
End Interface

<Guid("7BCF6DED-57E3-45B2-81D0-B545FBD1F38B")> Public Interface cBridgeTendon
    ''' <summary>
    ''' Name is ByRef so the implementation can return the tendon name it assigns. UserName is
    ''' optional.
    ''' </summary>
    <DispId(1)> Function Add(ByVal BridgeObj As String, ByRef Name As String, ByVal StartSpan As String, ByVal StartType As Integer, ByVal StartDist As Double, ByVal EndSpan As String, ByVal EndType As Integer, ByVal EndDist As Double, ByVal PreType As Integer, ByVal Material As String, ByVal TendonArea As Double, ByVal MaxDiscLen As Double, ByVal ModelAs As Integer, ByVal DuctDiam As Double, ByVal BondType As Integer, Optional ByVal UserName As String = "") As Integer
    <DispId(2)> Function Delete(ByVal BridgeObj As String, ByVal Name As String) As Integer
    ''' <summary>
    ''' Existence is reported as an Integer through Exists, separate from the Integer return value.
    ''' </summary>
    <DispId(3)> Function CheckExists(ByVal BridgeObj As String, ByVal Name As String, ByRef Exists As Integer) As Integer
    <DispId(4)> Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <DispId(5)> Function GetNameListSegmental(ByVal BridgeObj As String, ByVal MyType As eBridgeTendonCategory, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    <DispId(6)> Function SetLoadForceStress(ByVal BridgeObj As String, ByVal Name As String, ByVal LoadName As String, ByVal JackFrom As Integer, ByVal LoadType As Integer, ByVal Value As Double, ByVal CurvatureCoeff As Double, ByVal WobbleCoeff As Double, ByVal LossAnchorage As Double, ByVal LossShortening As Double, ByVal LossCreep As Double, ByVal LossShrinkage As Double, ByVal LossSteelRelax As Double) As Integer
    ''' <summary>
    ''' NumberPoints is passed ByVal, and the four point arrays are ByRef.
    ''' </summary>
    <DispId(7)> Function SetHorizontalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer
    <DispId(8)> Function SetVerticalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer
    <DispId(9)> Function GetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByRef MyType As eBridgeTendonCategory) As Integer
    <DispId(10)> Function SetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByVal MyType As eBridgeTendonCategory) As Integer
    ''' <summary>
    ''' Add_1 is a separate member (DispId 11) that adds ReferenceLine, StartLoc and EndLoc and
    ''' gives each end a distance type. Add keeps DispId 1, so both remain part of the contract.
    ''' </summary>
    <DispId(11)> Function Add_1(ByVal BridgeObj As String, ByRef Name As String, ByVal ReferenceLine As Integer, ByVal StartSpan As String, ByVal StartLoc As String, ByVal StartDistType As Integer, ByVal StartDist As Double, ByVal EndSpan As String, ByVal EndLoc As String, ByVal EndDistType As Integer, ByVal EndDist As Double, ByVal PreType As Integer, ByVal Material As String, ByVal TendonArea As Double, ByVal MaxDiscLen As Double, ByVal ModelAs As Integer, ByVal DuctDiam As Double, ByVal BondType As Integer, Optional ByVal UserName As String = "") As Integer
    ''' <summary>
    ''' The _1 variants insert a LengthType array between MyType and TendonDist. Positional callers
    ''' of the original and _1 forms therefore pass different argument lists.
    ''' </summary>
    <DispId(12)> Function SetHorizontalTendonData_1(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef LengthType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer
    <DispId(13)> Function SetVerticalTendonData_1(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef LengthType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer
End Interface
