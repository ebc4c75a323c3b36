''' <summary>
''' Declares COM-visible interfaces that query cut-section data of bridge superstructures, one query
''' interface per section family, most paired with a result interface whose read-only property
''' returns the matching query interface and which adds force and stress queries. Every member is a
''' function returning Integer that hands its outputs back through ByRef scalars and arrays. Calls
''' are keyed by Name and CutIndex, and many also by GirderIndex, WebIndex, TendonIndex or
''' GirderPart, so a sequence of count and indexed get calls must pass the same keys. Each
''' interface's GUID, each member's DispId and the member order together form the COM contract.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("CD2846FF-293B-42F7-A92E-F2CC38CCA097")>  _
Public Interface cBASConcBox
    
    ''' <summary>
    ''' Returns a single Integer through Count for one web, keyed by Name, CutIndex and WebIndex.
    ''' GetSuperCutWebStressPoint at DispId 12 takes the same three keys plus a PointIndex, so its
    ''' keys must match the ones used here.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByRef Count As Integer) As Integer
    
    ''' <summary>
    ''' Hands back RebarCount plus five arrays: RebarX, RebarY, DType, RebarSize and NumberBars.
    ''' Because the arrays are passed ByRef, the implementation can replace them with arrays of its
    ''' own size, so a caller cannot rely on any size it preallocated surviving the call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Takes the cut and girder keys plus two Double inputs, DistBefore and DistAfter, and returns
    ''' one material name and one Double. Unlike the longitudinal rebar query above, no arrays cross
    ''' the boundary.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer
    
    ''' <summary>
    ''' Y and the AboveY flag are the only inputs besides Name and CutIndex. YCG, Area and Inertia
    ''' come back as three independent scalars from one call, so there is no separate count step.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer
    
    ''' <summary>
    ''' Item picks which single Double lands in Value. A member with this name and signature appears
    ''' in every query interface in this file, but at DispId 5 here and in cBASConcSlab, 8 in the
    ''' girder-based concrete and precast interfaces, and 10 in both steel interfaces. A late-bound
    ''' caller must therefore bind by name or use the DispId of the interface it actually holds.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Same leading parameters as DispId 5, with three extra Double inputs, Ct, Cw and Cb, inserted
    ''' before the ByRef Value. Both members stay declared, so either signature can be dispatched
    ''' independently.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutSectionValues_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByVal Ct As Double, ByVal Cw As Double, ByVal Cb As Double, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' For one X on the cut, returns an Integer Status and four Double outputs, Y1 through Y4, in a
    ''' single call.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer
    
    ''' <summary>
    ''' For one PointIndex on the cut, returns coordinates X and Y, a material name, an Integer
    ''' Location and a Note string. The per-girder stress point queries in later interfaces return
    ''' the same five outputs.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Returns two strings, BridgeTendon and TendonObj, for one TendonIndex.
    ''' GetSuperCutTendonValues at DispId 10 takes the same TendonIndex along with an Item selector,
    ''' so names and numeric values for a tendon come from separate calls with matching keys.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    ''' <summary>
    ''' Item selects which Double is returned for the tendon identified by Name, CutIndex and
    ''' TendonIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' For a level Y, returns NumberWebs and three arrays: a Boolean WebIsCut and two Doubles,
    ''' WebLeft and WebRight. All three are ByRef, so their sizes come from the implementation
    ''' rather than from the caller.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer
    
    ''' <summary>
    ''' Same key structure as GetSuperCutStressPoint with an added WebIndex. Only X, Y, MatProp and
    ''' Note come back; there is no Location output here.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Item selects which Double is returned for the web identified by Name, CutIndex and WebIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13)>  _
    Function GetSuperCutWebValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Identical to DispId 2 except for a sixth trailing array, AreaFactor. It sits last in the
    ''' interface, so members 1 through 13 keep both their DispIds and their vtable slots. New
    ''' members must be added after it for the same reason.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(14)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' Girder-keyed concrete query interface. Its twelve members match cBASConcSolid and cBASConcTBeam
''' in name, signature, DispId and order. They are still distinct interfaces with distinct GUIDs, so
''' an object cast to one type is not usable as another unless it implements that interface too.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("2E44B837-CD67-4B26-8704-E81DD43256D0")>  _
Public Interface cBASConcBox2
    
    ''' <summary>
    ''' Returns a single Integer through CountPoint for one girder. GetSuperCutStressPointGirder at
    ''' DispId 9 takes the same Name, CutIndex and GirderIndex plus a PointIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Item selects which name string is returned in sname for one girder at one cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer
    
    ''' <summary>
    ''' The lowercase mat differs only in case from Mat elsewhere. Visual Basic identifiers are
    ''' case-insensitive, so this does not alter the signature, the DispId or the vtable slot.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Girder-keyed counterpart of the transverse rebar query, with the same DistBefore and
    ''' DistAfter inputs and the same two scalar outputs.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer
    
    ''' <summary>
    ''' Adds GirderIndex ahead of TendonIndex compared with the section-level tendon name query in
    ''' cBASConcBox, so tendon indices are addressed per girder here.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one tendon of one girder. It takes the same four keys
    ''' as DispId 5.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned in Value for one girder at one cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Same signature as the section value query elsewhere, dispatched here at DispId 8.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Returns X, Y, MatProp, Location and Note for one PointIndex within one girder. The point
    ''' index is scoped by the girder keys passed to DispId 1.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Same signature as the web coordinate query in cBASConcBox, but dispatched at DispId 10 here
    ''' instead of 11.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer
    
    ''' <summary>
    ''' DirectionFlag is an Integer input chosen by the caller. The result comes back as a single
    ''' Double in RebarSpacing, with no material name, unlike DispId 4.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutGirderRebarTransvSpac(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer
    
    ''' <summary>
    ''' Adds the trailing AreaFactor array to the DispId 3 signature. Placing it last keeps the
    ''' earlier members' slots unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' The result interface for cBASConcBox2. Its property returns the query interface, so a caller
