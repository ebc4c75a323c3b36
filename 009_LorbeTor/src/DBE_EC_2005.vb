' Declares the COM contracts through which outside code reads and writes parameters of checks. Two
' root interfaces, cBDRS_EUROCODE and cBDRS_CAN_CSA_S6_06, expose read-only properties that each
' hand back one child interface, plus check-type and live-load functions keyed by RequestName.
' Every child has only paired Get/Set functions: a Get writes its result into a ByRef Value and
' returns a separate Integer, and the matching Set takes the value ByVal. Capacity parameters are
' addressed by RequestName and Item, and demand parameters also by DemandName; some children add
' String variants. Control runs from a root property to a child and then into its Get/Set calls,
' and each Guid and DispId is the identity COM clients bind to.
Option Strict Off
Option Explicit On

''' <summary>
''' COM root of the EUROCODE set. Each read-only property returns one child interface, while the
''' functions at DispIds 7, 8, 12 and 13 act on the root itself, with RequestName as key. The Guid
''' is the interface identity and each DispId is the number a late-bound client invokes, so neither
''' may change or be reused. Related members are not contiguous: the Crack properties sit at 24 to
''' 26, apart from their Flexure siblings at 1, 4 and 9. A new member therefore takes the next free
''' id, 39, not a slot beside its relatives.
''' </summary>
<System.Runtime.InteropServices.Guid("16dfd91a-aa0c-46dc-bf4b-9744a7c0829b")> Public Interface cBDRS_EUROCODE
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As cBDRS_EUROCODE_CBoxFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxShear() As cBDRS_EUROCODE_CBoxShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxStress() As cBDRS_EUROCODE_CBoxStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBox2Flexure() As cBDRS_EUROCODE_CBox2Flex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(5)> ReadOnly Property ConcBox2Shear() As cBDRS_EUROCODE_CBox2Shr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(6)> ReadOnly Property ConcBox2Stress() As cBDRS_EUROCODE_CBox2Str
''' <summary>
''' Reads the check type for RequestName. The code comes back through the ByRef CheckType argument,
''' and the function result is a separate Integer, so callers must look at both. The meaning of
''' either number is set by the implementing class. From early-bound VB code CheckType must be a
''' variable: if an expression is passed, VB hands over a temporary, and the value written into it
''' is discarded.
''' </summary>
<System.Runtime.InteropServices.DispId(7)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
''' <summary>
''' Reads one live-load distribution value for RequestName, chosen by Item, into the ByRef Value.
''' Like GetCheckType it sits on the root, so no property hop to a child is needed first. Its
''' argument list matches SetLiveLoadDistrib except for ByRef versus ByVal, so one set of keys
''' addresses both directions.
''' </summary>
<System.Runtime.InteropServices.DispId(8)> Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(9)> ReadOnly Property PrecastCompFlexure() As cBDRS_EUROCODE_PCCompFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(10)> ReadOnly Property PrecastCompShear() As cBDRS_EUROCODE_PCCompShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(11)> ReadOnly Property PrecastCompStress() As cBDRS_EUROCODE_PCCompStr
''' <summary>
''' Writes the check type for RequestName. CheckType goes ByVal, so only the Integer result comes
''' back, and GetCheckType is the call that reads the value through this interface. Under Option
''' Strict Off, code in this project may pass a Double here, and VB converts it with banker's
''' rounding: 2.6 arrives as 3, 2.5 as 2 and 3.5 as 4.
''' </summary>
<System.Runtime.InteropServices.DispId(12)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
''' <summary>
''' Writes the live-load distribution value picked by RequestName and Item. Item is Integer, so
''' under Option Strict Off a Double index such as 1.5 is rounded to 2 before the call rather than
''' rejected. Keep indices integral so they address the intended entry.
''' </summary>
<System.Runtime.InteropServices.DispId(13)> Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(14)> ReadOnly Property SteelICompConstruct() As cBDRS_EUROCODE_SICmpCnstr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(15)> ReadOnly Property SteelICompConstructNonStgd() As cBDRS_EUROCODE_SICmpCnstNS
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(16)> ReadOnly Property SteelICompRebar() As cBDRS_EUROCODE_SICompSrvRb
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(17)> ReadOnly Property SteelICompService() As cBDRS_EUROCODE_SICompServ
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(18)> ReadOnly Property SteelICompStrength() As cBDRS_EUROCODE_SICompUlt
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(19)> ReadOnly Property SteelUCompConstruct() As cBDRS_EUROCODE_SteelUCompConstructibility
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(20)> ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(21)> ReadOnly Property SteelUCompRebar() As cBDRS_EUROCODE_SteelUCompServiceRebar
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(22)> ReadOnly Property SteelUCompService() As cBDRS_EUROCODE_SteelUCompService
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(23)> ReadOnly Property SteelUCompStrength() As cBDRS_EUROCODE_SteelUCompUltimate
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(24)> ReadOnly Property ConcBoxCrack() As cBDRS_EUROCODE_CBoxCrack
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(25)> ReadOnly Property ConcBox2Crack() As cBDRS_EUROCODE_CBox2Crack
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(26)> ReadOnly Property PrecastCompCrack() As cBDRS_EUROCODE_PCCompCrack
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(27)> ReadOnly Property ConcTBeamFlexure() As cBDRS_EUROCODE_ConTBeamFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(28)> ReadOnly Property ConcTBeamShear() As cBDRS_EUROCODE_ConTBeamShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(29)> ReadOnly Property ConcTBeamStress() As cBDRS_EUROCODE_ConTBeamStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(30)> ReadOnly Property ConcTBeamCrack() As cBDRS_EUROCODE_ConTBeamCrack
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(31)> ReadOnly Property ConcSlabFlexure() As cBDRS_EUROCODE_ConcSlabFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(32)> ReadOnly Property ConcSlabShear() As cBDRS_EUROCODE_ConcSlabShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(33)> ReadOnly Property ConcSlabStress() As cBDRS_EUROCODE_ConcSlabStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(34)> ReadOnly Property ConcSlabCrack() As cBDRS_EUROCODE_ConcSlabCrack
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(35)> ReadOnly Property ConcSolidFlexure() As cBDRS_EUROCODE_ConcSolidFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(36)> ReadOnly Property ConcSolidShear() As cBDRS_EUROCODE_ConcSolidShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(37)> ReadOnly Property ConcSolidStress() As cBDRS_EUROCODE_ConcSolidStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(38)> ReadOnly Property ConcSolidCrack() As cBDRS_EUROCODE_ConcSolidCrack
End Interface
''' <summary>
''' Child returned by ConcBox2Flexure, DispId 4, on cBDRS_CAN_CSA_S6_06. It has the smallest shape
''' in this file: one Get/Set pair on Double capacity parameters keyed by RequestName and Item, at
''' DispIds 1 and 2. Many interfaces below repeat this shape under their own Guid. They remain
''' separate types, so an object behind one does not satisfy another unless its class implements
''' both.
''' </summary>
<System.Runtime.InteropServices.Guid("7430459b-7c7b-44d2-ab9f-bb2fb72c6bad")> Public Interface cBDRS_CANCSAS606_CBox2Flex
''' <summary>
''' Fills the ByRef Value with the capacity parameter at Item of RequestName, and returns an Integer
''' result kept apart from the value. Declaring Value ByRef is what lets COM marshal it back to the
''' caller as an output.
''' </summary>
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Stores Value under the same RequestName and Item keys that GetCapacityParam reads. The two
''' signatures keep their arguments in the same order, so one key pair serves both calls.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Shear. Besides the Double pair it has GetCapacityParamString and
''' SetCapacityParamString, and the ids interleave: Double getter 1, String getter 2, Double setter
''' 3, String setter 4. A client that hard-codes ids from the two-member shape, where
''' SetCapacityParam is 2, would reach GetCapacityParamString here instead.
''' </summary>
<System.Runtime.InteropServices.Guid("c7f001dc-652a-4486-9357-20db242eada5")> Public Interface cBDRS_CANCSAS606_CBox2Shr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Returns a text-valued capacity parameter through the ByRef String, which COM carries as a BSTR.
''' A text parameter cannot travel through the Double pair, so this interface needs both pairs.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
''' <summary>
''' Writes a text capacity parameter. The String goes ByVal, so changes the callee makes to it do
''' not flow back to the caller; only the Integer result returns.
''' </summary>
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Stress, DispId 6, with the two-member Double shape. Its Guid, not its
''' shape, is what tells it apart from cBDRS_CANCSAS606_CBox2Flex above.
''' </summary>
<System.Runtime.InteropServices.Guid("fc3b428b-dc26-4a7a-a6a9-cfc8b55e65c8")> Public Interface cBDRS_CANCSAS606_CBox2Str
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBoxFlexure, DispId 1, the first property of cBDRS_CAN_CSA_S6_06. A caller
''' reaches its GetCapacityParam by reading that property and then invoking DispId 1 on the object
''' returned.
''' </summary>
<System.Runtime.InteropServices.Guid("6df1b29a-a108-4ba1-a74f-1351d2f96173")> Public Interface cBDRS_CANCSAS606_CBoxFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBoxShear. It has the same four-member layout as cBDRS_CANCSAS606_CBox2Shr,
''' including the interleaved ids that put SetCapacityParam at 3 rather than 2.
''' </summary>
<System.Runtime.InteropServices.Guid("2bec8e2d-67bb-4ec4-aec6-2d149be28e84")> Public Interface cBDRS_CANCSAS606_CBoxShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
''' <summary>
''' Child returned by ConcBoxStress. The declaration order, Get before Set, fixes the vtable slots
''' that early-bound clients compile against. Swapping the two lines would send existing calls to
''' the wrong method even with the DispIds left unchanged.
''' </summary>
<System.Runtime.InteropServices.Guid("9c9e5fcb-e216-4414-9eed-b881010a0044")> Public Interface cBDRS_CANCSAS606_CBoxStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by PrecastCompFlexure, DispId 9 on cBDRS_CAN_CSA_S6_06. It has the two-member
''' Double shape shared with the box flexure and stress children.
''' </summary>
<System.Runtime.InteropServices.Guid("e2547637-2b65-4497-ad52-9548df25a467")> Public Interface cBDRS_CANCSAS606_PCCompFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by PrecastCompShear, DispId 10. Of the three precast children reached from
''' cBDRS_CAN_CSA_S6_06, only this one has the String pair, so text parameters for precast requests
''' go through this object.
''' </summary>
<System.Runtime.InteropServices.Guid("7038bdf9-7af1-4634-b4dd-080ef6c34ae5")> Public Interface cBDRS_CANCSAS606_PCCompShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
''' <summary>
''' Child returned by PrecastCompStress, DispId 11. It has the Double capacity pair only, so a text
''' parameter cannot be set through it.
''' </summary>
<System.Runtime.InteropServices.Guid("1faea2a7-9279-48f7-9968-6f53c4d07c25")> Public Interface cBDRS_CANCSAS606_PCCompStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Root COM interface with 21 members. It uses the same member names and ids as cBDRS_EUROCODE for
''' DispIds 1 to 15, though its child types are its own. It has no rebar properties, so from 16 on
''' the same names carry different ids: SteelICompService is 16 here and 17 there, and
''' SteelUCompStrength is 21 here and 23 there. Ids fetched from one root must not be reused on the
''' other. The steel children mix the prefixes cBDRS_CSAS606_ and cBDRS_CANCSA_S6_06_; these are
''' separate types.
''' </summary>
<System.Runtime.InteropServices.Guid("e6180d5e-7fb2-404f-b144-52a09e1c328c")> Public Interface cBDRS_CAN_CSA_S6_06
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As cBDRS_CANCSAS606_CBoxFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxShear() As cBDRS_CANCSAS606_CBoxShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxStress() As cBDRS_CANCSAS606_CBoxStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBox2Flexure() As cBDRS_CANCSAS606_CBox2Flex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(5)> ReadOnly Property ConcBox2Shear() As cBDRS_CANCSAS606_CBox2Shr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(6)> ReadOnly Property ConcBox2Stress() As cBDRS_CANCSAS606_CBox2Str
''' <summary>
''' Same name and DispId 7 as on cBDRS_EUROCODE, so a late-bound client can call GetCheckType on
''' either root by name. The CheckType written back is interpreted by the class behind this root.
''' </summary>
<System.Runtime.InteropServices.DispId(7)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
''' <summary>
''' Live-load distribution getter, DispId 8 on both roots. Value is passed ByRef, so a variable
''' passed in keeps its old content only if the implementation does not write to it.
''' </summary>
<System.Runtime.InteropServices.DispId(8)> Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(9)> ReadOnly Property PrecastCompFlexure() As cBDRS_CANCSAS606_PCCompFlex
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(10)> ReadOnly Property PrecastCompShear() As cBDRS_CANCSAS606_PCCompShr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(11)> ReadOnly Property PrecastCompStress() As cBDRS_CANCSAS606_PCCompStr
''' <summary>
''' Check-type setter at DispId 12, as on cBDRS_EUROCODE. The root has no property for the check
''' type, so both reading and writing go through this pair of functions.
''' </summary>
<System.Runtime.InteropServices.DispId(12)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
''' <summary>
''' Parameter names count as well as ids. A late-bound caller that passes named arguments, such as
''' Item:=2, has them resolved by name, so renaming RequestName, Item or Value breaks that caller
''' even though ids and types stay the same.
''' </summary>
<System.Runtime.InteropServices.DispId(13)> Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(14)> ReadOnly Property SteelICompConstruct() As cBDRS_CSAS606_SICompCnstr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(15)> ReadOnly Property SteelICompConstructNonStgd() As cBDRS_CSAS606_SICompCnstNS
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(16)> ReadOnly Property SteelICompService() As cBDRS_CSAS606_SICompServ
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(17)> ReadOnly Property SteelICompStrength() As cBDRS_CSAS606_SICompStr
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(18)> ReadOnly Property SteelUCompConstruct() As cBDRS_CANCSA_S6_06_SteelUCompConstructibility
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(19)> ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(20)> ReadOnly Property SteelUCompService() As cBDRS_CANCSA_S6_06_SteelUCompService
'''<summary>Access to object on com interface</summary>
<System.Runtime.InteropServices.DispId(21)> ReadOnly Property SteelUCompStrength() As cBDRS_CANCSA_S6_06_SteelUCompStrength
End Interface
''' <summary>
''' Child returned by SteelUCompConstruct, DispId 18 on cBDRS_CAN_CSA_S6_06. It has the two-member
''' Double capacity shape.
''' </summary>
<System.Runtime.InteropServices.Guid("d4bc164e-0309-4671-afa7-fedce9504dad")> Public Interface cBDRS_CANCSA_S6_06_SteelUCompConstructibility
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelUCompConstructNonStgd, DispId 19. Besides the capacity pair it has demand
''' accessors that take a DemandName between RequestName and Item, so a demand value is addressed by
''' three keys. The ids run GetCapacityParam 1, GetDemandParam 2, SetCapacityParam 3, SetDemandParam
''' 4.
''' </summary>
<System.Runtime.InteropServices.Guid("96e13387-9714-4802-90b8-a31bec8cec76")> Public Interface cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Reads a demand value into the ByRef Value. A call has the form GetDemandParam(req, dem, i, v):
''' it fills v and returns the Integer result. Which DemandName strings are accepted is decided by
''' the implementing class.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
''' <summary>
''' Writes a demand value under RequestName, DemandName and Item. The keys keep the same positions
''' as in GetDemandParam, so the getter and setter address the same entry with the same three keys.
''' </summary>
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelUCompService, DispId 20 here; the EUROCODE root gives that property the
''' id 22.
''' </summary>
<System.Runtime.InteropServices.Guid("a6aacef5-48be-409a-a444-31465f71b7ff")> Public Interface cBDRS_CANCSA_S6_06_SteelUCompService
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelUCompStrength, DispId 21, the highest id on cBDRS_CAN_CSA_S6_06.
''' </summary>
<System.Runtime.InteropServices.Guid("90423b0c-31b0-465d-a8e5-32fdee8d1629")> Public Interface cBDRS_CANCSA_S6_06_SteelUCompStrength
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelICompStrength, DispId 17. Its Guid differs from that of
''' cBDRS_CANCSA_S6_06_SteelUCompStrength, so the two strength objects are distinct COM types
''' despite identical members.
''' </summary>
<System.Runtime.InteropServices.Guid("8f414d6d-dc43-4d71-8885-fd63ebc8994e")> Public Interface cBDRS_CSAS606_SICompStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelICompConstruct, DispId 14, the first steel property on
''' cBDRS_CAN_CSA_S6_06.
''' </summary>
<System.Runtime.InteropServices.Guid("cba17675-3aff-4c92-82ed-0f6fac8bfce4")> Public Interface cBDRS_CSAS606_SICompCnstr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelICompConstructNonStgd, DispId 15. Like its SteelU counterpart it carries
''' the demand pair keyed additionally by DemandName, with the same interleaved ids 1 to 4.
''' </summary>
<System.Runtime.InteropServices.Guid("aebd65ab-c8a9-403d-a02f-05e725639a08")> Public Interface cBDRS_CSAS606_SICompCnstNS
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Reads a demand value into the ByRef Value. DemandName precedes Item, so a positional caller
''' supplies three keys before the output variable.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by SteelICompService, DispId 16. This is the id at which the two roots begin to
''' diverge.
''' </summary>
<System.Runtime.InteropServices.Guid("38ec9788-77f1-4e12-b584-d1a73185ec1b")> Public Interface cBDRS_CSAS606_SICompServ
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The AA_L_07 interfaces from here on use one of two shapes: the capacity pair alone, or capacity
''' plus demand as in cBDRS_AA_L_07_SUCompConstNS.
''' </summary>
<System.Runtime.InteropServices.Guid("bd1a86f0-1d19-417a-a7d7-ed7e96cb8f9a")> Public Interface cBDRS_AA_L_07_SUCompStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member shape. Its Guid must stay unique among the compiled interfaces, since COM finds an
''' interface by Guid alone.
''' </summary>
<System.Runtime.InteropServices.Guid("f236485e-11d3-4980-a8f8-5317eaf357d7")> Public Interface cBDRS_AA_L_07_SUCompConstr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The only AA_L_07 interface with GetDemandParam and SetDemandParam, at DispIds 2 and 4. Its
''' capacity setter therefore sits at 3, not 2.
''' </summary>
<System.Runtime.InteropServices.Guid("120ed5d6-fe33-4e09-8c0b-26c6493d74e8")> Public Interface cBDRS_AA_L_07_SUCompConstNS
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member capacity shape, keyed by RequestName and Item like the others.
''' </summary>
<System.Runtime.InteropServices.Guid("39903aa2-ca45-417f-8261-e7cf0a01b980")> Public Interface cBDRS_AA_L_07_SUCompServ
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' This interface and the four after it, through cBDRS_AA_L_07_SINCompStrRt, all have the
''' two-member shape and differ only in name and Guid.
''' </summary>
<System.Runtime.InteropServices.Guid("334b632c-4625-40f9-9712-15debb2f4f22")> Public Interface cBDRS_AA_L_07_SICompServRt
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("7f7641b1-ba77-422e-925b-217e4cce072b")> Public Interface cBDRS_AA_L_07_SICompStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member capacity shape; Get at DispId 1, Set at 2.
''' </summary>
<System.Runtime.InteropServices.Guid("cb7cb95c-28fa-4f0a-ad00-67bda1c0839b")> Public Interface cBDRS_AA_L_07_SICompStrRt
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member capacity shape; Get at DispId 1, Set at 2.
''' </summary>
<System.Runtime.InteropServices.Guid("60cc24e2-2b2b-4df8-937a-5a0158e23b0b")> Public Interface cBDRS_AA_L_07_SINCompServRt
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member capacity shape. Its Guid is repeated by two declarations inside the #If False block
''' below.
''' </summary>
<System.Runtime.InteropServices.Guid("f26f50e7-6a2d-43d7-92e2-f240b1eb67b7")> Public Interface cBDRS_AA_L_07_SINCompStrRt
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' First of the AA_S_02 box interfaces, with the capacity pair only. Prin and Stress below add
''' demand accessors, and Shear adds the String pair.
''' </summary>
<System.Runtime.InteropServices.Guid("b1bdadc5-0da5-4b98-bb9c-9ff316342f4e")> Public Interface cBDRS_AA_S_02_CBoxFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Capacity plus demand layout. A demand value needs RequestName, DemandName and Item, and the
''' setter for capacity is at DispId 3.
''' </summary>
<System.Runtime.InteropServices.Guid("e2cacb79-c40d-48cd-9ba1-5415de5fa6ae")> Public Interface cBDRS_AA_S_02_CBoxPrin
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Four-member layout with String variants at DispIds 2 and 4, the same ordering as the other Shear
''' children.
''' </summary>
<System.Runtime.InteropServices.Guid("7d108a54-997e-4d0c-9176-8dd92c1cd765")> Public Interface cBDRS_AA_S_02_CBoxShear
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
''' <summary>
''' Capacity plus demand layout, matching cBDRS_AA_S_02_CBoxPrin member for member, but with its own
''' Guid.
''' </summary>
<System.Runtime.InteropServices.Guid("a50d71af-d864-4261-91c5-ec7e065d6bac")> Public Interface cBDRS_AA_S_02_CBoxStress
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' In the CJ_D62_04 box interfaces, CrkPrin, CrkStr, Flex, Prin and Stress carry demand accessors.
''' CrkWth and TdnStr have the capacity pair only, and Shear has the String pair.
''' </summary>
<System.Runtime.InteropServices.Guid("036aba13-af8a-40c5-8549-e7fb96fe8210")> Public Interface cBDRS_CJ_D62_04_CBoxCrkPrin
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Reads a demand value by three keys into the ByRef Value; the Integer result is separate from the
''' value.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("73be4a19-783c-401f-9c94-a32e2da40e3e")> Public Interface cBDRS_CJ_D62_04_CBoxCrkStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Capacity pair only, unlike the two Crk interfaces before it; calling a demand method on this
''' type does not compile early-bound.
''' </summary>
<System.Runtime.InteropServices.Guid("adcfa289-b2e6-4367-9911-328bdada8fa5")> Public Interface cBDRS_CJ_D62_04_CBoxCrkWth
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Unlike every other Flex interface compiled in this file, this one has demand accessors, so its
''' SetCapacityParam is at DispId 3, not 2.
''' </summary>
<System.Runtime.InteropServices.Guid("78bbcf19-aeb5-4ada-8841-f97786eff271")> Public Interface cBDRS_CJ_D62_04_CBoxFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("2d1d418b-20e5-45d4-ac6c-331070c8666d")> Public Interface cBDRS_CJ_D62_04_CBoxPrin
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Four-member layout with the String pair, the ids running Get Double, Get String, Set Double, Set
''' String.
''' </summary>
<System.Runtime.InteropServices.Guid("46260cee-e97c-4380-bcd4-64d85384c7bd")> Public Interface cBDRS_CJ_D62_04_CBoxShear
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
<System.Runtime.InteropServices.Guid("ea2c2159-2e99-41d3-a628-c5176a6beb9d")> Public Interface cBDRS_CJ_D62_04_CBoxStress
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Capacity pair only; the last CJ_D62_04 interface.
''' </summary>
<System.Runtime.InteropServices.Guid("fc59cb74-1a9f-431b-af03-cec226f5f0c2")> Public Interface cBDRS_CJ_D62_04_CBoxTdnStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Stress, DispId 6 on cBDRS_EUROCODE. Its Guid also appears on a
''' declaration inside the #If False block below, which has no effect while that block is switched
''' off.
''' </summary>
<System.Runtime.InteropServices.Guid("a37ee0c5-abae-43ee-a3c5-8f113c250455")> Public Interface cBDRS_EUROCODE_CBox2Str
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Flexure, DispId 4 on cBDRS_EUROCODE, with the two-member Double shape.
''' </summary>
<System.Runtime.InteropServices.Guid("2b2094d9-4a63-4cec-9279-e18e3f7090b0")> Public Interface cBDRS_EUROCODE_CBox2Flex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBoxCrack, DispId 24 on cBDRS_EUROCODE, with the two-member Double shape.
''' </summary>
<System.Runtime.InteropServices.Guid("5212f18d-6ec8-420b-9efe-8ebdf8db01b2")> Public Interface cBDRS_EUROCODE_CBoxCrack
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Crack, DispId 25 on cBDRS_EUROCODE.
''' </summary>
<System.Runtime.InteropServices.Guid("3e645777-274c-45ba-81cf-24b95bee5ccd")> Public Interface cBDRS_EUROCODE_CBox2Crack
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Child returned by ConcBox2Shear, DispId 5 on cBDRS_EUROCODE. It has the four-member layout with
''' String variants at 2 and 4.
''' </summary>
<System.Runtime.InteropServices.Guid("889a33b9-1d52-4818-8a62-94025e0c6f83")> Public Interface cBDRS_EUROCODE_CBox2Shr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
''' <summary>
''' Returns a text capacity parameter through the ByRef String. The Double getter at DispId 1 cannot
''' carry text.
''' </summary>
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
' Left out of the build: second copies of cBDRS_EUROCODE_CBoxFlex, cBDRS_EUROCODE_CBoxShr, cBDRS_EUROCODE_CBoxStr, cBDRS_EUROCODE_PCCompFlex, cBDRS_EUROCODE_PCCompShr, cBDRS_EUROCODE_PCCompStr, cBDRS_EUROCODE_SICmpCnstNS, cBDRS_EUROCODE_SICmpCnstr, cBDRS_EUROCODE_SICompSrvRb, cBDRS_EUROCODE_SICompServ, cBDRS_EUROCODE_SICompUlt, cBDRS_EUROCODE_SteelUCompConstructibility, cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd, cBDRS_EUROCODE_SteelUCompServiceRebar, cBDRS_EUROCODE_SteelUCompUltimate, cBDRS_EUROCODE_ConTBeamFlex, cBDRS_EUROCODE_ConTBeamCrack, cBDRS_EUROCODE_ConTBeamShr, cBDRS_EUROCODE_ConTBeamStr, cBDRS_EUROCODE_ConcSlabCrack, cBDRS_EUROCODE_ConcSlabFlex, cBDRS_EUROCODE_ConcSlabShr, cBDRS_EUROCODE_ConcSlabStr, cBDRS_EUROCODE_ConcSolidCrack, cBDRS_EUROCODE_ConcSolidFlex, cBDRS_EUROCODE_ConcSolidShr, cBDRS_EUROCODE_ConcSolidStr; the build uses the copies in CBDRS_EUROCODE.vb, which this library's wrappers fit.
#If False Then
''' <summary>
''' Everything between #If False Then and #End If is dropped before compilation, so edits here
''' change nothing in the built interfaces. This declaration's Guid equals that of
''' cBDRS_CJ_D62_04_CBoxFlex above, whose members differ. Enabling the block would give two
''' interface types one COM identity.
''' </summary>
<System.Runtime.InteropServices.Guid("78bbcf19-aeb5-4ada-8841-f97786eff271")> Public Interface cBDRS_EUROCODE_CBoxFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("46260cee-e97c-4380-bcd4-64d85384c7bd")> Public Interface cBDRS_EUROCODE_CBoxShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
''' <summary>
''' The Guid equals that of the compiled cBDRS_EUROCODE_CBox2Str above.
''' </summary>
<System.Runtime.InteropServices.Guid("a37ee0c5-abae-43ee-a3c5-8f113c250455")> Public Interface cBDRS_EUROCODE_CBoxStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("e2547637-2b65-4497-ad52-9548df25a467")> Public Interface cBDRS_EUROCODE_PCCompFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' This Guid reappears on cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd further down and on the
''' compiled cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd, so three declarations share it.
''' </summary>
<System.Runtime.InteropServices.Guid("96e13387-9714-4802-90b8-a31bec8cec76")> Public Interface cBDRS_EUROCODE_PCCompShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
<System.Runtime.InteropServices.Guid("1faea2a7-9279-48f7-9968-6f53c4d07c25")> Public Interface cBDRS_EUROCODE_PCCompStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Capacity plus demand layout, with the same Guid as the compiled cBDRS_CSAS606_SICompCnstNS.
''' </summary>
<System.Runtime.InteropServices.Guid("aebd65ab-c8a9-403d-a02f-05e725639a08")> Public Interface cBDRS_EUROCODE_SICmpCnstNS
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("cba17675-3aff-4c92-82ed-0f6fac8bfce4")> Public Interface cBDRS_EUROCODE_SICmpCnstr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' This Guid is shared with cBDRS_EUROCODE_SteelUCompServiceRebar below and with the compiled
''' cBDRS_AA_L_07_SINCompStrRt.
''' </summary>
<System.Runtime.InteropServices.Guid("f26f50e7-6a2d-43d7-92e2-f240b1eb67b7")> Public Interface cBDRS_EUROCODE_SICompSrvRb
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Guid equals that of the compiled cBDRS_AA_L_07_SUCompConstr.
''' </summary>
<System.Runtime.InteropServices.Guid("f236485e-11d3-4980-a8f8-5317eaf357d7")> Public Interface cBDRS_EUROCODE_SICompServ
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Guid equals that of the compiled cBDRS_CSAS606_SICompStr.
''' </summary>
<System.Runtime.InteropServices.Guid("8f414d6d-dc43-4d71-8885-fd63ebc8994e")> Public Interface cBDRS_EUROCODE_SICompUlt
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Guid equals that of the compiled cBDRS_CANCSA_S6_06_SteelUCompConstructibility.
''' </summary>
<System.Runtime.InteropServices.Guid("d4bc164e-0309-4671-afa7-fedce9504dad")> Public Interface cBDRS_EUROCODE_SteelUCompConstructibility
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("96e13387-9714-4802-90b8-a31bec8cec76")> Public Interface cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("f26f50e7-6a2d-43d7-92e2-f240b1eb67b7")> Public Interface cBDRS_EUROCODE_SteelUCompServiceRebar
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Guid equals that of the compiled cBDRS_CANCSA_S6_06_SteelUCompStrength.
''' </summary>
<System.Runtime.InteropServices.Guid("90423b0c-31b0-465d-a8e5-32fdee8d1629")> Public Interface cBDRS_EUROCODE_SteelUCompUltimate
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' From here to the end of the block, each declaration has a Guid that appears nowhere else in this
''' file.
''' </summary>
<System.Runtime.InteropServices.Guid("c23a0322-c8e0-47bd-ba9b-658261b69d2b")> Public Interface cBDRS_EUROCODE_ConTBeamFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("930b656b-2bfd-4300-b4d9-d672ba3e7cb2")> Public Interface cBDRS_EUROCODE_ConTBeamCrack
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Of the Shr declarations from here to the end of the block, only this one has the String pair, at
''' DispIds 2 and 4.
''' </summary>
<System.Runtime.InteropServices.Guid("396a0b38-bd57-4d23-8df1-7abec4521957")> Public Interface cBDRS_EUROCODE_ConTBeamShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
<System.Runtime.InteropServices.Guid("f54d5af1-24a2-40a4-8a36-d1b0af38fe4f")> Public Interface cBDRS_EUROCODE_ConTBeamStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("cc92698b-5915-40a5-84cc-beac87e89398")> Public Interface cBDRS_EUROCODE_ConcSlabCrack
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("56dba44e-4056-4fa9-9a5a-f9f7127e552c")> Public Interface cBDRS_EUROCODE_ConcSlabFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Double capacity pair only, so here SetCapacityParam is DispId 2, whereas in
''' cBDRS_EUROCODE_ConTBeamShr it is 3.
''' </summary>
<System.Runtime.InteropServices.Guid("b72a6d38-16e8-4390-8d93-c81dd1cf2a89")> Public Interface cBDRS_EUROCODE_ConcSlabShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("d83b845a-c50a-41d3-bdec-fae5bebfccc7")> Public Interface cBDRS_EUROCODE_ConcSlabStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("e1214e3a-f580-4ce1-aac8-835a74dff231")> Public Interface cBDRS_EUROCODE_ConcSolidCrack
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
<System.Runtime.InteropServices.Guid("feafb2d2-ae8d-4af3-b891-2dd346e8810f")> Public Interface cBDRS_EUROCODE_ConcSolidFlex
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' The Double capacity pair only, like cBDRS_EUROCODE_ConcSlabShr.
''' </summary>
<System.Runtime.InteropServices.Guid("5521c0ec-d359-4194-bf98-6be39b406ee1")> Public Interface cBDRS_EUROCODE_ConcSolidShr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
''' <summary>
''' Two-member capacity shape, Get at DispId 1 and Set at 2, the last declaration inside the
''' disabled block.
''' </summary>
<System.Runtime.InteropServices.Guid("ea8a6dff-3db0-4bd7-a65c-108b56d06597")> Public Interface cBDRS_EUROCODE_ConcSolidStr
<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
#End If
