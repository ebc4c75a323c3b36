' Declares the COM interfaces of a bridge object model. cBridgeModeler and cBridge are entry
' points whose read-only properties hand out the section, cross-diaphragm, layout line, group and
' tendon interfaces. cBridgeDesign leads through design requests to per-code superstructure
' settings. Methods pass data in both directions through ByRef scalars and arrays: the reading
' methods fill counts and arrays for the caller to walk, and most methods also return an Integer.
' cBridgeDesignCallBack moves opaque byte streams, each paired with a version number and keyed by
' request or object name.
Option Explicit On

''' <summary>
''' A hub interface whose properties each yield a sub-interface. CrossDiaphragm and SuperSection can
''' also be reached from cBridge itself, so either path leads to the same interface types.
''' </summary>
<System.Runtime.InteropServices.Guid("b531ba25-6b8b-4a22-891d-c1252df9bf71")> _
Public Interface cBridgeModeler
    <System.Runtime.InteropServices.DispId(1)> ReadOnly Property CrossDiaphragm() As LorbeTor.cBridgeCrossDiaphragm
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property SuperSection() As LorbeTor.cBridgeSection
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property LayoutLine() As LorbeTor.cBridgeLayoutLine
    <System.Runtime.InteropServices.DispId(4)> ReadOnly Property BridgeObj() As LorbeTor.cBridge
End Interface