''' holding only a result object can still reach the geometry and stress point queries. Its two
''' result functions take the same Name, CutIndex and GirderIndex keys.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("0D58D6EA-99EF-489B-A2D1-91407D384BC6")>  _
Public Interface cBASConcBox2Result
    
    ''' <summary>
    ''' Declared ReadOnly, so only a getter is exposed over COM and callers cannot assign a
    ''' different query object through it.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASConcBox2() As cBASConcBox2
    
    ''' <summary>
    ''' Six Boolean flags and an Integer ResponseType are the inputs. NumberResults and nine ByRef
    ''' arrays are the outputs: LoadCase, StepType and StepNum, then F1, F2, F3, M1, M2 and M3. The
    ''' arrays are meant to be read index by index together.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    
    ''' <summary>
    ''' StressAveraging and PointIndex are ByVal inputs. PointIndex refers to the same per-girder
    ''' point numbering as the stress point queries on the property's interface. Outputs are
    ''' NumberResults and four arrays ending in Stress.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Slab query interface. No member takes a GirderIndex or WebIndex, so every query is keyed by Name
''' and CutIndex, with Point or Tendon indices where needed.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("893B5925-C38B-4453-AB9B-A4130BA8F08B")>  _
Public Interface cBASConcSlab
    
    ''' <summary>
    ''' Returns one Integer through CountPoint for the whole cut. GetSuperCutStressPoint at DispId 7
    ''' takes the same Name and CutIndex plus a PointIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Same output arrays as the girder variants, but the call carries no GirderIndex, so the rebar
    ''' returned belongs to the cut as a whole.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Transverse rebar query without a GirderIndex. It takes the DistBefore and DistAfter inputs
    ''' and returns one material name and one Double.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer
    
    ''' <summary>
    ''' Same signature as the section property query in cBASConcBox, dispatched at DispId 4 in both
    ''' interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for the whole cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Same inputs and outputs as the slab coordinate query in cBASConcBox, at DispId 6 here
    ''' instead of 7.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer
    
    ''' <summary>
    ''' Returns X, Y, MatProp, Location and Note for one PointIndex of the cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Returns BridgeTendon and TendonObj for one TendonIndex. DispId 9 takes the same index with
    ''' an Item selector.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    ''' <summary>
    ''' Item selects which Double is returned for the tendon at TendonIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Extends DispId 2 with the AreaFactor array and is declared last, which preserves earlier
    ''' slots and DispIds.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' Result interface for cBASConcSlab. It exposes the query interface through its property and
''' offers one longitudinal stress function and no force function.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("1C225E66-2E84-49ED-B8A8-951DAC2CDC03")>  _
Public Interface cBASConcSlabResult
    
    ''' <summary>
    ''' Read-only getter returning the slab query interface, matching the property pattern of the
    ''' other result interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASConcSlab() As cBASConcSlab
    
    ''' <summary>
    ''' Takes no StressAveraging or GirderIndex, only Name, CutIndex and PointIndex. It returns
    ''' NumberResults with LoadCase, StepType, StepNum and Stress arrays.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Declares the same twelve members, signatures and DispIds as cBASConcBox2 under its own GUID. A
