Imports System.Runtime.InteropServices

''' <summary>
''' Eurocode box-girder flexure capacity parameters. The Guid is the COM interface ID that clients
''' bind to. A published COM interface must not change, so any change to its members needs a new
''' interface and a new Guid.
''' </summary>
<Guid("26EE7EC1-F4A2-4AD3-8017-61EB67319DBC")> _
Public Interface cBDRS_EUROCODE_CBoxFlex


    ''' <summary>
    ''' Declaration order fixes each method's vtable slot for early-bound clients, and DispId fixes
    ''' it for late-bound ones. Keep both unchanged when editing.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' This is DispId 2 here, but SetCapacityParam is DispId 3 in the shear and demand interfaces.
    ''' A late-bound caller must look up IDs per interface, not reuse them.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Shear interfaces expose string-valued capacity parameters as well as numeric ones.
''' </summary>
<Guid("0D043504-21BF-48A8-97F6-0148F9C8326D")> _
Public Interface cBDRS_EUROCODE_CBoxShr


    ''' <summary>
    ''' Value is ByRef, so COM passes a pointer to the caller's double and the result is written
    ''' into the caller's own variable, while the Int32 return value travels separately.
    ''' GetCapacityParam holds DispId 1 in every interface of this file, so that one ID stays fixed
    ''' even where the later IDs shift.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' A String passed ByRef through COM is marshalled as an in/out BSTR, so Value may be replaced
    ''' by the callee.
    ''' </summary>
    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    ''' <summary>
    ''' Because the string getter sits at DispId 2, the numeric setter moves to 3 and the string
    ''' setter to 4.
    ''' </summary>
    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' Value is ByVal here, so the BSTR goes in only, and nothing the callee does to it reaches the
    ''' caller. It takes the same RequestName and Item arguments as GetCapacityParamString at DispId
    ''' 2.
    ''' </summary>
    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
''' <summary>
''' Same two members as cBDRS_EUROCODE_CBoxFlex, but the distinct Guid makes it a separate COM
''' interface. A QueryInterface for this IID succeeds only on objects that implement this type, and
''' the two cannot be cast to each other.
''' </summary>
<Guid("0C71F49E-B6FF-49CA-BA8F-E5A9C67185BE")> _
Public Interface cBDRS_EUROCODE_CBoxStr


    ''' <summary>
    ''' With no InterfaceType attribute, interop exposes these interfaces as dual by default.
    ''' Early-bound callers reach this method through its vtable slot, and late-bound ones reach it
    ''' through DispId 1.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' Value is ByVal, so it travels one way only, and the Int32 result is the only thing the
    ''' callee hands back from this call.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Each section type has separate interfaces for crack, flexure, shear and stress checks. Only the
''' shear ones add string methods.
''' </summary>
<Guid("BC22B686-D3C0-4923-A584-D70734C291CD")> _
Public Interface cBDRS_EUROCODE_ConTBeamCrack


    ''' <summary>
    ''' Item is Int32, which COM sees as a 32-bit long. An early-bound VB6 or VBA caller declares it
    ''' as Long, because Integer in those languages is only 16 bits.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' Declared second, so in the dual vtable it follows GetCapacityParam after the IUnknown and
    ''' IDispatch entries. Swapping the two declarations would send early-bound calls to the wrong
    ''' method.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Each interface in this file without shear or demand members has exactly these two members, the
''' getter at DispId 1 and the setter at DispId 2.
''' </summary>
<Guid("360055CD-BD61-4868-97C8-540405D34976")> _
Public Interface cBDRS_EUROCODE_ConTBeamFlex


    ''' <summary>
    ''' An early-bound VBA caller must pass a variable declared as Double for Value, because a ByRef
    ''' argument of another type fails the compile-time type check.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' The setter's Value is a plain Double, so a caller holding a Single or Integer can pass it
    ''' here directly and let it widen. Only the ByRef getter needs an exact Double variable.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' T-beam shear uses the same four-method layout as the box-girder shear interface. The string
''' getter and string setter sit at DispIds 2 and 4, on either side of the numeric setter at 3.
''' </summary>
<Guid("DB01DF1B-4384-4B50-A5D5-BDD589168909")> _
Public Interface cBDRS_EUROCODE_ConTBeamShr


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' Same argument shape as GetCapacityParam, except that Value is a String. Text parameters are
    ''' read through this method because the numeric getter's Value is typed Double.
    ''' </summary>
    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
''' <summary>
''' Stress interfaces here carry no string or demand members, only the numeric getter and setter.
''' </summary>
<Guid("F10F31E9-6419-4DD5-92C7-C706FDD80432")> _
Public Interface cBDRS_EUROCODE_ConTBeamStr


    ''' <summary>
    ''' RequestName comes first in every method of this file, so a positional late-bound call always
    ''' starts with it.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Crack checks for concrete slabs. Like the other three crack interfaces in this file, this one
''' offers numeric capacity parameters only.
''' </summary>
<Guid("DA8D9482-9A90-47A4-93BC-3273FA71C206")> _
Public Interface cBDRS_EUROCODE_ConcSlabCrack


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("DEC952FB-BD74-404D-950B-96A28406CB84")> _
Public Interface cBDRS_EUROCODE_ConcSlabFlex


    ''' <summary>
    ''' An early-bound client calls this through its own interface pointer. Having the same member
    ''' names as the crack or stress interfaces does not let one pointer stand in for another.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' All five shear interfaces in this file share the DispId 1 to 4 layout, so one late-bound routine
