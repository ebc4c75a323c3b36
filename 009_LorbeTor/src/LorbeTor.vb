''' <summary>
''' Declares a family of COM-visible interfaces with no implementation. Each interface is pinned to
''' a fixed GuidAttribute, and each member has an explicit DispId, so late-bound callers dispatch by
''' those numbers rather than by member name or declaration position. The interfaces link to one
''' another through ReadOnly properties that return other LorbeTor interfaces: cBASConcSolidResult
''' hands out cBASConcSolid, each Result interface hands out its section-query counterpart, and
''' cBDRS_AASHTO_LRFD_2007 hands out one interface per check kind. Every Function returns Integer
''' and passes its real data back through ByRef parameters. ByVal keys such as Name, CutIndex,
''' GirderIndex, Item or RequestName select what is read or written.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("a8b804f2-87d2-42ed-8e9d-2b393d7b4a03")> _
Public Interface cBASConcSolidResult
  ''' <summary>
  ''' Read-only, so a caller can reach the cBASConcSolid interface through this result interface but
  ''' cannot assign a different one. Late-bound clients reach it as DispId 1.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property BASConcSolid() As LorbeTor.cBASConcSolid
  ''' <summary>
  ''' The six Boolean parameters before ResponseType line up by name with the six ByRef Double
  ''' arrays at the end. NumberResults, LoadCase, StepType and StepNum come back with them. Because
  ''' the arrays are ByRef, the implementation may replace each array reference, so the array a
  ''' caller passes in need not be the one it holds afterward.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(2)> Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
  ''' <summary>
  ''' Unlike the precast and steel versions of this method, there is no GirderPart argument here.
  ''' StressAveraging comes directly after GirderIndex, so positional callers written against the
  ''' other interfaces would shift every later argument by one if reused here.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Section-cut queries keyed by Name, CutIndex and usually GirderIndex. GetSuperCutSectionValues is
''' the only member here without GirderIndex. The GUID is the interface's identity to COM, so
''' changing it disconnects clients that were built against it.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("1b591ce5-291a-407d-920d-5972e4d8d2ca")> _
Public Interface cBASPrecastComp
  ''' <summary>
  ''' Writes a point total to CountPoint for the same four keys that GetSuperCutStressPointGirder
  ''' and its _1 variant take before PointIndex. This gives the caller an upper end for the
  ''' PointIndex it passes to those getters.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
  ''' <summary>
  ''' Item is a plain Integer selector, so nothing in the declaration limits its range. The chosen
  ''' name comes back through the ByRef SName.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(2)> Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
  ''' <summary>
  ''' One Mat string plus RebarCount and five ByRef arrays (RebarX, RebarY, DType, RebarSize,
  ''' NumberBars) come back from a single call. Since all five are ByRef, callers must pass array
  ''' variables rather than expressions.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
  ''' <summary>
  ''' Returns two scalars, Mat and RebarTransv, instead of arrays. DistBefore and DistAfter are
  ''' extra ByVal Double inputs on top of the usual cut and girder keys.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(4)> Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransv As Double) As Integer
  ''' <summary>
  ''' For one TendonIndex, two names come back: BridgeTendon and TendonObj.
  ''' GetSuperCutGirderTendonValues takes the same TendonIndex plus an Item selector to return
  ''' numeric data for that tendon.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(5)> Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
  <System.Runtime.InteropServices.DispId(6)> Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  ''' <summary>
  ''' Item-keyed Double getter for one girder at one cut. GetSuperCutSectionValues, at the next
  ''' DispId, follows the same Item pattern without GirderIndex.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(7)> Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(8)> Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  ''' <summary>
  ''' Same inputs as the _1 variant at DispId 10, which returns X, Y and MatProp plus Location and
  ''' Note. A caller bound to DispId 9 does not receive those two extra outputs.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(9)> Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String) As Integer
  <System.Runtime.InteropServices.DispId(10)> Function GetSuperCutStressPointGirder_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
End Interface

''' <summary>
''' Result-side counterpart of cBASPrecastComp, which it exposes through its read-only property at
''' DispId 1.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("a09f1576-912f-4418-9bec-e511019b646b")> _
Public Interface cBASPrecastCompResult
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property BASPrecastComp() As LorbeTor.cBASPrecastComp
  ''' <summary>
  ''' The parameter order matches the force method of cBASConcSolidResult and of both steel Result
  ''' interfaces. One positional calling routine can therefore serve all four once it holds the
  ''' right interface.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(2)> Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef m1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
  ''' <summary>
  ''' Adds ByVal GirderPart after GirderIndex compared with the concrete-solid version. The
  ''' remaining parameters keep their relative order.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' The broadest of the section-query interfaces shown. Besides the shared cut queries, it covers
''' cross diaphragms, girder lengths and distances by span, slab status per load case and step,
''' flange net-area ratios, diaphragm cut indices, girder availability per cut, and panel data.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("5469f279-164c-42cb-8f2f-cc5b4c3c51ad")> _
Public Interface cBASSteelIComp
  <System.Runtime.InteropServices.DispId(1)> Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
  ''' <summary>
  ''' Queried per girder across the whole Name, with no CutIndex. Count comes back with five ByRef
  ''' arrays (SpanNumber, GirderDist, Side, Skew, DiaphProperty) filled in the same call.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(2)> Function GetCrossDiaphragms(ByVal Name As String, ByVal GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer
  ''' <summary>
  ''' Span is ByRef here, so it is an output determined for the given cut and girder, not an input
  ''' the caller supplies.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function GetGirderDistance(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer
  ''' <summary>
  ''' SpanCount and the Length array come back together. There is no CutIndex because the query
  ''' covers the girder as a whole.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(4)> Function GetGirderLength(ByVal Name As String, ByVal GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer
  ''' <summary>
  ''' LoadCase and StepNum are ByVal inputs with the same types as the LoadCase and StepNum arrays
  ''' the Result interfaces return. An element of those arrays can therefore be passed back here to
  ''' read Status at that step.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(5)> Function GetSlabStatusAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal LoadCase As String, ByVal StepNum As Double, ByRef Status As Integer) As Integer
  ''' <summary>
  ''' Keyed by Span instead of CutIndex. Its Value output is a String, unlike the Double Value of
  ''' the other Item-keyed getters.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(6)> Function GetSpanGirderNames(ByVal Name As String, ByVal Span As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(7)> Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
  <System.Runtime.InteropServices.DispId(8)> Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
  <System.Runtime.InteropServices.DispId(9)> Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(10)> Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  ''' <summary>
  ''' Carries the same outputs as GetSuperCutStressPointGirder_1 of cBASPrecastComp, including
  ''' Location and Note, but under the plain name and at DispId 11. DispIds for like-named members
  ''' differ between these interfaces.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(11)> Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
  ''' <summary>
  ''' Both ratios come back in one call for the given cut and girder.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(12)> Function GetSuperCutGirderFlangeNetAreaRatios(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef TopAreaRatio As Double, ByRef BotAreaRatio As Double) As Integer
  ''' <summary>
  ''' Six outputs in two matching groups, Dwn and Up. Each group holds two cut indices and one
  ''' distance ratio, all written for a single input cut.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(13)> Function GetGirderDiaphragmsCutIndex(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef DwnDiaphCutIndex1 As Integer, ByRef DwnDiaphCutIndex2 As Integer, ByRef DwnDistRatio As Double, ByRef UpDiaphCutIndex1 As Integer, ByRef UpDiaphCutIndex2 As Integer, ByRef UpDistRatio As Double) As Integer
  ''' <summary>
  ''' Not keyed by GirderIndex. It reports MaxGirderCount and a GirderPresenceArray of Integers for
  ''' the whole cut, so callers can learn which GirderIndex values apply at that cut.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(14)> Function GetSuperCutGirderAvailability(ByVal Name As String, ByVal CutIndex As Integer, ByRef MaxGirderCount As Integer, ByRef GirderPresenceArray() As Integer) As Integer
  ''' <summary>
  ''' PanelIndex replaces the cut and girder keys. Otherwise it follows the Item-to-Double getter
  ''' pattern.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(15)> Function GetPanelInfo(ByVal Name As String, ByVal PanelIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
End Interface

''' <summary>
''' Result-side counterpart of cBASSteelIComp. Its force method matches the other Result interfaces,
''' while its stress method adds a slab array.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("41cccf42-6687-468f-b566-7720b292ba91")> _
Public Interface cBASSteelICompResult
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property BASSteelIComp() As LorbeTor.cBASSteelIComp
  <System.Runtime.InteropServices.DispId(2)> Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
  ''' <summary>
  ''' StressInSlab is a ByRef Integer array placed between StressAveraging and the ByVal PointIndex,
  ''' breaking the inputs-then-outputs ordering of the other stress methods. Positional callers must
  ''' supply an array variable in that slot.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByRef StressInSlab() As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Members at DispIds 1 through 11 repeat those of cBASSteelIComp in the same order, with the same
''' DispIds and signatures. cBASSteelIComp's DispIds 12 through 15 have no counterpart here.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("e73f7676-8ee0-4da0-9456-2818c9a7142b")> _
Public Interface cBASSteelUComp
  <System.Runtime.InteropServices.DispId(1)> Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCrossDiaphragms(ByVal Name As String, ByVal GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function GetGirderDistance(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function GetGirderLength(ByVal Name As String, ByVal GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer
  <System.Runtime.InteropServices.DispId(5)> Function GetSlabStatusAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal LoadCase As String, ByVal StepNum As Double, ByRef Status As Integer) As Integer
  <System.Runtime.InteropServices.DispId(6)> Function GetSpanGirderNames(ByVal Name As String, ByVal Span As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(7)> Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
  <System.Runtime.InteropServices.DispId(8)> Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
  <System.Runtime.InteropServices.DispId(9)> Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(10)> Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(11)> Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
End Interface

''' <summary>
''' Result-side counterpart of cBASSteelUComp. Its two methods have exactly the signatures of
''' cBASSteelICompResult.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("c129e1aa-e8ee-44e9-83c5-349f53b968c8")> _
Public Interface cBASSteelUCompResult
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property BASSteelUComp() As LorbeTor.cBASSteelUComp
  <System.Runtime.InteropServices.DispId(2)> Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
  ''' <summary>
  ''' Identical to the stress method of cBASSteelICompResult, including the ByRef StressInSlab array
  ''' ahead of PointIndex.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(3)> Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByRef StressInSlab() As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Diaphragm property interface with a single Get/Set pair keyed by Name.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("3d083153-d3b0-44e6-9585-cf26fc894748")> _
Public Interface cBCD_Beam
  ''' <summary>
  ''' The Get and Set pair mirror each other, ByRef on the getter and ByVal on the setter, with the
  ''' same order of SectBeam and WorkPointTop. A value read can be written back unchanged.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetDiaphragmProp(ByVal Name As String, ByRef SectBeam As String, ByRef WorkPointTop As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetDiaphragmProp(ByVal Name As String, ByVal SectBeam As String, ByVal WorkPointTop As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("5d012e77-8a91-4d31-ba08-cd4c033532c3")> _
Public Interface cBCD_Brace
  ''' <summary>
  ''' Each of top chord, brace and bottom chord has an Integer Include flag followed by a section
  ''' name. A type selector starts the list and two work-point Doubles end it, in the same order as
  ''' SetDiaphragmProp.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetDiaphragmProp(ByVal Name As String, ByRef BraceType As Integer, ByRef IncludeTopChord As Integer, ByRef SectTopChord As String, ByRef IncludeBrace As Integer, ByRef SectBrace As String, ByRef IncludeBotChord As Integer, ByRef SectBotChord As String, ByRef WorkPointTop As Double, ByRef WorkPointBot As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetDiaphragmProp(ByVal Name As String, ByVal BraceType As Integer, ByVal IncludeTopChord As Integer, ByVal SectTopChord As String, ByVal IncludeBrace As Integer, ByVal SectBrace As String, ByVal IncludeBotChord As Integer, ByVal SectBotChord As String, ByVal WorkPointTop As Double, ByVal WorkPointBot As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("7f51eba5-b792-4a28-bb26-b93bcca7be4f")> _
Public Interface cBCD_Solid
  ''' <summary>
  ''' A single Double, Thickness, is the whole property set. SetDiaphragmProp at DispId 2 takes the
  ''' same value ByVal.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetDiaphragmProp(ByVal Name As String, ByRef Thickness As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetDiaphragmProp(ByVal Name As String, ByVal Thickness As Double) As Integer
End Interface

''' <summary>
''' Root interface for one request family. Its ReadOnly properties return one interface per check
''' kind, while its functions read or write request-wide settings keyed by RequestName.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("f075c78c-a7cf-457d-8bf5-dfc21f1b4e95")> _
Public Interface cBDRS_AASHTO_LRFD_2007
  ''' <summary>
  ''' Properties here have no setter, so callers fetch a sub-interface and then use its Get and Set
  ''' methods rather than replacing the interface itself.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As LorbeTor.cBDRS_AA_L_07_CBoxFlex
  <System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxFlexureRating() As LorbeTor.cBDRS_AA_L_07_CBoxFlexRt
  <System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxMinBarRating() As LorbeTor.cBDRS_AA_L_07_CBoxMinBarRt
  <System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBoxPrincipal() As LorbeTor.cBDRS_AA_L_07_CBoxPrin
  <System.Runtime.InteropServices.DispId(5)> ReadOnly Property ConcBoxShear() As LorbeTor.cBDRS_AA_L_07_CBoxShear
  <System.Runtime.InteropServices.DispId(6)> ReadOnly Property ConcBoxShearRating() As LorbeTor.cBDRS_AA_L_07_CBoxShearRt
  <System.Runtime.InteropServices.DispId(7)> ReadOnly Property ConcBoxStress() As LorbeTor.cBDRS_AA_L_07_CBoxStress
  ''' <summary>
  ''' The ConcBox2 properties at DispIds 8 to 13 parallel the ConcBox ones at 1 to 7, except that
  ''' there is no ConcBox2Principal.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(8)> ReadOnly Property ConcBox2Flexure() As LorbeTor.cBDRS_AA_L_07_CBox2Flex
  <System.Runtime.InteropServices.DispId(9)> ReadOnly Property ConcBox2FlexureRating() As LorbeTor.cBDRS_AA_L_07_CBox2FlexRt
  <System.Runtime.InteropServices.DispId(10)> ReadOnly Property ConcBox2MinBarRating() As LorbeTor.cBDRS_AA_L_07_CBox2MinBarRt
  <System.Runtime.InteropServices.DispId(11)> ReadOnly Property ConcBox2Shear() As LorbeTor.cBDRS_AA_L_07_CBox2Shear
  <System.Runtime.InteropServices.DispId(12)> ReadOnly Property ConcBox2ShearRating() As LorbeTor.cBDRS_AA_L_07_CBox2ShearRt
  <System.Runtime.InteropServices.DispId(13)> ReadOnly Property ConcBox2Stress() As LorbeTor.cBDRS_AA_L_07_CBox2Stress
  ''' <summary>
  ''' Reads CheckType for one RequestName. SetCheckType at DispId 22 writes it, and the declarations
  ''' place no limit on the Integer's range.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(14)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
  ''' <summary>
  ''' Item-keyed Double read of live-load distribution settings for a request. SetLiveLoadDistrib at
  ''' DispId 23 writes the same Item.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(15)> Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(16)> ReadOnly Property PrecastCompFlexure() As LorbeTor.cBDRS_AA_L_07_PCCompFlex
  <System.Runtime.InteropServices.DispId(17)> ReadOnly Property PrecastCompFlexureRating() As LorbeTor.cBDRS_AA_L_07_PCCFlexRt
  <System.Runtime.InteropServices.DispId(18)> ReadOnly Property PrecastCompMinBarRating() As LorbeTor.cBDRS_AA_L_07_PCCMinBarRt
  <System.Runtime.InteropServices.DispId(19)> ReadOnly Property PrecastCompShear() As LorbeTor.cBDRS_AA_L_07_PCCompShear
  <System.Runtime.InteropServices.DispId(20)> ReadOnly Property PrecastCompShearRating() As LorbeTor.cBDRS_AA_L_07_PCCShearRt
  <System.Runtime.InteropServices.DispId(21)> ReadOnly Property PrecastCompStress() As LorbeTor.cBDRS_AA_L_07_PCCompStress
  <System.Runtime.InteropServices.DispId(22)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
  <System.Runtime.InteropServices.DispId(23)> Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  ''' <summary>
  ''' Both a construct and a construct-NonStgd interface are exposed. Only the NonStgd one,
  ''' cBDRS_AA_L_07_SICompConstNS, adds demand-parameter methods.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(24)> ReadOnly Property SteelICompConstruct() As LorbeTor.cBDRS_AA_L_07_SICompConstr
  <System.Runtime.InteropServices.DispId(25)> ReadOnly Property SteelICompConstructNonStgd() As LorbeTor.cBDRS_AA_L_07_SICompConstNS
  <System.Runtime.InteropServices.DispId(26)> ReadOnly Property SteelICompService() As LorbeTor.cBDRS_AA_L_07_SICompServ
  <System.Runtime.InteropServices.DispId(27)> ReadOnly Property SteelICompServiceRating() As LorbeTor.cBDRS_AA_L_07_SICompServRt
  <System.Runtime.InteropServices.DispId(28)> ReadOnly Property SteelICompStrength() As LorbeTor.cBDRS_AA_L_07_SICompStr
  <System.Runtime.InteropServices.DispId(29)> ReadOnly Property SteelICompStrengthRating() As LorbeTor.cBDRS_AA_L_07_SICompStrRt
  ''' <summary>
  ''' The NonComp rating properties return their own interface types, separate from the Comp rating
  ''' ones, even though they are reached from the same root.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(30)> ReadOnly Property SteelINonCompServiceRating() As LorbeTor.cBDRS_AA_L_07_SINCompServRt
  <System.Runtime.InteropServices.DispId(31)> ReadOnly Property SteelINonCompStrengthRating() As LorbeTor.cBDRS_AA_L_07_SINCompStrRt
  ''' <summary>
  ''' SteelUComp gets construct, construct-NonStgd, service and strength interfaces here, but no
  ''' rating or fatigue interface.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(32)> ReadOnly Property SteelUCompConstruct() As LorbeTor.cBDRS_AA_L_07_SUCompConstr
  <System.Runtime.InteropServices.DispId(33)> ReadOnly Property SteelUCompConstructNonStgd() As LorbeTor.cBDRS_AA_L_07_SUCompConstNS
  <System.Runtime.InteropServices.DispId(34)> ReadOnly Property SteelUCompService() As LorbeTor.cBDRS_AA_L_07_SUCompServ
  <System.Runtime.InteropServices.DispId(35)> ReadOnly Property SteelUCompStrength() As LorbeTor.cBDRS_AA_L_07_SUCompStr
  ''' <summary>
  ''' SteelICompFatigue holds the last DispId, 36, apart from the other SteelIComp properties at 24
  ''' to 31. Dispatch goes by that number, not by where the member sits.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(36)> ReadOnly Property SteelICompFatigue() As LorbeTor.cBDRS_AA_L_07_SICompFatig
End Interface

''' <summary>
''' A smaller sibling root with four ConcBox properties and a check-type Get/Set pair. Its DispIds
''' restart at 1, which COM allows because DispIds only need to be unique within one interface.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("9a543669-06dd-4267-abe4-dbe4eb69fecc")> _
Public Interface cBDRS_AASHTO_STD_2002
  <System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As LorbeTor.cBDRS_AA_S_02_CBoxFlex
  <System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxPrincipal() As LorbeTor.cBDRS_AA_S_02_CBoxPrin
  <System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxShear() As LorbeTor.cBDRS_AA_S_02_CBoxShear
  <System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBoxStress() As LorbeTor.cBDRS_AA_S_02_CBoxStress
  <System.Runtime.InteropServices.DispId(5)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
  <System.Runtime.InteropServices.DispId(6)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
End Interface

''' <summary>
''' First of many capacity-parameter interfaces with the same members: a Double getter and setter
''' keyed by RequestName and Item. Each has its own GUID, so COM treats them as unrelated types, and
''' one cannot stand in for another despite matching members.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("5df570c1-9117-49b3-95af-9f184c480fb2")> _
Public Interface cBDRS_AA_L_07_CBox2Flex
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Same Get/Set capacity pair as the flexure interface, under a separate GUID for the rating check.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("d8c064d2-1edf-4441-b4d5-47a163c7072c")> _
Public Interface cBDRS_AA_L_07_CBox2FlexRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("7c7a79c3-a233-4dcc-a1c3-90fe8c1396ad")> _
Public Interface cBDRS_AA_L_07_CBox2MinBarRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("83e86a92-f965-4342-a5b2-5f6eeb435d79")> _
Public Interface cBDRS_AA_L_07_CBox2Shear
  ''' <summary>
  ''' Shear interfaces add String versions of the capacity parameters. The numeric SetCapacityParam
  ''' therefore sits at DispId 3 here, not at 2 as in the flexure and stress interfaces, so
  ''' late-bound code must not assume one DispId across these types.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("4091be27-8819-48be-ace8-71f4f56edc4a")> _
Public Interface cBDRS_AA_L_07_CBox2ShearRt
  ''' <summary>
  ''' Same four-member numeric-plus-String layout as cBDRS_AA_L_07_CBox2Shear, so its DispIds line
  ''' up with that interface.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("5eab50a8-62ba-4041-b29d-fbad3b8850d1")> _
Public Interface cBDRS_AA_L_07_CBox2Stress
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The ConcBox flexure interface has the same two members as its ConcBox2 counterpart but a
''' distinct GUID.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("bbe59b06-00f0-4581-afbb-92cc2c7a40b5")> _
Public Interface cBDRS_AA_L_07_CBoxFlex
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("a0e289a9-edb5-4546-84ee-3035ccdb4e10")> _
Public Interface cBDRS_AA_L_07_CBoxFlexRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("d344848d-2e0e-4c7c-8e40-a3b0488c963c")> _
Public Interface cBDRS_AA_L_07_CBoxMinBarRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Only the ConcBox family has a Principal interface. It uses the plain two-member capacity layout.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("d56e9fe3-02b9-4543-af64-84b7311ecafb")> _
Public Interface cBDRS_AA_L_07_CBoxPrin
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("ad990a0a-51be-43da-a221-d194007dfa6e")> _
Public Interface cBDRS_AA_L_07_CBoxShear
  ''' <summary>
  ''' Same numeric-plus-String layout as the ConcBox2 shear interfaces, with String getters at even
  ''' DispIds and numeric ones at odd.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("b2b5ecba-f75d-4d5b-9a15-fd79676ee6d7")> _
Public Interface cBDRS_AA_L_07_CBoxShearRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("bcb1a5cb-61ff-43e1-8e6e-8afa1224b00c")> _
Public Interface cBDRS_AA_L_07_CBoxStress
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Precast rating interfaces follow the same split: flexure and min-bar rating have two members,
''' while shear rating also has the String pair.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("ac508401-cf52-42ac-a165-c821c1d20a18")> _
Public Interface cBDRS_AA_L_07_PCCFlexRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("4d133296-4245-45df-aad9-a234823f2b45")> _
Public Interface cBDRS_AA_L_07_PCCMinBarRt
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("b36c3d13-8099-44c4-9c53-b1579e0a519c")> _
Public Interface cBDRS_AA_L_07_PCCShearRt
  ''' <summary>
  ''' Four members, numeric and String, in the same DispId order as the ConcBox shear-rating
  ''' interfaces.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("1aa0805a-d6a7-40fe-b130-f7514959e3b1")> _
Public Interface cBDRS_AA_L_07_PCCompFlex
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("237dffd2-d127-4677-8a24-0f3376c0a122")> _
Public Interface cBDRS_AA_L_07_PCCompShear
  ''' <summary>
  ''' Like every shear interface here, this one puts GetCapacityParamString at DispId 2, between the
  ''' numeric getter and the numeric setter.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.GuidAttribute("e370ce86-8d08-46c6-a977-7accfccc3bc4")> _
Public Interface cBDRS_AA_L_07_PCCompStress
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Adds demand parameters keyed by a second string, DemandName, on top of RequestName and Item.
''' Capacity methods sit at DispIds 1 and 3 and demand methods at 2 and 4, so the numeric setter
''' again is not at DispId 2.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("203d2f74-9594-46be-b6a9-d0e1ca81c9cf")> _
Public Interface cBDRS_AA_L_07_SICompConstNS
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  ''' <summary>
  ''' Reads a Double for one DemandName under a request. SetDemandParam at DispId 4 writes the same
  ''' key triple of RequestName, DemandName and Item.
  ''' </summary>
  <System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The staged construct interface keeps only the two capacity members, without the demand methods
''' of the NonStgd variant.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("402774b7-4afa-4113-bf5e-7f00f282dae4")> _
Public Interface cBDRS_AA_L_07_SICompConstr
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Plain two-member capacity layout for the fatigue check, reached through the SteelICompFatigue
''' property at DispId 36.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("0394acde-c1d5-471a-ad9e-9065e8262694")> _
Public Interface cBDRS_AA_L_07_SICompFatig
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The service interface uses the plain two-member capacity layout. SetCapacityParam at DispId 2
''' writes the Item that GetCapacityParam reads.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("7752e789-0a80-4569-8112-f382fd83f861")> _
Public Interface cBDRS_AA_L_07_SICompServ
  <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
  <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