''' change to one of the three matching interfaces does not propagate to the others, so they must be
''' edited together to stay aligned.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("78178200-3465-413C-9D6B-8CAE0EDE0565")>  _
Public Interface cBASConcSolid
    
    ''' <summary>
    ''' Per-girder point count. Pair it with DispId 9 using identical Name, CutIndex and
    ''' GirderIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Item selects which name string is returned for the girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer
    
    ''' <summary>
    ''' Returns RebarCount and five ByRef arrays for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one girder tendon.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Per-girder stress point lookup returning five outputs for one PointIndex.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer
    
    ''' <summary>
    ''' DirectionFlag input and a single spacing output, as in cBASConcBox2.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutGirderRebarTransvSpac(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer
    
    ''' <summary>
    ''' Appended AreaFactor variant of DispId 3.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' Result interface for cBASConcSolid, with the same two result functions and DispIds as
''' cBASConcBox2Result.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("DB6FCF15-D046-4BC5-88AA-E35480F2EAB2")>  _
Public Interface cBASConcSolidResult
    
    ''' <summary>
    ''' Read-only getter returning the solid query interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASConcSolid() As cBASConcSolid
    
    ''' <summary>
    ''' Same flag inputs and nine output arrays as the other girder force queries.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    
    ''' <summary>
    ''' StressAveraging and PointIndex inputs. Stress results come back per girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Third interface sharing the cBASConcBox2 member layout under its own GUID. Reordering members
''' here would change vtable slots for early-bound clients even if DispIds stayed the same.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("E01C561C-0444-4DF9-8AAA-AF58CB3E96C9")>  _
Public Interface cBASConcTBeam
    
    ''' <summary>
    ''' Per-girder point count paired with DispId 9.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer
    
    ''' <summary>
    ''' Longitudinal rebar arrays for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned in Value for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Web coordinate query at DispId 10, as in the other two matching interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer
    
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutGirderRebarTransvSpac(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer
    
    ''' <summary>
    ''' Appended AreaFactor variant, kept last.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' Result interface for cBASConcTBeam, with the same shape as the other girder-based concrete
''' result interfaces.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("03E1994F-4CE3-4285-BD63-051B84BED640")>  _
Public Interface cBASConcTBeamResult
    
    ''' <summary>
    ''' Read-only getter returning the T-beam query interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASConcTBeam() As cBASConcTBeam
    
    ''' <summary>
    ''' Forces per girder with the same flag and array layout.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    
    ''' <summary>
    ''' Longitudinal stress per girder and point.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
End Interface

''' <summary>
''' Precast query interface. The point count and both stress point lookups take an extra GirderPart
''' key after GirderIndex, so all three must be called with the same GirderPart for the point
''' indices to correspond.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("545F6F65-9BF0-4CAD-B201-CF7C531505C6")>  _
Public Interface cBASPrecastComp
    
    ''' <summary>
    ''' Returns the point count for one GirderPart of one girder, not for the whole girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Item selects which name string is returned in SName for the girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
    
    ''' <summary>
    ''' Returns RebarCount and five ByRef arrays for one girder. GirderPart plays no role here.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Returns one material name and one Double for the girder from the DistBefore and DistAfter
    ''' inputs.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransv As Double) As Integer
    
    ''' <summary>
    ''' Returns the two tendon name strings for one TendonIndex of one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer
    
    ''' <summary>
    ''' Item selects the Double for one girder tendon.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Section-wide value query at DispId 8.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Returns only X, Y and MatProp for a point. The variant at DispId 10 takes identical inputs
    ''' and adds Location and Note, so use that one when those outputs are needed.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String) As Integer
    
    ''' <summary>
    ''' Extends DispId 9 with Location and Note outputs. It sits at a new DispId, and DispId 9 keeps
    ''' its shorter signature.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutStressPointGirder_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Per-girder counterpart of the section property query. It adds GirderIndex before y and
    ''' returns ycg, Area and Inertia as scalars.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutGirderPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal y As Double, ByVal AboveY As Boolean, ByRef ycg As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer
    
    ''' <summary>
    ''' DirectionFlag input with a single RebarSpacing output for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutGirderRebarTransvSpac(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer
    
    ''' <summary>
    ''' Longitudinal rebar query with the appended AreaFactor array.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
End Interface

''' <summary>
''' Result interface for cBASPrecastComp. Besides forces and longitudinal stress, it adds a
''' principal stress query.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("433DD809-574C-4C2D-9E16-73EA16A5FEE7")>  _
Public Interface cBASPrecastCompResult
    
    ''' <summary>
    ''' Read-only getter returning the precast query interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASPrecastComp() As cBASPrecastComp
    
    ''' <summary>
    ''' Same flag inputs and output arrays as the other force queries. The lowercase m1 does not
    ''' affect the signature, because Visual Basic names are case-insensitive.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef m1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    
    ''' <summary>
    ''' Takes GirderPart before StressAveraging, matching the GirderPart key of the precast stress
    ''' point queries.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
    
    ''' <summary>
    ''' ShearFactor is a Double input. Outputs are NumberResults, the LoadCase, StepType and StepNum
    ''' arrays, then SMax, SMin, sangle and an Integer TypeCorresp array.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function BridgeSuperCutPrincStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByVal ShearFactor As Double, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef SMax() As Double, ByRef SMin() As Double, ByRef sangle() As Double, ByRef TypeCorresp() As Integer) As Integer