''' can call any of them. Their Guids differ, so each interface must be obtained separately.
''' </summary>
<Guid("6C9B4952-4DA1-4193-B056-39F23BE7BE65")> _
Public Interface cBDRS_EUROCODE_ConcSlabShr


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
<Guid("AFA27A77-053B-47DC-9202-21AC49D6442F")> _
Public Interface cBDRS_EUROCODE_ConcSlabStr


    ''' <summary>
    ''' The slab set runs crack, flexure, shear and stress, and only the shear member breaks the
    ''' two-method pattern.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("46854B31-F1FA-49EA-80AC-15F0824045E7")> _
Public Interface cBDRS_EUROCODE_ConcSolidCrack


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("DDFDA717-3142-4EBB-991B-A4847A608D51")> _
Public Interface cBDRS_EUROCODE_ConcSolidFlex


    ''' <summary>
    ''' The numeric getter has the same signature in the solid-section set as in the other concrete
    ''' sets.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("22B20D9F-86E2-46F8-9A43-3E9E4F8570EB")> _
Public Interface cBDRS_EUROCODE_ConcSolidShr


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' The string getter of the solid-section shear interface. Value comes back as a BSTR that the
    ''' callee may replace.
    ''' </summary>
    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
<Guid("84BDAB9A-B343-4B26-9786-4306BD47E262")> _
Public Interface cBDRS_EUROCODE_ConcSolidStr


    ''' <summary>
    ''' Solid-section stress uses the capacity-only layout, like the slab and T-beam stress
    ''' interfaces.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' The prestressed composite set mirrors the concrete sets, with crack, flexure, shear and stress
''' each having its own interface and Guid.
''' </summary>
<Guid("58EF6A9D-FF7C-4FF6-92AB-E1F4415C6B92")> _
Public Interface cBDRS_EUROCODE_PCCompCrack


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("9E686D76-A948-43B1-820F-1F5CA885C6F7")> _
Public Interface cBDRS_EUROCODE_PCCompFlex


    ''' <summary>
    ''' The flexure getter for prestressed composite sections uses the same DispId and argument list
    ''' as the other flexure interfaces.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("363237BD-5BFF-4B71-AE37-3378EF5654CE")> _
Public Interface cBDRS_EUROCODE_PCCompShr


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As String) As Int32

    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' The string setter of the prestressed composite shear interface. It ends the four-member
    ''' shear layout at DispId 4.
    ''' </summary>
    <DispId(4)> _
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As String) As Int32

End Interface
<Guid("0FBF1038-0BB1-4CDB-8F23-C4B78A60113E")> _
Public Interface cBDRS_EUROCODE_PCCompStr


    ''' <summary>
    ''' Prestressed stress is capacity-only, with the getter at 1 and the setter at 2.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Besides the NonStgd steel interface below, this is the only interface in this file that carries
