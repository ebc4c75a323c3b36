' Declares COM-visible interfaces through which callers read and edit bridge model data:
' superstructure cuts, span supports, girder plates and stiffeners, concrete pours, cross
' diaphragms, design codes, design requests, bridge groups and layout lines. Each interface
' carries a fixed Guid and each member a DispId, so early-bound and late-bound callers reach the
' same member. Read-only properties chain the interfaces; for example, cBridgeDesign.Request leads
' to the Superstructure, Member and Substructure request interfaces. Every function returns
' Integer, and most hand their data back through ByRef parameters, often as a count plus parallel
' arrays.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
#Region "Model 1Interfaces"
''' <summary>
''' Covers superstructure cuts, span supports, girder plates and stiffener tables of a bridge object
''' named by Name. COM clients identify the interface by its Guid, so changing it breaks clients
''' built against it.
''' </summary>
<System.Runtime.InteropServices.Guid("BAEDD3B9-3F2B-4239-877D-F7255D4012C3")> _
Public Interface cBridgeAdvancedSuper
    ''' <summary>
    ''' DispIds 1 to 5 and 17 to 19 return one sub-interface per section type. Late-bound callers
    ''' dispatch by these numbers, so renumbering a member sends their calls to a different member.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property BASConcBox As cBASConcBox
    <System.Runtime.InteropServices.DispId(2)> _
    ReadOnly Property BASConcBox2 As cBASConcBox2
    <System.Runtime.InteropServices.DispId(3)> _
    ReadOnly Property BASPrecastComp As cBASPrecastComp
    <System.Runtime.InteropServices.DispId(4)> _
    ReadOnly Property BASSteelIComp As cBASSteelIComp
    <System.Runtime.InteropServices.DispId(5)> _
    ReadOnly Property BASSteelUComp As cBASSteelUComp
    ''' <summary>
    ''' Count gives the number of cuts of the named object, which bounds CutIndex for the per-cut
    ''' methods below. Call this before looping over cuts.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function CountSuperCut( _
        ByVal Name As String, _
        ByRef Count As Integer _
        ) As Integer
    ''' <summary>
    ''' The count applies to a single cut. A caller first chooses CutIndex within the CountSuperCut
    ''' result, then keeps PointIndex for GetSuperCutStressPoint within this count.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> _
    Function CountSuperCutStressPoint( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByRef Count As Integer _
        ) As Integer
    ''' <summary>
    ''' Each call returns one Double, and Item chooses which span quantity is read. Reading several
    ''' quantities of one span takes one call per Item value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetSpanData( _
        ByVal Name As String, _
        ByVal Span As Integer, _
        ByVal Item As Integer, _
        ByRef Value As Double _
        ) As Integer
    ''' <summary>
    ''' Fills four parallel arrays with Count entries each, and position i in Station, Skew,
    ''' SupportType and Continuity describes the same support. The arrays are ByRef, so the
    ''' implementation can replace the caller's arrays with arrays of the size it needs.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9)> _
    Function GetSpanSupports( _
        ByVal Name As String, _
        ByRef Count As Integer, _
        ByRef Station As Double(), _
        ByRef Skew As Double(), _
        ByRef SupportType As Integer(), _
        ByRef Continuity As Integer() _
        ) As Integer
    ''' <summary>
    ''' Returns the placement of one cut as scalar outputs: a Location code, station, reference
    ''' point X and Y, skew, grade and super-elevation.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> _
    Function GetSuperCutLocation( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByRef Location As Integer, _
        ByRef Station As Double, _
        ByRef XRefPt As Double, _
        ByRef YRefPt As Double, _
        ByRef Skew As Double, _
        ByRef Grade As Double, _
        ByRef SuperElev As Double _
        ) As Integer
    ''' <summary>
    ''' Returns 21 outputs for one cut, including Torsion, Z22, Z33, XPna and YPna. None of them is
    ''' Optional, so a caller must supply a variable for each, even when it needs only a few.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> _
    Function GetSuperCutSectionProperties( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByRef MatPropBase As String, _
        ByRef XCG As Double, _
        ByRef YCG As Double, _
        ByRef Angle As Double, _
        ByRef T3 As Double, _
        ByRef T2 As Double, _
        ByRef Area As Double, _
        ByRef As2 As Double, _
        ByRef As3 As Double, _
        ByRef Torsion As Double, _
        ByRef I22 As Double, _
        ByRef I33 As Double, _
        ByRef I23 As Double, _
        ByRef S22Pos As Double, _
        ByRef S22Neg As Double, _
        ByRef S33Pos As Double, _
        ByRef S33Neg As Double, _
        ByRef Z22 As Double, _
        ByRef Z33 As Double, _
        ByRef XPna As Double, _
        ByRef YPna As Double _
        ) As Integer
    ''' <summary>
    ''' Returns the 16 leading outputs of GetSuperCutSectionProperties. It leaves out Torsion, Z22,
    ''' Z33, XPna and YPna, so code that needs those values must call the full method.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> _
    Function GetSuperCutSectionPropertiesQuick( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByRef MatPropBase As String, _
        ByRef XCG As Double, _
        ByRef YCG As Double, _
        ByRef Angle As Double, _
        ByRef T3 As Double, _
        ByRef T2 As Double, _
        ByRef Area As Double, _
        ByRef As2 As Double, _
        ByRef As3 As Double, _
        ByRef I22 As Double, _
        ByRef I33 As Double, _
        ByRef I23 As Double, _
        ByRef S22Pos As Double, _
        ByRef S22Neg As Double, _
        ByRef S33Pos As Double, _
        ByRef S33Neg As Double _
        ) As Integer
    ''' <summary>
    ''' Returns one stress point per call: X and Y as Doubles, MatProp and Note as Strings. Loop
    ''' PointIndex over the count from CountSuperCutStressPoint to collect them all.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function GetSuperCutStressPoint( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByVal PointIndex As Integer, _
        ByRef X As Double, _
        ByRef Y As Double, _
        ByRef MatProp As String, _
        ByRef Note As String _
        ) As Integer
    ''' <summary>
    ''' Works like GetSpanData, one Double per Item, but is keyed by cut index instead of span.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(14)> _
    Function GetSuperCutValues( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByVal Item As Integer, _
        ByRef Value As Double _
        ) As Integer
    ''' <summary>
    ''' Returns two cut indices, IndexDownSta and IndexUpSta, for the span segment named SegmentName
    ''' within bridge object Name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(15)> _
    Function GetSpanSegmentSuperCuts( _
        ByVal Name As String, _
        ByVal SegmentName As String, _
        ByRef IndexDownSta As Integer, _
        ByRef IndexUpSta As Integer _
        ) As Integer
    ''' <summary>
    ''' Returns the same four arrays as GetSpanSupports plus SupportLeft and SupportRight, all Count
    ''' entries long. The two methods sit on separate DispIds, 9 and 16, so callers of either keep
    ''' binding to the form they were written for.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> _
    Function GetSpanSupports_1( _
        ByVal Name As String, _
        ByRef Count As Integer, _
        ByRef Station As Double(), _
        ByRef Skew As Double(), _
        ByRef SupportType As Integer(), _
        ByRef Continuity As Integer(), _
        ByRef SupportLeft As Integer(), _
        ByRef SupportRight As Integer() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(17)> _
    ReadOnly Property BASConcSlab As cBASConcSlab
    <System.Runtime.InteropServices.DispId(18)> _
    ReadOnly Property BASConcSolid As cBASConcSolid
    <System.Runtime.InteropServices.DispId(19)> _
    ReadOnly Property BASConcTBeam As cBASConcTBeam
    ''' <summary>
    ''' Describes the plates of one girder in one span, with PlateType choosing the plate.
    ''' NumberSegments is the shared length of StartWidth, StartThick, EndWidth, EndThick, Length
    ''' and PlateMaterial. The signature does not tie the length of ExtraDataForUGirder to that
    ''' count.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(20)> _
    Function GetGirderPlateSegments( _
        ByVal Name As String, _
        ByVal Span As Integer, _
        ByVal GirderIndex As Integer, _
        ByVal PlateType As Integer, _
        ByRef NumberSegments As Integer, _
        ByRef StartWidth As Double(), _
        ByRef StartThick As Double(), _
        ByRef EndWidth As Double(), _
        ByRef EndThick As Double(), _
        ByRef Length As Double(), _
        ByRef PlateMaterial As String(), _
        ByRef ExtraDataForUGirder As Double() _
        ) As Integer
    ''' <summary>
    ''' DispIds 21 to 28 form Get/Set pairs that exchange stiffener tables as parallel arrays, one
    ''' row per index. Here the Get side returns PanelLength and BridgePanelNumber, which
    ''' SetStiffDefMethodTbl has no parameter for, so those columns can be read but not written.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(21)> _
    Function GetStiffDefMethodTbl( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef BridgeGirderIndex As Integer(), _
        ByRef PanelIndex As Integer(), _
        ByRef Method As String(), _
        ByRef NumberSets As Integer(), _
        ByRef PanelLength As Double(), _
        ByRef BridgePanelNumber As Integer() _
        ) As Integer
    ''' <summary>
    ''' Takes its arrays ByVal with NumberItems as the row count. A row is formed by matching
    ''' positions across BridgeGirderIndex, PanelIndex, Method and NumberSets, so the arrays must
    ''' stay aligned.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> _
    Function SetStiffDefMethodTbl( _
        ByVal Name As String, _
        ByVal NumberItems As Integer, _
        ByVal BridgeGirderIndex As Integer(), _
        ByVal PanelIndex As Integer(), _
        ByVal Method As String(), _
        ByVal NumberSets As Integer() _
        ) As Integer
    ''' <summary>
    ''' One row per girder and panel, giving NumberStiffeners. PanelLength is output only, as in the
    ''' definition-method table.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(23)> _
    Function GetStiffUniformTbl( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef BridgeGirderIndex As Integer(), _
        ByRef PanelIndex As Integer(), _
        ByRef NumberStiffeners As Integer(), _
        ByRef PanelLength As Double() _
        ) As Integer
    ''' <summary>
    ''' To write back a table read from GetStiffUniformTbl, pass the same arrays without
    ''' PanelLength, since this signature has no slot for it.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(24)> _
    Function SetStiffUniformTbl( _
        ByVal Name As String, _
        ByVal NumberItems As Integer, _
        ByVal BridgeGirderIndex As Integer(), _
        ByVal PanelIndex As Integer(), _
        ByVal NumberStiffeners As Integer() _
        ) As Integer
    ''' <summary>
    ''' Rows add StiffenerIndex, Spacing and NumberSpaces to the girder and panel indices. As in the
    ''' other stiffener tables, PanelLength is returned only on the Get side.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(25)> _
    Function GetStiffCustomTbl( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef BridgeGirderIndex As Integer(), _
        ByRef PanelIndex As Integer(), _
        ByRef StiffenerIndex As Integer(), _
        ByRef Spacing As Double(), _
        ByRef NumberSpaces As Integer(), _
        ByRef PanelLength As Double() _
        ) As Integer
    ''' <summary>
    ''' Mirrors GetStiffCustomTbl without PanelLength. All arrays are ByVal, so the caller's arrays
    ''' are not replaced.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(26)> _
    Function SetStiffCustomTbl( _
        ByVal Name As String, _
        ByVal NumberItems As Integer, _
        ByVal BridgeGirderIndex As Integer(), _
        ByVal PanelIndex As Integer(), _
        ByVal StiffenerIndex As Integer(), _
        ByVal Spacing As Double(), _
        ByVal NumberSpaces As Integer() _
        ) As Integer
    ''' <summary>
    ''' Unlike the stiffener tables above, all 11 arrays read here are also accepted by
    ''' SetLongStiffDefinition. A read-modify-write round trip can therefore pass every column back
    ''' unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(27)> _
    Function GetLongStiffDefinition( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef BridgeGirderIndex As Integer(), _
        ByRef StiffIndex As Integer(), _
        ByRef StartLocation As Double(), _
        ByRef EndLocation As Double(), _
        ByRef VertLocation As Double(), _
        ByRef FrameSection As String(), _
        ByRef AxisUp As Integer(), _
        ByRef AxisToWeb As Integer(), _
        ByRef WebSide As Integer(), _
        ByRef CardinalPoint As String(), _
        ByRef VertOffset As Double() _
        ) As Integer
    ''' <summary>
    ''' AxisUp, AxisToWeb and WebSide are Integer codes, and FrameSection and CardinalPoint are
    ''' Strings. This signature does not limit their values; the implementation decides what it
    ''' accepts.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(28)> _
    Function SetLongStiffDefinition( _
        ByVal Name As String, _
        ByVal NumberItems As Integer, _
        ByVal BridgeGirderIndex As Integer(), _
        ByVal StiffIndex As Integer(), _
        ByVal StartLocation As Double(), _
        ByVal EndLocation As Double(), _
        ByVal VertLocation As Double(), _
        ByVal FrameSection As String(), _
        ByVal AxisUp As Integer(), _
        ByVal AxisToWeb As Integer(), _
        ByVal WebSide As Integer(), _
        ByVal CardinalPoint As String(), _
        ByVal VertOffset As Double() _
        ) As Integer
    ''' <summary>
    ''' For one girder at one cut, returns the indices of the continuity supports on its left and
    ''' right through two ByRef Integers.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(29)> _
    Function GetContinuitySupportsForGirder( _
        ByVal Name As String, _
        ByVal CutIndex As Integer, _
        ByVal GirderIndex As Integer, _
        ByRef IndexContSupportLeft As Integer, _
        ByRef IndexContSupportRight As Integer _
        ) As Integer
End Interface

''' <summary>
''' Lists concrete pour names only; no member here creates, changes or deletes a pour.
''' </summary>
<System.Runtime.InteropServices.Guid("1C4CA66C-F421-47AC-B8CD-0359D92C9A14")> _
Public Interface cBridgeConcretePour
    ''' <summary>
    ''' NumberNames reports how many entries MyName holds. The same count-plus-array form recurs in
    ''' every GetNameList in this file.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName As String() _
        ) As Integer