End Interface

''' <summary>
''' Steel query interface with seventeen members. Some are keyed by cut and girder, while
''' GetCrossDiaphragms and GetGirderLength take no CutIndex, GetSpanGirderNames is keyed by Span,
''' and GetPanelInfo by PanelIndex.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("C7FB0464-2A35-4F9C-8BD8-73CABF06B0E4")>  _
Public Interface cBASSteelIComp
    
    ''' <summary>
    ''' Point count for one GirderPart of one girder. It pairs with DispId 11 using the same keys.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Keyed by Name and GirderIndex only. It returns Count and five ByRef arrays: SpanNumber,
    ''' GirderDist, Side, Skew and DiaphProperty.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetCrossDiaphragms(ByVal Name As String, ByVal GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer
    
    ''' <summary>
    ''' Returns an Integer Span and a Double GirderDistance for one cut and girder. Span has the
    ''' same type as the Span input of GetSpanGirderNames.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetGirderDistance(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer
    
    ''' <summary>
    ''' Keyed by girder only. It returns SpanCount and a Length array.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetGirderLength(ByVal Name As String, ByVal GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer
    
    ''' <summary>
    ''' LoadCase and StepNum are ByVal inputs here, of the same types as the LoadCase and StepNum
    ''' array elements returned by the result functions, so a result row can be passed back in.
    ''' Status is a single Integer.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSlabStatusAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal LoadCase As String, ByVal StepNum As Double, ByRef Status As Integer) As Integer
    
    ''' <summary>
    ''' Keyed by Span rather than CutIndex. Item selects which name string is returned in Value.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSpanGirderNames(ByVal Name As String, ByVal Span As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As String) As Integer
    
    ''' <summary>
    ''' Item selects which name is returned for one girder at one cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
    
    ''' <summary>
    ''' Longitudinal rebar arrays for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Section-wide value query, at DispId 10 in this interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Returns X, Y, MatProp, Location and Note for one point within a GirderPart.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Returns two Doubles, TopAreaRatio and BotAreaRatio, from one call keyed by cut and girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetSuperCutGirderFlangeNetAreaRatios(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef TopAreaRatio As Double, ByRef BotAreaRatio As Double) As Integer
    
    ''' <summary>
    ''' Returns two Integer cut indices and a Double ratio for each of two groups, Dwn and Up. The
    ''' Integer outputs have the same type as the CutIndex input taken by the other members.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13)>  _
    Function GetGirderDiaphragmsCutIndex(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef DwnDiaphCutIndex1 As Integer, ByRef DwnDiaphCutIndex2 As Integer, ByRef DwnDistRatio As Double, ByRef UpDiaphCutIndex1 As Integer, ByRef UpDiaphCutIndex2 As Integer, ByRef UpDistRatio As Double) As Integer
    
    ''' <summary>
    ''' Keyed by Name and CutIndex only. It returns MaxGirderCount and an Integer
    ''' GirderPresenceArray.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(14)>  _
    Function GetSuperCutGirderAvailability(ByVal Name As String, ByVal CutIndex As Integer, ByRef MaxGirderCount As Integer, ByRef GirderPresenceArray() As Integer) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one PanelIndex. No cut or girder key is involved.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(15)>  _
    Function GetPanelInfo(ByVal Name As String, ByVal PanelIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Appended AreaFactor variant of DispId 8, at DispId 16 in this interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(16)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
    
    ''' <summary>
    ''' Returns NumberItems and four arrays: VertLocation, Area, Ixx and Iyy.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(17)>  _
    Function GetLongStiffAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef NumberItems As Integer, ByRef VertLocation() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer
End Interface

''' <summary>
''' Result interface for cBASSteelIComp, with a force query and two longitudinal stress variants.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("70FECA6D-A09D-4A27-8972-BE403AB8E81B")>  _
Public Interface cBASSteelICompResult
    
    ''' <summary>
    ''' Read-only getter returning the steel query interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    ReadOnly Property BASSteelIComp() As cBASSteelIComp
    
    ''' <summary>
    ''' Same flag inputs and nine output arrays as the other force queries.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer
    
    ''' <summary>
    ''' StressInSlab is a ByRef Integer array placed between the ByVal inputs StressAveraging and
    ''' PointIndex. Positional callers must keep that order, and the array can come back changed.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByRef StressInSlab() As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer
    
    ''' <summary>
    ''' Adds a ByVal SlabTStressLimit after StressInSlab and a trailing SlabCracked Integer array
    ''' after Stress. Everything else matches DispId 3.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function BridgeSuperCutLongitStressGirder_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal StressAveraging As Double, ByRef StressInSlab() As Integer, ByVal SlabTStressLimit As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double, ByRef SlabCracked() As Integer) As Integer
End Interface

''' <summary>
''' Second steel query interface. Its first eleven members match cBASSteelIComp in name, signature
''' and DispId. From DispId 12 on they diverge: GetSuperCutGirderRebarLong_1 sits at 13 instead of
''' 16, and GetLongStiffAtGirder at 14 instead of 17.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("F5F41CC9-E339-4EB4-8CC4-997B83CB7483")>  _
Public Interface cBASSteelUComp
    
    ''' <summary>
    ''' Point count for one GirderPart, paired with DispId 11.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(1)>  _
    Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByRef CountPoint As Integer) As Integer
    
    ''' <summary>
    ''' Cross-diaphragm arrays keyed by Name and GirderIndex, without a cut index.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(2)>  _
    Function GetCrossDiaphragms(ByVal Name As String, ByVal GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer
    
    ''' <summary>
    ''' Returns Span and GirderDistance for one cut and girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(3)>  _
    Function GetGirderDistance(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer
    
    ''' <summary>
    ''' Returns SpanCount and the Length array for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(4)>  _
    Function GetGirderLength(ByVal Name As String, ByVal GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer
    
    ''' <summary>
    ''' LoadCase and StepNum inputs, with a single Status output.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(5)>  _
    Function GetSlabStatusAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal LoadCase As String, ByVal StepNum As Double, ByRef Status As Integer) As Integer
    
    ''' <summary>
    ''' Item selects the name for one girder in one Span.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(6)>  _
    Function GetSpanGirderNames(ByVal Name As String, ByVal Span As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As String) As Integer
    
    ''' <summary>
    ''' Item selects the name for one girder at one cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(7)>  _
    Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef SName As String) As Integer
    
    ''' <summary>
    ''' Longitudinal rebar arrays for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(8)>  _
    Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned for one girder.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(9)>  _
    Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Section-wide value query at DispId 10.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(10)>  _
    Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Returns five outputs for one point within a GirderPart.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(11)>  _
    Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal GirderPart As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer
    
    ''' <summary>
    ''' Item selects the Double returned in Value for one girder at one cut.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(12)>  _
    Function GetTopFlangeInfo(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer
    
    ''' <summary>
    ''' Appended AreaFactor variant of DispId 8.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(13)>  _
    Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer
    
    ''' <summary>
    ''' Same signature as DispId 17 of cBASSteelIComp, dispatched here at DispId 14.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(14)>  _
    Function GetLongStiffAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef NumberItems As Integer, ByRef VertLocation() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer
    
    ''' <summary>
    ''' Returns NumberItems and five arrays: HorizLocation, yCG, Area, Ixx and Iyy. This differs
    ''' from DispId 14, which returns a VertLocation array and no yCG.
    ''' </summary>
    <System.Runtime.InteropServices.DispIdAttribute(15)>  _
    Function GetLongStiffBotFlangeAtGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef NumberItems As Integer, ByRef HorizLocation() As Double, ByRef yCG() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer
End Interface