''' demand parameters as well as capacity ones.
''' </summary>
<Guid("AD9C8EE0-7357-47EF-AF9C-3B39BE73C5FF")> _
Public Interface cBDRS_EUROCODE_SICmpCnstNS


    ''' <summary>
    ''' The capacity getter keeps DispId 1 even though this interface adds demand members. Only the
    ''' IDs after it move.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' DemandName picks a demand within the request, and Item picks the value inside that demand.
    ''' Capacity methods take no DemandName.
    ''' </summary>
    <DispId(2)> _
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' GetDemandParam takes DispId 2, so SetCapacityParam is 3 here, and the demand setter follows
    ''' it at 4.
    ''' </summary>
    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' Arguments run RequestName, DemandName, Item, Value, so a positional late-bound call must put
    ''' DemandName second. Value is ByVal, so nothing comes back through it.
    ''' </summary>
    <DispId(4)> _
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' This is the sibling of SICmpCnstNS with capacity members only. A caller that needs demand values
''' must obtain the NS interface instead.
''' </summary>
<Guid("9F0A9800-344C-4745-A34E-0F2E670ABDF8")> _
Public Interface cBDRS_EUROCODE_SICmpCnstr


    ''' <summary>
    ''' Here GetCapacityParam is followed directly by SetCapacityParam, which sits at DispId 2
    ''' rather than the 3 it has in SICmpCnstNS.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' The service, service-rebar and ultimate interfaces in this group each keep the plain two-member
''' layout.
''' </summary>
<Guid("8E8952E3-09C5-4608-90CE-7A242703E72B")> _
Public Interface cBDRS_EUROCODE_SICompServ


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("95A02436-C569-4E0C-B96A-CFC0B193EFA3")> _
Public Interface cBDRS_EUROCODE_SICompSrvRb


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("88A63A75-1C44-4298-B740-87B3133F7CCA")> _
Public Interface cBDRS_EUROCODE_SICompUlt


    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Steel U-section composite checks for Eurocode. Unlike the IRC2010 set, these have no Rebar or
''' I-section interfaces, only construction, service and ultimate ones.
''' </summary>
<Guid("BAC6AF5A-9CE8-4D3F-96A0-0648D03710F1")> _
Public Interface cBDRS_EUROCODE_SteelUCompConstructibility


    ''' <summary>
    ''' The U-section construction getter takes no DemandName, so demand values are reachable only
    ''' through the NonStgd interface.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
''' <summary>
''' Same DispId layout as cBDRS_EUROCODE_SICmpCnstNS: capacity get 1, demand get 2, capacity set 3,
''' demand set 4.
''' </summary>
<Guid("0D9A2053-7760-4290-875D-6F6BC923A34A")> _
Public Interface cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd


    ''' <summary>
    ''' The getter keeps DispId 1 next to the demand members, matching SICmpCnstNS.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' DemandName and Item together address one demand value. A caller that passes only Item cannot
    ''' reach this method.
    ''' </summary>
    <DispId(2)> _
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' A client bound early to this interface and to a capacity-only one finds SetCapacityParam in
    ''' different vtable slots, third here and second there.
    ''' </summary>
    <DispId(3)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

    ''' <summary>
    ''' Value is ByVal, so a demand value only goes in, and the Int32 return is the call's only
    ''' output.
    ''' </summary>
    <DispId(4)> _
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("3ACA9B40-E3AB-4D90-9662-6651EC043AEA")> _
Public Interface cBDRS_EUROCODE_SteelUCompService


    ''' <summary>
    ''' The U-section service interface is capacity-only, with the getter at 1 and the setter at 2.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("E8F1E165-7C4A-47E4-BE25-86BBDC5121A7")> _
Public Interface cBDRS_EUROCODE_SteelUCompServiceRebar


    ''' <summary>
    ''' The service-rebar interface has the same two numeric members, under its own Guid.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
<Guid("49A63C53-6580-43C8-9958-A4F6C8C7CA66")> _
Public Interface cBDRS_EUROCODE_SteelUCompUltimate


    ''' <summary>
    ''' The getter for U-section ultimate checks. Value is ByRef, so the caller's Double receives
    ''' the result.
    ''' </summary>
    <DispId(1)> _
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByRef Value As Double) As Int32

    ''' <summary>
    ''' The last interface in this file, and like the other capacity-only ones it ends with the
    ''' setter at DispId 2.
    ''' </summary>
    <DispId(2)> _
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Int32, _
        ByVal Value As Double) As Int32

End Interface