''' <summary>
''' DispIds here run from 1 to 34 without gaps, and late-bound callers bind to members by these
''' numbers. A new member therefore needs an unused number, and existing numbers must not move.
''' </summary>
<System.Runtime.InteropServices.Guid("c2d7d86f-d507-4dc6-8953-5609f5ab93bb")> _
Public Interface cBridge
    ''' <summary>
    ''' Count takes no argument and returns its figure directly, unlike the methods that report
    ''' counts through a ByRef parameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function Count() As Integer
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property CrossDiaphragm() As LorbeTor.cBridgeCrossDiaphragm
    ''' <summary>
    ''' Fills NumberSpans and the SectionName array through ByRef. Because the array is ByRef, the
    ''' callee can replace the caller's array, so its length afterwards need not match what was
    ''' passed in.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function GetBridgeSpanSections(ByVal Name As String, ByRef NumberSpans As Integer, ByRef SectionName() As String) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function GetBridgeUpdateData(ByVal Name As String, ByRef LinkedModelExists As Boolean, ByRef ModelType As Integer, ByRef MaxDeckSegLength As Double, ByRef MaxCapSegLength As Double, ByRef MaxColSegLength As Double, ByRef SubMeshSize As Double) As Integer
    ''' <summary>
    ''' The only member here that returns Boolean instead of Integer. Its setter,
    ''' SetBridgeUpdateForAnalysisFlag, takes Value ByRef, so the callee may write back to the
    ''' caller's variable.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetBridgeUpdateForAnalysisFlag() As Boolean
    <System.Runtime.InteropServices.DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef BridgeName() As String) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function GetStructuralModelOption(ByVal Name As String, ByRef ModelOption As Integer) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function SetBridgeSpanSection(ByVal Name As String, ByVal Span As Integer, ByVal SectionName As String) As Integer
    ''' <summary>
    ''' GetBridgeUpdateData returns ModelType and four Double sizes. SetBridgeUpdateData takes the
    ''' same values, with an Action integer in place of LinkedModelExists.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> Function SetBridgeUpdateData(ByVal Name As String, ByVal Action As Integer, ByVal ModelType As Integer, ByVal MaxDeckSegLength As Double, ByVal MaxCapSegLength As Double, ByVal MaxColSegLength As Double, ByVal SubMeshSize As Double) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function SetBridgeUpdateForAnalysisFlag(ByRef Value As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function SetStructuralModelOption(ByVal Name As String, ByVal ModelOption As Integer) As Integer
    <System.Runtime.InteropServices.DispId(12)> ReadOnly Property SuperSection() As LorbeTor.cBridgeSection
    <System.Runtime.InteropServices.DispId(13)> ReadOnly Property BridgeGroup() As LorbeTor.cBridgeGroup
    <System.Runtime.InteropServices.DispId(14)> ReadOnly Property BridgeTendon() As LorbeTor.cBridgeTendon
    ''' <summary>
    ''' Add already takes a LayoutLine name for the new object; GetBridgeLayoutLine and
    ''' SetBridgeLayoutLine then read and replace a layout line name by bridge Name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> Function Add(ByVal Name As String, ByVal Type As eBridgeObjectType, ByVal LayoutLine As String) As Integer
    <System.Runtime.InteropServices.DispId(16)> Function GetBridgeLayoutLine(ByVal Name As String, ByRef LayoutLine As String) As Integer
    <System.Runtime.InteropServices.DispId(17)> Function SetBridgeLayoutLine(ByVal Name As String, ByVal LayoutLine As String) As Integer
    ''' <summary>
    ''' The general and segmental span pairs share StartStation, NumberSpans and SpanName; only the
    ''' general form also carries a Length array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(18)> Function GetSpansGeneral(ByVal Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer
    ''' <summary>
    ''' Setters take their arrays ByRef as well, so an implementation is able to reassign them, and
    ''' callers should not assume the arrays come back untouched.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(19)> Function SetSpansGeneral(ByVal Name As String, ByVal StartStation As Double, ByVal NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer
    <System.Runtime.InteropServices.DispId(20)> Function GetSpansSegmental(ByVal Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String) As Integer
    <System.Runtime.InteropServices.DispId(21)> Function SetSpansSegmental(ByVal Name As String, ByVal StartStation As Double, ByVal NumberSpans As Integer, ByRef SpanName() As String) As Integer
    ''' <summary>
    ''' The segment and support methods name the bridge BridgeObj rather than Name and take no
    ''' separate count parameter, so the arrays themselves carry the size of what is passed.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> Function GetSpanSegments(ByVal BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer
    <System.Runtime.InteropServices.DispId(23)> Function SetSpanSegments(ByVal BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer
    <System.Runtime.InteropServices.DispId(24)> Function GetSpanSupports(ByVal BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer
    <System.Runtime.InteropServices.DispId(25)> Function SetSpanSupports(ByVal BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer
    ''' <summary>
    ''' Type is optional and defaults to General. SetUserPoint, GetUserPoints and DeleteUserPoints
    ''' all scope their work by bridge Name, SpanName and Type.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(26)> Function SetUserPoint(ByVal Name As String, ByVal SpanName As String, ByVal Distance As Double, ByVal Bearing As String, Optional ByVal Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    ''' <summary>
    ''' Type is Optional ByRef. When it is omitted, the callee sees General and any value it writes
    ''' back is lost, so pass a variable both to choose a type and to see the result.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(27)> Function GetUserPoints(ByVal Name As String, ByVal SpanName As String, ByRef Count As Integer, ByRef Distance() As Double, ByRef Bearing() As String, Optional ByRef Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    <System.Runtime.InteropServices.DispId(28)> Function DeleteUserPoints(ByVal Name As String, ByVal SpanName As String, Optional ByVal Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer
    ''' <summary>
    ''' TravelerNames is passed ByVal here, unlike most array parameters in this interface. The
    ''' callee still receives the same array object and can change its elements, but it cannot
    ''' replace the caller's array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(29)> Function SetTravelers(ByVal Name As String, ByVal NumberTravelers As Integer, ByVal TravelerNames() As String) As Integer
    <System.Runtime.InteropServices.DispId(30)> Function GetTravelers(ByVal Name As String, ByRef NumberTravelers As Integer, ByRef TravelerNames() As String) As Integer
    ''' <summary>
    ''' SetSegmentErection takes SegmentName ByVal, while GetSegmentErection takes it ByRef, so the
    ''' getter may also write the segment name back.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(31)> Function SetSegmentErection(ByVal Name As String, ByVal SegmentName As String, ByVal ErectionType As Integer, ByVal NumberSupports As Integer, ByVal SupportNames() As String) As Integer
    <System.Runtime.InteropServices.DispId(32)> Function GetSegmentErection(ByVal Name As String, ByRef SegmentName As String, ByRef ErectionType As Integer, ByRef NumberSupports As Integer, ByRef SupportNames() As String) As Integer
    ''' <summary>
    ''' The _1 variants extend GetSpanSegments and SetSpanSegments with a Method array of
    ''' eBridgeSegmentConstructionMethod. The originals keep their signatures and DispIds 22 and 23.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(33)> Function GetSpanSegments_1(ByVal BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, ByRef Method() As eBridgeSegmentConstructionMethod) As Integer
    ''' <summary>
    ''' Method is ByVal here, while the other three arrays stay ByRef.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(34)> Function SetSpanSegments_1(ByVal BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, ByVal Method() As eBridgeSegmentConstructionMethod) As Integer
End Interface

''' <summary>
''' Exposes one preference interface for each of the seven codes declared with the cBD_ prefix. It
''' also has four pairs for code names, Get/SetCode, Get/SetCodeRating, Get/SetCodeSeismic and
''' Get/SetCodeSuper, each passing the name as a String.
''' </summary>
<System.Runtime.InteropServices.Guid("292af35a-eeb7-49cb-937e-70eb906f6ecb")> _
Public Interface cBridgeDesign
    <System.Runtime.InteropServices.DispId(1)> ReadOnly Property AASHTO_LRFD_2007() As LorbeTor.cBD_AASHTO_LRFD_2007
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property AASHTO_STD_2002() As LorbeTor.cBD_AASHTO_STD_2002
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property CANCSAS606() As LorbeTor.cBD_CAN_CSA_S6_06
    <System.Runtime.InteropServices.DispId(4)> ReadOnly Property EUROCODE() As LorbeTor.cBD_EUROCODE
    ''' <summary>
    ''' The getters return the code name through ByRef CodeName; the setters at DispIds 12 to 15
    ''' take it ByVal.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetCode(ByRef CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetCodeRating(ByRef CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function GetCodeSeismic(ByRef CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function GetCodeSuper(ByRef CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(9)> ReadOnly Property IRC2011() As LorbeTor.cBD_IRC2011
    <System.Runtime.InteropServices.DispId(10)> ReadOnly Property JTG_D62_2004() As LorbeTor.cBD_JTG_D62_2004
    ''' <summary>
    ''' Request leads to cBridgeDesignRequest, whose Superstructure property in turn leads to the
    ''' per-code cBDRS_ interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> ReadOnly Property Request() As LorbeTor.cBridgeDesignRequest
    <System.Runtime.InteropServices.DispId(12)> Function SetCode(ByVal CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function SetCodeRating(ByVal CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function SetCodeSeismic(ByVal CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(15)> Function SetCodeSuper(ByVal CodeName As String) As Integer
    <System.Runtime.InteropServices.DispId(16)> ReadOnly Property RussianSNiP() As LorbeTor.cBD_RussianSNiP
End Interface

''' <summary>
''' Requests are identified by RequestName. Each carries a RequestType given to Add, plus a bridge
''' object name and a note, all read and written through paired Get and Set methods.
''' </summary>
<System.Runtime.InteropServices.Guid("5b49efda-0a7e-4092-9f72-161304853e34")> _
Public Interface cBridgeDesignRequest
    <System.Runtime.InteropServices.DispId(1)> Function Add(ByVal RequestName As String, ByVal RequestType As Integer) As Integer
    ''' <summary>
    ''' The other members find a request only by its name, so after a rename, callers holding the
    ''' old name must switch to NewRequestName.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function ChangeName(ByVal RequestName As String, ByVal NewRequestName As String) As Integer
    ''' <summary>
    ''' RequestType is optional and defaults to 0 in both Count and GetNameList, so omitting it
    ''' calls them with 0; what 0 selects is left to the implementation.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function Count(Optional ByVal RequestType As Integer = 0) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function Delete(ByVal RequestName As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetBridgeObject(ByVal RequestName As String, ByRef ObjectName As String) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef RequestName() As String, Optional ByVal RequestType As Integer = 0) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function GetNote(ByVal RequestName As String, ByRef Note As String) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function GetRequestType(ByVal RequestName As String, ByRef RequestType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function SetBridgeObject(ByVal RequestName As String, ByVal ObjectName As String) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function SetNote(ByVal RequestName As String, ByVal Note As String) As Integer
    <System.Runtime.InteropServices.DispId(11)> ReadOnly Property Superstructure() As LorbeTor.cBridgeDesignRequestSuper
End Interface

''' <summary>
''' Demands belong to a request: each demand method takes RequestName first and then DemandName. A
''' demand's combination is a single string, read by GetDemandCombo and written by SetDemandCombo.
''' </summary>
<System.Runtime.InteropServices.Guid("366dd547-98db-4c59-b60c-5628e4112fbf")> _
Public Interface cBridgeDesignRequestSuper
    <System.Runtime.InteropServices.DispId(1)> ReadOnly Property AASHTO_LRFD_2007() As LorbeTor.cBDRS_AASHTO_LRFD_2007
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property AASHTO_STD_2002() As LorbeTor.cBDRS_AASHTO_STD_2002
    <System.Runtime.InteropServices.DispId(3)> Function AddDemand(ByVal RequestName As String, ByVal DemandName As String) As Integer
    <System.Runtime.InteropServices.DispId(4)> ReadOnly Property CANCSAS606() As LorbeTor.cBDRS_CAN_CSA_S6_06
    <System.Runtime.InteropServices.DispId(5)> Function ChangeDemandName(ByVal RequestName As String, ByVal DemandName As String, ByVal NewDemandName As String) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function CountDemand(ByVal RequestName As String) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function DeleteDemand(ByVal RequestName As String, ByVal DemandName As String) As Integer
    <System.Runtime.InteropServices.DispId(8)> ReadOnly Property EUROCODE() As LorbeTor.cBDRS_EUROCODE
    <System.Runtime.InteropServices.DispId(9)> Function GetDemandCombo(ByVal RequestName As String, ByVal DemandName As String, ByRef DemandCombo As String) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function GetDemandNameList(ByVal RequestName As String, ByRef NumberDemandNames As Integer, ByRef DemandName() As String) As Integer
    ''' <summary>
    ''' GetStagedCaseOutput fills an OutputLabel array. GetStagedCaseStep takes one OutputLabel
    ''' string together with a LoadCase and returns IStep and JStep as Doubles.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> Function GetStagedCaseOutput(ByVal RequestName As String, ByVal DemandName As String, ByRef Count As Integer, ByRef OutputLabel() As String) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function GetStagedCaseStep(ByVal LoadCase As String, ByVal OutputLabel As String, ByRef IStep As Double, ByRef JStep As Double) As Integer
    ''' <summary>
    ''' GetStationRanges returns no LocationType, while SetStationRanges requires one, so ranges
    ''' read here cannot be passed back to the setter without supplying that array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> Function GetStationRanges(ByVal RequestName As String, ByRef NumberStationRanges As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer
    ''' <summary>
    ''' For one cut, chosen by CutIndex, reports whether it is requested through the ByRef Requested
    ''' flag.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(14)> Function GetSuperCutRequested(ByVal RequestName As String, ByVal CutIndex As Integer, ByRef Requested As Boolean) As Integer
    <System.Runtime.InteropServices.DispId(15)> ReadOnly Property IRC2011() As LorbeTor.cBDRS_IRC2011
    <System.Runtime.InteropServices.DispId(16)> ReadOnly Property JTG_D62_2004() As LorbeTor.cBDRS_JTG_D62_2004
    <System.Runtime.InteropServices.DispId(17)> Function SetDemandCombo(ByVal RequestName As String, ByVal DemandName As String, ByVal DemandCombo As String) As Integer
    <System.Runtime.InteropServices.DispId(18)> Function SetStationRanges(ByVal RequestName As String, ByVal NumberStationRanges As Integer, ByRef LocationType() As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer
    <System.Runtime.InteropServices.DispId(19)> ReadOnly Property RussianSNiP() As LorbeTor.cBDRS_RussianSNiP
End Interface

''' <summary>
''' Four stream families share one pattern: DesignCheck is keyed by RequestName and KType,
''' SteelBridge by Name and KType, and SegmentDefinition and ILM by Name alone. Save takes a Version
''' along with the Stream, and Get hands back a Version together with the Stream.
''' </summary>
<System.Runtime.InteropServices.Guid("74415920-8f9e-454b-8765-583cf71bf7e8")> _
Public Interface cBridgeDesignCallBack
    <System.Runtime.InteropServices.DispId(1)> Function DeleteDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function DeleteSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer) As Integer
    ''' <summary>
    ''' MyDesignCheckObj is an Object passed ByRef, so the interface does not fix its type and the
    ''' callee can swap the reference.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function DisplaySteelDesignTable(ByVal Name As String, ByRef MyDesignCheckObj As Object) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function FileSaveAs() As Integer
    ''' <summary>
    ''' Get reports Flag for the two keyed families but Available for SegmentDefinition and ILM, and
    ''' only DesignCheck and SteelBridge have a Delete method.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByRef Flag As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(7)> ReadOnly Property SapModel() As LorbeTor.cSapModel
    ''' <summary>
    ''' Stream is ByRef even when saving, so the callee may replace the caller's array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function SaveDesignCheckByteArray(ByVal RequestName As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function SaveSteelBridgeByteArray(ByVal Name As String, ByVal KType As Integer, ByVal Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function UnlockModel() As Integer
    <System.Runtime.InteropServices.DispId(11)> Function GetSegmentDefinitionByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(12)> Function SaveSegmentDefinitionByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function OpenForm(ByVal FormNumber As Integer) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function GetILMByteArray(ByVal Name As String, ByRef Available As Integer, ByRef Version As Integer, ByRef Stream() As Byte) As Integer
    <System.Runtime.InteropServices.DispId(15)> Function SaveILMByteArray(ByVal Name As String, ByVal Version As Integer, ByRef Stream() As Byte) As Integer
End Interface

''' <summary>
''' For one bridge object, returns names and integer types in the MyName and MyType arrays, with
''' NumberNames giving the count.
''' </summary>
<System.Runtime.InteropServices.Guid("0d2d38ed-b4ea-48e2-b98b-768f02e055bd")> _
Public Interface cBridgeGroup
    <System.Runtime.InteropServices.DispId(1)> Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer
End Interface

''' <summary>
''' Returns all the general data for one layout line in a single call. The initial bearing comes
''' back both as a string, InitBearing, and as a Double, InitBearingVal.
''' </summary>
<System.Runtime.InteropServices.Guid("bb88324e-86e7-4b60-9aa0-a12002314238")> _
Public Interface cBridgeLayoutLine
    <System.Runtime.InteropServices.DispId(1)> Function GetLayoutLineDataGeneral(ByVal Name As String, ByRef CoordSys As String, ByRef InitStation As Double, ByRef InitBearing As String, ByRef InitBearingVal As Double, ByRef InitGrade As Double, ByRef EndStation As Double, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
End Interface


''' <summary>
''' Unlike the other interfaces, no member here carries a DispId, so the dispatch numbers are not
''' fixed here and reordering these six methods may change them. ASD and LRFD each get Get, Delete
''' and Set, keyed by Code and Rating_Option.
''' </summary>
<System.Runtime.InteropServices.Guid("f14be50f-2852-4356-ac69-b63b1ca8e791")> _
Public Interface cMergeOptions
    Function GetOption_ASD(ByVal Code As String, ByVal Rating_Option As String, ByRef Option_Name As String) As Integer
    Function GetOption_LRFD(ByVal Code As String, ByVal Rating_Option As String, ByRef Option_Name As String) As Integer
    Function DeleteOption_ASD(ByVal Code As String, ByVal Rating_Option As String) As Integer
    Function DeleteOption_LRFD(ByVal Code As String, ByVal Rating_Option As String) As Integer
    Function SetOption_ASD(ByVal Code As String, ByVal Rating_Option As String, ByVal Option_Name As String) As Integer
    Function SetOption_LRFD(ByVal Code As String, ByVal Rating_Option As String, ByVal Option_Name As String) As Integer
End Interface

''' <summary>
''' Sections are created by Add with an Integer SectionType, and the same kind of number filters
''' GetNameList, which passes 0 when the filter is omitted.
''' </summary>
<System.Runtime.InteropServices.Guid("b849c001-9389-4f9d-a5ec-cfa77b491fb5")> _
Public Interface cBridgeSection
    ''' <summary>
    ''' parentSection is Optional ByRef and defaults to an empty string. When it is omitted, the
    ''' callee sees an empty name and anything it writes back is discarded.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function Add(ByVal Name As String, ByVal SectionType As Integer, Optional ByRef parentSection As String = "") As Integer
    <System.Runtime.InteropServices.DispId(2)> Function Delete(ByVal Name As String) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal SectionType As Integer = 0) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function GetSectionType(ByVal Name As String, ByRef SectionType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(5)> ReadOnly Property SteelGirderI() As LorbeTor.cBS_SteelGirderI
    <System.Runtime.InteropServices.DispId(6)> ReadOnly Property SteelGirderU() As LorbeTor.cBS_SteelGirderU
    ''' <summary>
    ''' Validate reports its outcome through IsValid and ErrorMsg, both ByRef.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function Validate(ByVal Name As String, ByRef IsValid As Boolean, ByRef ErrorMsg As String) As Integer
End Interface

''' <summary>
''' Girder values are addressed by section Name, girder Index, IType and Item; section-wide values
''' drop the Index. Value is an Object, so each Item may carry a different runtime type, and callers
''' must convert whatever GetGirder and GetSection return.
''' </summary>
<System.Runtime.InteropServices.Guid("3c48d775-b29a-483c-aa22-c21023f18c3c")> _
Public Interface cBS_SteelGirderI
    <System.Runtime.InteropServices.DispId(1)> Function GetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function GetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function SetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function SetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer
End Interface

''' <summary>
''' Has the same four signatures and DispIds as cBS_SteelGirderI and differs only in its Guid, so
''' calls are shaped the same way for both.
''' </summary>
<System.Runtime.InteropServices.Guid("3090d547-611a-4183-baf6-69a4c8c3ba63")> _
Public Interface cBS_SteelGirderU
    <System.Runtime.InteropServices.DispId(1)> Function GetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function GetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByRef Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function SetGirder(ByVal Name As String, ByVal Index As Integer, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function SetSection(ByVal Name As String, ByVal IType As Integer, ByVal Item As Integer, ByVal Value As Object) As Integer
End Interface

''' <summary>
''' Mirrors cBridgeSection: Add with an Integer DType and an optional ByRef parent name, Delete, a
''' type getter, and a name list filtered by DType that defaults to 0. Beam, Brace and Solid lead to
''' the per-type interfaces.
''' </summary>
<System.Runtime.InteropServices.Guid("0f3fe2e3-898a-48ae-afb6-1041506391ce")> _
Public Interface cBridgeCrossDiaphragm
    <System.Runtime.InteropServices.DispId(1)> Function Add(ByVal Name As String, ByVal DType As Integer, Optional ByRef ParentDiaphragm As String = "") As Integer
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property Beam() As LorbeTor.cBCD_Beam
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property Brace() As LorbeTor.cBCD_Brace
    <System.Runtime.InteropServices.DispId(4)> Function Delete(ByVal Name As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetCrossDiaphragmType(ByVal Name As String, ByRef DType As Integer) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal DType As Integer = 0) As Integer
    <System.Runtime.InteropServices.DispId(7)> ReadOnly Property Solid() As LorbeTor.cBCD_Solid
End Interface

''' <summary>
''' Cut queries are addressed by bridge Name and CutIndex, and stress points also by PointIndex.
''' CountSuperCut and CountSuperCutStressPoint report their counts through ByRef Count, so read them
''' before iterating the indexed getters.
''' </summary>
<System.Runtime.InteropServices.Guid("a93a0c48-64ce-4909-b054-2bb0e12fd98d")> _
Public Interface cBridgeAdvancedSuper
    <System.Runtime.InteropServices.DispId(1)> ReadOnly Property BASConcBox() As LorbeTor.cBASConcBox
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property BASConcBox2() As LorbeTor.cBASConcBox2
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property BASPrecastComp() As LorbeTor.cBASPrecastComp
    <System.Runtime.InteropServices.DispId(4)> ReadOnly Property BASSteelIComp() As LorbeTor.cBASSteelIComp
    <System.Runtime.InteropServices.DispId(5)> ReadOnly Property BASSteelUComp() As LorbeTor.cBASSteelUComp
    <System.Runtime.InteropServices.DispId(6)> Function CountSuperCut(ByVal Name As String, ByRef Count As Integer) As Integer
    <System.Runtime.InteropServices.DispId(7)> Function CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef Count As Integer) As Integer
    ''' <summary>
    ''' GetSpanData and GetSuperCutValues return one Double per call, selected by an Integer Item,
    ''' so reading several values takes one call for each.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> Function GetSpanData(ByVal Name As String, ByVal Span As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function GetSpanSupports(ByVal Name As String, ByRef Count As Integer, ByRef Station() As Double, ByRef Skew() As Double, ByRef SupportType() As Integer, ByRef Continuity() As Integer) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function GetSuperCutLocation(ByVal Name As String, ByVal CutIndex As Integer, ByRef Location As Integer, ByRef Station As Double, ByRef XRefPt As Double, ByRef YRefPt As Double, ByRef Skew As Double, ByRef Grade As Double, ByRef SuperElev As Double) As Integer
    <System.Runtime.InteropServices.DispId(11)> Function GetSuperCutSectionProperties(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef XPna As Double, ByRef YPna As Double) As Integer
    ''' <summary>
    ''' The Quick form returns the same values as GetSuperCutSectionProperties except Torsion, Z22,
    ''' Z33, XPna and YPna.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> Function GetSuperCutSectionPropertiesQuick(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double) As Integer
    <System.Runtime.InteropServices.DispId(13)> Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer
    <System.Runtime.InteropServices.DispId(14)> Function GetSuperCutValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    ''' <summary>
    ''' Returns two Integer indices, IndexDownSta and IndexUpSta, for the named segment of the
    ''' bridge.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> Function GetSpanSegmentSuperCuts(ByVal Name As String, ByVal SegmentName As String, ByRef IndexDownSta As Integer, ByRef IndexUpSta As Integer) As Integer
    ''' <summary>
    ''' GetSpanSupports_1 returns the same five outputs as GetSpanSupports, plus the SupportLeft and
    ''' SupportRight arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> Function GetSpanSupports_1(ByVal Name As String, ByRef Count As Integer, ByRef Station() As Double, ByRef Skew() As Double, ByRef SupportType() As Integer, ByRef Continuity() As Integer, ByRef SupportLeft() As Integer, ByRef SupportRight() As Integer) As Integer
    <System.Runtime.InteropServices.DispId(17)> ReadOnly Property BASConcSlab() As LorbeTor.cBASConcSlab
    <System.Runtime.InteropServices.DispId(18)> ReadOnly Property BASConcSolid() As LorbeTor.cBASConcSolid
End Interface

''' <summary>
''' cBridgeTest and cBridgeTest_MasterDomain declare no members; only their Guids give them a COM
''' identity.
''' </summary>
<System.Runtime.InteropServices.Guid("002068ef-25f0-4518-823c-f97092967629")> _
    Public Interface cBridgeTest
End Interface

<System.Runtime.InteropServices.Guid("002068ef-eb8d-4518-a576-7cef262c5a21")> _
     Public Interface cBridgeTest_MasterDomain
End Interface

''' <summary>
''' Every member takes BridgeObj first, which scopes tendons to one bridge object, and all but the
''' two name-list methods then take the tendon Name.
''' </summary>
<System.Runtime.InteropServices.Guid("b4e75169-931b-4df0-8f37-bd6a74ebee00")> _
Public Interface cBridgeTendon
    ''' <summary>
    ''' Name is ByRef, so Add can write a name back into the caller's variable. UserName is optional
    ''' and defaults to an empty string.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function Add(ByVal BridgeObj As String, ByRef Name As String, ByVal StartSpan As String, ByVal StartType As Integer, ByVal StartDist As Double, ByVal EndSpan As String, ByVal EndType As Integer, ByVal EndDist As Double, ByVal PreType As Integer, ByVal Material As String, ByVal TendonArea As Double, ByVal MaxDiscLen As Double, ByVal ModelAs As Integer, ByVal DuctDiam As Double, ByVal BondType As Integer, Optional ByVal UserName As String = "") As Integer
    <System.Runtime.InteropServices.DispId(2)> Function Delete(ByVal BridgeObj As String, ByVal Name As String) As Integer
    ''' <summary>
    ''' CheckExists reports through an Integer Exists, not a Boolean.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function CheckExists(ByVal BridgeObj As String, ByVal Name As String, ByRef Exists As Integer) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' GetNameListSegmental narrows GetNameList to one eBridgeTendonCategory, the same type that
    ''' SetTendonCategory writes and GetTendonCategory reads.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> Function GetNameListSegmental(ByVal BridgeObj As String, ByVal MyType As eBridgeTendonCategory, ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' One call sets the load value together with the curvature and wobble coefficients and five
    ''' loss values; JackFrom and LoadType are Integer codes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> Function SetLoadForceStress(ByVal BridgeObj As String, ByVal Name As String, ByVal LoadName As String, ByVal JackFrom As Integer, ByVal LoadType As Integer, ByVal Value As Double, ByVal CurvatureCoeff As Double, ByVal WobbleCoeff As Double, ByVal LossAnchorage As Double, ByVal LossShortening As Double, ByVal LossCreep As Double, ByVal LossShrinkage As Double, ByVal LossSteelRelax As Double) As Integer
    ''' <summary>
    ''' The horizontal and vertical profiles share one shape: NumberPoints plus the MyType,
    ''' TendonDist and Slope arrays, with HorizOff or VertOff as the offset array.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function SetHorizontalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef HorizOff() As Double, ByRef Slope() As Double) As Integer
    <System.Runtime.InteropServices.DispId(8)> Function SetVerticalTendonData(ByVal BridgeObj As String, ByVal Name As String, ByVal NumberPoints As Integer, ByRef MyType() As Integer, ByRef TendonDist() As Double, ByRef VertOff() As Double, ByRef Slope() As Double) As Integer
    <System.Runtime.InteropServices.DispId(9)> Function GetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByRef MyType As eBridgeTendonCategory) As Integer
    <System.Runtime.InteropServices.DispId(10)> Function SetTendonCategory(ByVal BridgeObj As String, ByVal Name As String, ByVal MyType As eBridgeTendonCategory) As Integer
End Interface