End Interface

''' <summary>
''' Manages cross diaphragms by name. Add, Delete, GetCrossDiaphragmType and GetNameList work across
''' types, while Beam, Brace and Solid return interfaces for type-specific data.
''' </summary>
<System.Runtime.InteropServices.Guid("2CCE58E7-28A6-4989-AC23-F57B49AC3AE6")> _
Public Interface cBridgeCrossDiaphragm
    ''' <summary>
    ''' DType fixes the type when the diaphragm is created. ParentDiaphragm is Optional and defaults
    ''' to an empty string, and because it is ByRef, a variable the caller passes can be written by
    ''' the implementation.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function Add( _
        ByVal Name As String, _
        ByVal DType As Integer, _
        Optional ByRef ParentDiaphragm As String = "" _
        ) As Integer
    <System.Runtime.InteropServices.DispId(2)> _
    ReadOnly Property Beam As cBCD_Beam
    <System.Runtime.InteropServices.DispId(3)> _
    ReadOnly Property Brace As cBCD_Brace
    <System.Runtime.InteropServices.DispId(4)> _
    Function Delete( _
        ByVal Name As String _
        ) As Integer
    ''' <summary>
    ''' Reads back, as an Integer code, the type given to Add for the named diaphragm.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function GetCrossDiaphragmType( _
        ByVal Name As String, _
        ByRef DType As Integer _
        ) As Integer
    ''' <summary>
    ''' DType defaults to 0 when omitted. How 0 is treated, as all types or as one type, is decided
    ''' by the implementation.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName As String(), _
        Optional ByVal DType As Integer = 0 _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    ReadOnly Property Solid As cBCD_Solid
End Interface

''' <summary>
''' Entry point for bridge design. It offers one property per design code, each returning that
''' code's own interface; Get/Set pairs that choose the code name for general, rating, seismic,
''' superstructure and substructure design; and Request for managing design requests.
''' </summary>
<System.Runtime.InteropServices.Guid("9DD65751-DD11-47F1-9984-2B5079C1C8E6")> _
Public Interface cBridgeDesign
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property AASHTO_LRFD_2007 As cBD_AASHTO_LRFD_2007
    <System.Runtime.InteropServices.DispId(2)> _
    ReadOnly Property AASHTO_STD_2002 As cBD_AASHTO_STD_2002
    <System.Runtime.InteropServices.DispId(3)> _
    ReadOnly Property CANCSAS606 As cBD_CAN_CSA_S6_06
    <System.Runtime.InteropServices.DispId(4)> _
    ReadOnly Property EUROCODE As cBD_EUROCODE
    ''' <summary>
    ''' Each Get/Set code pair exchanges the code as a name string: the Get writes it to CodeName
    ''' ByRef, and the Set takes it ByVal. A value read earlier can be passed back to restore the
    ''' setting.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function GetCode( _
        ByRef CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetCodeRating( _
        ByRef CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetCodeSeismic( _
        ByRef CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetCodeSuper( _
        ByRef CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(9)> _
    ReadOnly Property IRC2011 As cBD_IRC2011
    <System.Runtime.InteropServices.DispId(10)> _
    ReadOnly Property JTG_D62_2004 As cBD_JTG_D62_2004
    <System.Runtime.InteropServices.DispId(11)> _
    ReadOnly Property Request As cBridgeDesignRequest
    <System.Runtime.InteropServices.DispId(12)> _
    Function SetCode( _
        ByVal CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(13)> _
    Function SetCodeRating( _
        ByVal CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(14)> _
    Function SetCodeSeismic( _
        ByVal CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(15)> _
    Function SetCodeSuper( _
        ByVal CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(16)> _
    ReadOnly Property RussianSNiP As cBD_RussianSNiP
    <System.Runtime.InteropServices.DispId(17)> _
    ReadOnly Property BS5400 As cBD_BS5400
    ''' <summary>
    ''' For bridge object BObjName, returns NumberRequests entries in RequestName, with parallel
    ''' RequestType and RequestStatus codes. GetRequestsSubstructure at DispId 22 has the same shape
    ''' for substructure requests.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(18)> _
    Function GetRequestsSuper( _
        ByVal BObjName As String, _
        ByRef NumberRequests As Integer, _
        ByRef RequestName As String(), _
        ByRef RequestType As Integer(), _
        ByRef RequestStatus As Integer() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(19)> _
    ReadOnly Property NZTA_BM As cBD_NZTA_BM
    <System.Runtime.InteropServices.DispId(20)> _
    Function GetCodeSubStructure( _
        ByRef CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(21)> _
    Function SetCodeSubStructure( _
        ByVal CodeName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(22)> _
    Function GetRequestsSubstructure( _
        ByVal BObjName As String, _
        ByRef NumberRequests As Integer, _
        ByRef RequestName As String(), _
        ByRef RequestType As Integer(), _
        ByRef RequestStatus As Integer() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(23)> _
    ReadOnly Property AS5100 As cBD_AS5100
End Interface

''' <summary>
''' Services a design module can call back into: model access through SapModel; stored byte streams,
''' DataTables and DataSets; form display; file saving; model unlocking; job actions; and section
''' designer and column queries.
''' </summary>
<System.Runtime.InteropServices.Guid("EDF3DD0F-8829-4567-87FF-2399E57C0999")> _
Public Interface cBridgeDesignCallBack
    ''' <summary>
    ''' Byte-stream storage follows one pattern for design checks, steel bridge data, column checks,
    ''' segment definitions and ILM data. A Save takes a Version and a Stream, the matching Get
    ''' returns a Version and an indicator with the Stream, and a Delete, where present, removes it.
    ''' The key is a name or request name, combined with KType where the signature has one.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function DeleteDesignCheckByteArray( _
        ByVal RequestName As String, _
        ByVal KType As Integer _
        ) As Integer
    <System.Runtime.InteropServices.DispId(2)> _
    Function DeleteSteelBridgeByteArray( _
        ByVal Name As String, _
        ByVal KType As Integer _
        ) As Integer
    <System.Runtime.InteropServices.DispId(3)> _
    Function DisplaySteelDesignTable( _
        ByVal Name As String, _
        ByRef MyDesignCheckObj As Object _
        ) As Integer
    <System.Runtime.InteropServices.DispId(4)> _
    Function FileSaveAs() As Integer
    ''' <summary>
    ''' Returns Flag, Version and Stream together. A caller can compare Version with the value it
    ''' passed to SaveDesignCheckByteArray before it interprets the bytes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function GetDesignCheckByteArray( _
        ByVal RequestName As String, _
        ByVal KType As Integer, _
        ByRef Flag As Integer, _
        ByRef Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetSteelBridgeByteArray( _
        ByVal Name As String, _
        ByVal KType As Integer, _
        ByRef Flag As Integer, _
        ByRef Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    ReadOnly Property SapModel As cSapModel
    ''' <summary>
    ''' Stream is ByRef even though this method saves, so the implementation receives a reference to
    ''' the caller's array variable. Version is passed ByVal.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(8)> _
    Function SaveDesignCheckByteArray( _
        ByVal RequestName As String, _
        ByVal KType As Integer, _
        ByVal Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(9)> _
    Function SaveSteelBridgeByteArray( _
        ByVal Name As String, _
        ByVal KType As Integer, _
        ByVal Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(10)> _
    Function UnlockModel() As Integer
    ''' <summary>
    ''' The segment definition and ILM streams take no KType, so each is keyed by Name alone.
    ''' Available is returned next to Version and Stream.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> _
    Function GetSegmentDefinitionByteArray( _
        ByVal Name As String, _
        ByRef Available As Integer, _
        ByRef Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(12)> _
    Function SaveSegmentDefinitionByteArray( _
        ByVal Name As String, _
        ByVal Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    ''' <summary>
    ''' OpenForm is declared twice, at DispIds 13 and 23. The second form adds an Optional
    ''' ForNamedSet that defaults to 0, and late-bound callers reach each form through its own
    ''' DispId.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function OpenForm( _
        ByVal FormNumber As Integer _
        ) As Integer
    <System.Runtime.InteropServices.DispId(14)> _
    Function GetILMByteArray( _
        ByVal Name As String, _
        ByRef Available As Integer, _
        ByRef Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(15)> _
    Function SaveILMByteArray( _
        ByVal Name As String, _
        ByVal Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    ''' <summary>
    ''' Named-set calc report tables, sub-report tables, job scripts, table exports and geometry
    ''' control data sets each follow a Save/Get/Delete triad. The Get returns an availability value
    ''' and a version with the object, and the Delete takes no arguments, so no name selects which
    ''' object it removes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> _
    Function NamedSetCalcReportSaveTable( _
        ByVal TblVersion As Integer, _
        ByRef NamedSetTable As System.Data.DataTable _
        ) As Integer
    <System.Runtime.InteropServices.DispId(17)> _
    Function NamedSetCalcReportGetTable( _
        ByRef NSetAvailable As Integer, _
        ByRef TblVersion As Integer, _
        ByRef NamedSetTable As System.Data.DataTable _
        ) As Integer
    <System.Runtime.InteropServices.DispId(18)> _
    Function NamedSetCalcReportDeleteTable() As Integer
    <System.Runtime.InteropServices.DispId(19)> _
    Function JobScriptSaveDataSet( _
        ByVal DSVersion As Integer, _
        ByRef DSJobScript As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(20)> _
    Function JobScriptGetDataSet( _
        ByRef DSAvailable As Integer, _
        ByRef DSVersion As Integer, _
        ByRef DSJobScript As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(21)> _
    Function JobScriptDeleteDataSet() As Integer
    ''' <summary>
    ''' Runs one action of type ActionType for named set NSetName, using the path AbsPath. Messages
    ''' come back as nMessages entries in StatusMessage, each with a parallel StatusType code.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> _
    Function RunJobAction( _
        ByVal ActionType As eNamedSetType, _
        ByVal NSetName As String, _
        ByVal AbsPath As String, _
        ByRef nMessages As Integer, _
        ByRef StatusMessage As String(), _
        ByRef StatusType As Integer() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(23)> _
    Function OpenForm( _
        ByVal FormNumber As Integer, _
        Optional ByVal ForNamedSet As Integer = 0 _
        ) As Integer
    <System.Runtime.InteropServices.DispId(24)> _
    Function NSTableExportGetDataSet( _
        ByRef DSAvailable As Integer, _
        ByRef DSVersion As Integer, _
        ByRef DSet As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(25)> _
    Function NSTableExportSaveDataSet( _
        ByVal DSVersion As Integer, _
        ByRef DSet As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(26)> _
    Function NSTableExportDeleteDataSet() As Integer
    ''' <summary>
    ''' TableKey and TableVersion select the table, Originator is passed as an Integer,
    ''' FieldsKeysIncluded lists the fields, and TableData carries NumberRecords records in a single
    ''' one-dimensional String array. The implementation sets how fields and records are laid out
    ''' within it.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(27)> _
    Function GetTableData( _
        ByVal TableKey As String, _
        ByVal TableVersion As Integer, _
        ByVal Originator As Integer, _
        ByRef FieldsKeysIncluded As String(), _
        ByRef NumberRecords As Integer, _
        ByRef TableData As String() _
        ) As Integer
    ''' <summary>
    ''' Has the same parameters as GetTableData. Fields, record count and data are ByRef here too,
    ''' so the implementation can write values back into the caller's variables during a set.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(28)> _
    Function SetTableData( _
        ByVal TableKey As String, _
        ByVal TableVersion As Integer, _
        ByVal Originator As Integer, _
        ByRef FieldsKeysIncluded As String(), _
        ByRef NumberRecords As Integer, _
        ByRef TableData As String() _
        ) As Integer
    ''' <summary>
    ''' Exports the section picture of PropertyName to PathAndFile in the format chosen by
    ''' FlagExportFormat. ExportSectionDesignerGraphics_1 at DispId 38 adds picture width and height
    ''' and axis and grid switches.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(29)> _
    Function ExportSectionDesignerGraphics( _
        ByVal PropertyName As String, _
        ByVal PathAndFile As String, _
        ByVal FlagExportFormat As Integer _
        ) As Integer
    ''' <summary>
    ''' ResistanceP and ResistanceM23 hold NumberPMPoints curve points at PMAngle. The Controlling
    ''' outputs report the demand, capacity, phi, DoverC, station, combo and step for the
    ''' NumberStation stations listed in DemandStationList.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(30)> _
    Function GetFramePMCurveBiaxialResults( _
        ByVal FrameName As String, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM23 As Double(), _
        ByRef PMAngle As Double, _
        ByRef ControllingDemandP As Double, _
        ByRef ControllingDemandM33 As Double, _
        ByRef ControllingDemandM22 As Double, _
        ByRef ControllingDemandM23 As Double, _
        ByRef ControllingCapP As Double, _
        ByRef ControllingCapM23 As Double, _
        ByRef ControllingPhi As Double, _
        ByRef DoverC As Double, _
        ByRef ControllingStation As Integer, _
        ByRef ControllingCombo As String, _
        ByRef ControllingStepType As String, _
        ByRef ControllingStepNo As String _
        ) As Integer
    ''' <summary>
    ''' Takes the caller's inputs FlagMomentAxis and MaxNumberDemandResults. NumberDemandPoints is
    ''' the shared length of DemandP, DemandM, DoverC, Combo, StepType, StepNo, Station, CapP and
    ''' CapM, while ResistanceP and ResistanceM follow NumberPMPoints.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(31)> _
    Function GetFramePMCurveUniaxialResults( _
        ByVal FrameName As String, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByVal FlagMomentAxis As Integer, _
        ByVal MaxNumberDemandResults As Integer, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM As Double(), _
        ByRef PMAngle As Double, _
        ByRef NumberDemandPoints As Integer, _
        ByRef DemandP As Double(), _
        ByRef DemandM As Double(), _
        ByRef DoverC As Double(), _
        ByRef Combo As String(), _
        ByRef StepType As String(), _
        ByRef StepNo As String(), _
        ByRef Station As Integer(), _
        ByRef CapP As Double(), _
        ByRef CapM As Double() _
        ) As Integer
    ''' <summary>
    ''' For the property named ResistanceFrameProperty, returns concrete, rebar and tendon material
    ''' names with their areas, plus epsCL, epsCT, phiCL and phiTL as scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(32)> _
    Function GetFramePMMaterials( _
        ByVal ResistanceFrameProperty As String, _
        ByRef ConcMaterial As String, _
        ByRef RebarMaterial As String, _
        ByRef TendonMaterial As String, _
        ByRef AreaConcrete As Double, _
        ByRef AreaRebar As Double, _
        ByRef AreaTendon As Double, _
        ByRef epsCL As Double, _
        ByRef epsCT As Double, _
        ByRef phiCL As Double, _
        ByRef phiTL As Double _
        ) As Integer
    ''' <summary>
    ''' Follows the same Get/Save pattern as the design check streams, keyed by RequestName and
    ''' KType. No delete member exists for column check streams.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(33)> _
    Function GetColumnCheckByteArray( _
        ByVal RequestName As String, _
        ByVal KType As Integer, _
        ByRef Flag As Integer, _
        ByRef Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(34)> _
    Function SaveColumnCheckByteArray( _
        ByVal RequestName As String, _
        ByVal KType As Integer, _
        ByVal Version As Integer, _
        ByRef Stream As Byte() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(35)> _
    Function NamedSetCalcReportSubGetTable( _
        ByRef NSetAvailable As Integer, _
        ByRef TblVersion As Integer, _
        ByRef NamedSetTable As System.Data.DataTable _
        ) As Integer
    <System.Runtime.InteropServices.DispId(36)> _
    Function NamedSetCalcReportSubDeleteTable() As Integer
    <System.Runtime.InteropServices.DispId(37)> _
    Function NamedSetCalcReportSubSaveTable( _
        ByVal TblVersion As Integer, _
        ByRef NamedSetTable As System.Data.DataTable _
        ) As Integer
    <System.Runtime.InteropServices.DispId(38)> _
    Function ExportSectionDesignerGraphics_1( _
        ByVal PropertyName As String, _
        ByVal PicWidth As Integer, _
        ByVal PicHeight As Integer, _
        ByVal ShowAxes As Integer, _
        ByVal ShowGrid As Integer, _
        ByVal PathAndFile As String, _
        ByVal FlagExportFormat As Integer _
        ) As Integer
    ''' <summary>
    ''' Adds RequestName, BentIndex and Colnumber as leading inputs to the biaxial form. It also
    ''' adds NominalDemandM33, NominalDemandM22 and the deltaB and deltaS values for both axes
    ''' before the controlling outputs.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(39)> _
    Function GetFramePMCurveBiaxialResults_1( _
        ByVal RequestName As String, _
        ByVal BentIndex As Integer, _
        ByVal Colnumber As Integer, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM23 As Double(), _
        ByRef PMAngle As Double, _
        ByRef ControllingDemandP As Double, _
        ByRef NominalDemandM33 As Double, _
        ByRef NominalDemandM22 As Double, _
        ByRef deltaB33 As Double, _
        ByRef deltaB22 As Double, _
        ByRef deltaS33 As Double, _
        ByRef deltaS22 As Double, _
        ByRef ControllingDemandM33 As Double, _
        ByRef ControllingDemandM22 As Double, _
        ByRef ControllingDemandM23 As Double, _
        ByRef ControllingCapP As Double, _
        ByRef ControllingCapM23 As Double, _
        ByRef ControllingPhi As Double, _
        ByRef DoverC As Double, _
        ByRef ControllingStation As Integer, _
        ByRef ControllingCombo As String, _
        ByRef ControllingStepType As String, _
        ByRef ControllingStepNo As String _
        ) As Integer
    ''' <summary>
    ''' Adds NominalM, deltaB and deltaS arrays, each NumberDemandPoints long and parallel to
    ''' DemandP and DemandM.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(40)> _
    Function GetFramePMCurveUniaxialResults_1( _
        ByVal RequestName As String, _
        ByVal BentIndex As Integer, _
        ByVal Colnumber As Integer, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByVal FlagMomentAxis As Integer, _
        ByVal MaxNumberDemandResults As Integer, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM As Double(), _
        ByRef PMAngle As Double, _
        ByRef NumberDemandPoints As Integer, _
        ByRef DemandP As Double(), _
        ByRef NominalM As Double(), _
        ByRef deltaB As Double(), _
        ByRef deltaS As Double(), _
        ByRef DemandM As Double(), _
        ByRef DoverC As Double(), _
        ByRef Combo As String(), _
        ByRef StepType As String(), _
        ByRef StepNo As String(), _
        ByRef Station As Integer(), _
        ByRef CapP As Double(), _
        ByRef CapM As Double() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(41)> _
    Function GetFramePMMaterials_1( _
        ByVal RequestName As String, _
        ByVal ResistanceFrameProperty As String, _
        ByRef ConcMaterial As String, _
        ByRef RebarMaterial As String, _
        ByRef TendonMaterial As String, _
        ByRef AreaConcrete As Double, _
        ByRef AreaRebar As Double, _
        ByRef AreaTendon As Double, _
        ByRef epsCL As Double, _
        ByRef epsCT As Double, _
        ByRef phiCL As Double, _
        ByRef phiTL As Double _
        ) As Integer
    ''' <summary>
    ''' Takes force components F1 to F3 and moment components M1 to M3 for the named property. It
    ''' returns concrete tension stresses, BarCount entries in BarStress, a Depth, and the DistH,
    ''' DistC and DistD arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(42)> _
    Function GetSDColumnServiceStress( _
        ByVal RequestName As String, _
        ByVal ResistanceFrameProperty As String, _
        ByVal F1 As Double, _
        ByVal F2 As Double, _
        ByVal F3 As Double, _
        ByVal M1 As Double, _
        ByVal M2 As Double, _
        ByVal M3 As Double, _
        ByRef MaxTensConcStress As Double, _
        ByRef ConcTensStressX As Double, _
        ByRef ConcTensStressY As Double, _
        ByRef BarCount As Integer, _
        ByRef BarStress As Double(), _
        ByRef Depth As Double, _
        ByRef DistH As Double(), _
        ByRef DistC As Double(), _
        ByRef DistD As Double() _
        ) As Integer
    ''' <summary>
    ''' Returns BarCount bars as parallel arrays: XCenter, YCenter, BarSize, BarDiam, BarArea,
    ''' Spacing and Cover.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(43)> _
    Function GetSDReinf( _
        ByVal RequestName As String, _
        ByVal ResistanceFrameProperty As String, _
        ByRef BarCount As Integer, _
        ByRef XCenter As Double(), _
        ByRef YCenter As Double(), _
        ByRef BarSize As String(), _
        ByRef BarDiam As Double(), _
        ByRef BarArea As Double(), _
        ByRef Spacing As Double(), _
        ByRef Cover As Double() _
        ) As Integer
    ''' <summary>
    ''' Compared with GetFramePMCurveBiaxialResults_1, drops the four delta outputs and adds
    ''' IntValues, DblValues and StrValues arrays. It also adds a ByVal Version as the final
    ''' parameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(44)> _
    Function GetFramePMCurveBiaxialResults_IRC112( _
        ByVal RequestName As String, _
        ByVal BentIndex As Integer, _
        ByVal Colnumber As Integer, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM23 As Double(), _
        ByRef PMAngle As Double, _
        ByRef ControllingDemandP As Double, _
        ByRef NominalDemandM33 As Double, _
        ByRef NominalDemandM22 As Double, _
        ByRef ControllingDemandM33 As Double, _
        ByRef ControllingDemandM22 As Double, _
        ByRef ControllingDemandM23 As Double, _
        ByRef ControllingCapP As Double, _
        ByRef ControllingCapM23 As Double, _
        ByRef ControllingPhi As Double, _
        ByRef DoverC As Double, _
        ByRef ControllingStation As Integer, _
        ByRef ControllingCombo As String, _
        ByRef ControllingStepType As String, _
        ByRef ControllingStepNo As String, _
        ByRef IntValues As Integer(), _
        ByRef DblValues As Double(), _
        ByRef StrValues As String(), _
        ByVal Version As Integer _
        ) As Integer
    ''' <summary>
    ''' Extends GetSDColumnServiceStress with input fct_eff and outputs NAAngle_uncracked,
    ''' NAAngle_cracked, Mcr, MMaxCracked, Fcr, Act, A_s, h_cef, Ac_eff, Epsilon1 and Epsilon2, plus
    ''' the three open value arrays. Unlike the PM variants, it takes no Version parameter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(45)> _
    Function GetSDColumnServiceStress_IRC112( _
        ByVal RequestName As String, _
        ByVal ResistanceFrameProperty As String, _
        ByVal F1 As Double, _
        ByVal F2 As Double, _
        ByVal F3 As Double, _
        ByVal M1 As Double, _
        ByVal M2 As Double, _
        ByVal M3 As Double, _
        ByVal fct_eff As Double, _
        ByRef NAAngle_uncracked As Double, _
        ByRef NAAngle_cracked As Double, _
        ByRef Mcr As Double, _
        ByRef MMaxCracked As Double, _
        ByRef MaxTensConcStress As Double, _
        ByRef ConcTensStressX As Double, _
        ByRef ConcTensStressY As Double, _
        ByRef BarCount As Integer, _
        ByRef BarStress As Double(), _
        ByRef Depth As Double, _
        ByRef DistH As Double(), _
        ByRef DistC As Double(), _
        ByRef DistD As Double(), _
        ByRef Fcr As Double, _
        ByRef Act As Double, _
        ByRef A_s As Double, _
        ByRef h_cef As Double, _
        ByRef Ac_eff As Double, _
        ByRef Epsilon1 As Double, _
        ByRef Epsilon2 As Double, _
        ByRef IntValues As Integer(), _
        ByRef DblValues As Double(), _
        ByRef StrValues As String() _
        ) As Integer
    ''' <summary>
    ''' Has the same parameter list as GetFramePMCurveBiaxialResults_IRC112, so switching between
    ''' the two needs only a change of method name.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(46)> _
    Function GetFramePMCurveBiaxialResults_Eurocode2( _
        ByVal RequestName As String, _
        ByVal BentIndex As Integer, _
        ByVal Colnumber As Integer, _
        ByVal NumberStation As Integer, _
        ByVal DemandStationList As Integer(), _
        ByVal ResistanceFrameProperty As String, _
        ByRef NumberPMPoints As Integer, _
        ByRef ResistanceP As Double(), _
        ByRef ResistanceM23 As Double(), _
        ByRef PMAngle As Double, _
        ByRef ControllingDemandP As Double, _
        ByRef NominalDemandM33 As Double, _
        ByRef NominalDemandM22 As Double, _
        ByRef ControllingDemandM33 As Double, _
        ByRef ControllingDemandM22 As Double, _
        ByRef ControllingDemandM23 As Double, _
        ByRef ControllingCapP As Double, _
        ByRef ControllingCapM23 As Double, _
        ByRef ControllingPhi As Double, _
        ByRef DoverC As Double, _
        ByRef ControllingStation As Integer, _
        ByRef ControllingCombo As String, _
        ByRef ControllingStepType As String, _
        ByRef ControllingStepNo As String, _
        ByRef IntValues As Integer(), _
        ByRef DblValues As Double(), _
        ByRef StrValues As String(), _
        ByVal Version As Integer _
        ) As Integer
    ''' <summary>
    ''' Save/Get/Delete triad for the geometry control data set, shaped like the job script triad.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(47)> _
    Function GeomCntrlSaveDataSet( _
        ByVal DSVersion As Integer, _
        ByRef DSGeomCntrl As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(48)> _
    Function GeomCntrlGetDataSet( _
        ByRef DSAvailable As Integer, _
        ByRef DSVersion As Integer, _
        ByRef DSGeomCntrl As System.Data.DataSet _
        ) As Integer
    <System.Runtime.InteropServices.DispId(49)> _
    Function GeomCntrlDeleteDataSet() As Integer
End Interface

''' <summary>
''' Registry of design requests. Add creates a request by name and type, ChangeName renames it, and
''' SetBridgeObject ties it to a bridge object by name. Superstructure, Member and Substructure give
''' type-specific demand handling.
''' </summary>
<System.Runtime.InteropServices.Guid("568597B4-437B-4047-8C82-A2FD107718C7")> _
Public Interface cBridgeDesignRequest
    <System.Runtime.InteropServices.DispId(1)> _
    Function Add( _
        ByVal RequestName As String, _
        ByVal RequestType As Integer _
        ) As Integer
    <System.Runtime.InteropServices.DispId(2)> _
    Function ChangeName( _
        ByVal RequestName As String, _
        ByVal NewRequestName As String _
        ) As Integer
    ''' <summary>
    ''' Returns its number as the function result rather than through a ByRef output, so the return
    ''' value plays a different role here than in most members. RequestType defaults to 0 when
    ''' omitted, as in GetNameList.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> _
    Function Count( _
        Optional ByVal RequestType As Integer = 0 _
        ) As Integer
    <System.Runtime.InteropServices.DispId(4)> _
    Function Delete( _
        ByVal RequestName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(5)> _
    Function GetBridgeObject( _
        ByVal RequestName As String, _
        ByRef ObjectName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef RequestName As String(), _
        Optional ByVal RequestType As Integer = 0 _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    Function GetNote( _
        ByVal RequestName As String, _
        ByRef Note As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetRequestType( _
        ByVal RequestName As String, _
        ByRef RequestType As Integer _
        ) As Integer
    <System.Runtime.InteropServices.DispId(9)> _
    Function SetBridgeObject( _
        ByVal RequestName As String, _
        ByVal ObjectName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(10)> _
    Function SetNote( _
        ByVal RequestName As String, _
        ByVal Note As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(11)> _
    ReadOnly Property Superstructure As cBridgeDesignRequestSuper
    <System.Runtime.InteropServices.DispId(12)> _
    ReadOnly Property Member As cBridgeDesignRequestMember
    <System.Runtime.InteropServices.DispId(13)> _
    ReadOnly Property Substructure As cBridgeDesignRequestSubstr
End Interface

''' <summary>
''' Gives read-only access to demands: it has no Add, Delete or Set for them. It also returns the
''' selected members as ItemType and ItemName pairs, NumberItems long.
''' </summary>
<System.Runtime.InteropServices.Guid("50053476-67ED-48B8-8318-6FECAABE2FD5")> _
Public Interface cBridgeDesignRequestMember
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property AllCodes As cBDRM_AllCodes
    ''' <summary>
    ''' Like cBridgeDesignRequest.Count, returns the demand count directly as the function result.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function CountDemand( _
        ByVal RequestName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(3)> _
    Function GetDemandCombo( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByRef DemandCombo As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(4)> _
    Function GetDemandNameList( _
        ByVal RequestName As String, _
        ByRef NumberDemandNames As Integer, _
        ByRef DemandName As String() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(5)> _
    Function GetSelectedMembers( _
        ByVal RequestName As String, _
        ByRef NumberItems As Integer, _
        ByRef ItemType As eItemType(), _
        ByRef ItemName As String() _
        ) As Integer
End Interface

''' <summary>
''' Substructure requests can add, delete and rename demands and set their combos. Code-specific
''' settings sit under AASHTO_LRFD, IRC_112 and Eurocode2.
''' </summary>
<System.Runtime.InteropServices.Guid("15CAAA5E-4C6F-47A8-A9C1-2A3B0D46E2C3")> _
Public Interface cBridgeDesignRequestSubstr
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property AASHTO_LRFD As cBDRSub_AASHTO_LRFD
    <System.Runtime.InteropServices.DispId(2)> _
    Function AddDemand( _
        ByVal RequestName As String, _
        ByVal DemandName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(3)> _
    Function DeleteDemand( _
        ByVal RequestName As String, _
        ByVal DemandName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(4)> _
    Function ChangeDemandName( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal NewDemandName As String _
        ) As Integer
    ''' <summary>
    ''' Returns the count as the function result, as CountDemand does in the member and
    ''' superstructure interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function CountDemand( _
        ByVal RequestName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(6)> _
    Function GetDemandCombo( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByRef DemandCombo As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    Function SetDemandCombo( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal DemandCombo As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(8)> _
    Function GetDemandNameList( _
        ByVal RequestName As String, _
        ByRef NumberDemandNames As Integer, _
        ByRef DemandName As String() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(9)> _
    ReadOnly Property IRC_112 As cBDRSub_IRC_112
    <System.Runtime.InteropServices.DispId(10)> _
    ReadOnly Property Eurocode2 As cBDRSub_Eurocode2
End Interface

''' <summary>
''' Superstructure requests handle demands like the substructure interface. They add station ranges,
''' per-cut selection, staged case output and one property per design code.
''' </summary>
<System.Runtime.InteropServices.Guid("2AC2CA18-625A-4503-AF98-4CC8882F59E7")> _
Public Interface cBridgeDesignRequestSuper
    <System.Runtime.InteropServices.DispId(1)> _
    ReadOnly Property AASHTO_LRFD_2007 As cBDRS_AASHTO_LRFD_2007
    <System.Runtime.InteropServices.DispId(2)> _
    ReadOnly Property AASHTO_STD_2002 As cBDRS_AASHTO_STD_2002
    <System.Runtime.InteropServices.DispId(3)> _
    Function AddDemand( _
        ByVal RequestName As String, _
        ByVal DemandName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(4)> _
    ReadOnly Property CANCSAS606 As cBDRS_CAN_CSA_S6_06
    <System.Runtime.InteropServices.DispId(5)> _
    Function ChangeDemandName( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal NewDemandName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(6)> _
    Function CountDemand( _
        ByVal RequestName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(7)> _
    Function DeleteDemand( _
        ByVal RequestName As String, _
        ByVal DemandName As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(8)> _
    ReadOnly Property EUROCODE As cBDRS_EUROCODE
    <System.Runtime.InteropServices.DispId(9)> _
    Function GetDemandCombo( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByRef DemandCombo As String _
        ) As Integer
    <System.Runtime.InteropServices.DispId(10)> _
    Function GetDemandNameList( _
        ByVal RequestName As String, _
        ByRef NumberDemandNames As Integer, _
        ByRef DemandName As String() _
        ) As Integer
    ''' <summary>
    ''' Returns Count output labels for one demand. A label from this list is what GetStagedCaseStep
    ''' takes as OutputLabel.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11)> _
    Function GetStagedCaseOutput( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByRef Count As Integer, _
        ByRef OutputLabel As String() _
        ) As Integer
    ''' <summary>
    ''' Keyed by LoadCase and OutputLabel, not by request. It returns IStep and JStep as Doubles.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(12)> _
    Function GetStagedCaseStep( _
        ByVal LoadCase As String, _
        ByVal OutputLabel As String, _
        ByRef IStep As Double, _
        ByRef JStep As Double _
        ) As Integer
    ''' <summary>
    ''' Returns NumberStationRanges ranges as parallel arrays. For each range, UseStationStart and
    ''' UseStationEnd are Booleans beside the StationStart and StationEnd values.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13)> _
    Function GetStationRanges( _
        ByVal RequestName As String, _
        ByRef NumberStationRanges As Integer, _
        ByRef UseStationStart As Boolean(), _
        ByRef UseStationEnd As Boolean(), _
        ByRef StationStart As Double(), _
        ByRef StationEnd As Double() _
        ) As Integer
    ''' <summary>
    ''' Reports, as a Boolean, whether the cut at CutIndex is requested for this request.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(14)> _
    Function GetSuperCutRequested( _
        ByVal RequestName As String, _
        ByVal CutIndex As Integer, _
        ByRef Requested As Boolean _
        ) As Integer
    <System.Runtime.InteropServices.DispId(15)> _
    ReadOnly Property IRC2011 As cBDRS_IRC2011
    <System.Runtime.InteropServices.DispId(16)> _
    ReadOnly Property JTG_D62_2004 As cBDRS_JTG_D62_2004
    <System.Runtime.InteropServices.DispId(17)> _
    Function SetDemandCombo( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal DemandCombo As String _
        ) As Integer
    ''' <summary>
    ''' Takes a LocationType array that GetStationRanges does not return. A read-then-write round
    ''' trip must therefore supply LocationType itself, and all arrays here are ByRef.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(18)> _
    Function SetStationRanges( _
        ByVal RequestName As String, _
        ByVal NumberStationRanges As Integer, _
        ByRef LocationType As Integer(), _
        ByRef UseStationStart As Boolean(), _
        ByRef UseStationEnd As Boolean(), _
        ByRef StationStart As Double(), _
        ByRef StationEnd As Double() _
        ) As Integer
    <System.Runtime.InteropServices.DispId(19)> _
    ReadOnly Property RussianSNiP As cBDRS_RussianSNiP
    <System.Runtime.InteropServices.DispId(20)> _
    ReadOnly Property BS5400 As cBDRS_BS5400
    <System.Runtime.InteropServices.DispId(21)> _
    ReadOnly Property NZTA_BM As cBDRS_NZTA_BM
    <System.Runtime.InteropServices.DispId(22)> _
    ReadOnly Property AS5100 As cBDRS_AS5100
End Interface

''' <summary>
''' For bridge object BridgeObj, returns NumberNames group names with a parallel MyType code for
''' each.
''' </summary>
<System.Runtime.InteropServices.Guid("19434B75-A6FB-4C46-924F-8221DD4C720D")> _
Public Interface cBridgeGroup
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetNameList( _
        ByVal BridgeObj As String, _
        ByRef NumberNames As Integer, _
        ByRef MyName As String(), _
        ByRef MyType As Integer() _
        ) As Integer
End Interface

''' <summary>
''' Returns the general data of one layout line as scalars: coordinate system name, initial and end
''' stations, initial bearing as both a string and a value, initial grade, and X, Y and Z.
''' </summary>
<System.Runtime.InteropServices.Guid("C74ABD68-D647-45C0-BDE6-5E020BE226D4")> _
Public Interface cBridgeLayoutLine
    <System.Runtime.InteropServices.DispId(1)> _
    Function GetLayoutLineDataGeneral( _
        ByVal Name As String, _
        ByRef CoordSys As String, _
        ByRef InitStation As Double, _
        ByRef InitBearing As String, _
        ByRef InitBearingVal As Double, _
        ByRef InitGrade As Double, _
        ByRef EndStation As Double, _
        ByRef X As Double, _
        ByRef Y As Double, _
        ByRef Z As Double _
        ) As Integer
    ''' <summary>
    ''' Lists layout line names as NumberNames entries in MyName. A name from this list is the Name
    ''' taken by GetLayoutLineDataGeneral.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName As String() _
        ) As Integer
End Interface
#End Region
