Option Explicit On

''' <summary>
''' No members are declared, so through COM this interface offers only the IUnknown and IDispatch
''' methods that every dual interface carries. What a client uses is the Guid, which is the
''' interface ID it passes to QueryInterface. Changing the Guid breaks any client already built
''' against it.
''' </summary>
<System.Runtime.InteropServices.Guid("002068ef-10f0-4518-9330-1826b83261b4")> _
    Public Interface cBDRSInput
End Interface

''' <summary>
''' This Guid shares its first and third groups with cBDRSInput's Guid, but the two are still
''' different interface IDs. Neither interface inherits from the other, so answering a query for one
''' says nothing about the other.
''' </summary>
<System.Runtime.InteropServices.Guid("002068ef-8bc1-4518-bdde-b57cdd147514")> _
     Public Interface cBDRSInput_MasterDomain
End Interface

''' <summary>
''' Like the other empty interfaces here, it adds no vtable slots beyond the seven it gets from
''' IUnknown and IDispatch. A member added later would take slot 7, and every implementing class
''' would then have to provide it.
''' </summary>
<System.Runtime.InteropServices.Guid("32f045b3-25a3-4993-b531-30806bca8702")> _
    Public Interface cBDRSResult
End Interface

''' <summary>
''' All five empty interfaces have the same shape to a caller, so only the Guid tells them apart.
''' </summary>
<System.Runtime.InteropServices.Guid("002068ef-2cbb-4518-a592-ce56f99d0585")> _
    Public Interface cBDRSSteelBridge
End Interface

''' <summary>
''' This interface pairs with cBDRSSteelBridge the way the input pair does. The two Guids match in
''' their first and third groups, yet there is no inheritance between them, so an object must
''' implement each interface separately to answer a query for both.
''' </summary>
<System.Runtime.InteropServices.Guid("002068ef-af30-4518-84c9-2bf241af3baa")> _
     Public Interface cBDRSSteelBridge_MasterDomain
End Interface

' Left out of the build: second copies of cBDRS_AASHTO_LRFD_2007, cBDRS_AASHTO_STD_2002, cBDRS_CAN_CSA_S6_06, cBDRS_EUROCODE, cBDRS_IRC2011, cBDRS_JTG_D62_2004, cBDRS_RussianSNiP; the build uses the copies in LorbeTor.vb, DBE_EC_2005.vb and the per-code files, which this library's wrappers fit.
#If False Then
''' <summary>
''' Capacity parameters for one design request under this code. There are no DispId attributes, so
''' dispatch IDs and the vtable follow member order. Keep the four members in this order.
''' </summary>
<System.Runtime.InteropServices.Guid("cbbf2836-c1b2-46ff-9f9c-af8759d1c350")> _
Public Interface cBDRS_AASHTO_LRFD_2007
    ''' <summary>
    ''' Item selects the parameter. Numeric and string parameters use separate accessors, each with
    ''' its own Get and Set.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    ''' <summary>
    ''' ByRef String marshals as a BSTR pointer, so the callee writes the text into the caller's
    ''' variable. The Integer result comes back separately from that value.
    ''' </summary>
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    ''' <summary>
    ''' Value is passed ByVal here, so nothing flows back through it as it does in the Get
    ''' accessors. Only the Integer result returns to the caller.
    ''' </summary>
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    ''' <summary>
    ''' Under automatic numbering this fourth member gets the highest DispId of the four. On the
    ''' dual vtable it sits at index 10: seven inherited slots plus its position 3.
    ''' </summary>
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Same four members as the other per-code interfaces, but there is no shared base interface. Each
''' has its own Guid and vtable, so a change must be repeated in every code's interface.
''' </summary>
<System.Runtime.InteropServices.Guid("c4bd7ca9-dfa3-407b-b16e-ab1a1f427500")> _
Public Interface cBDRS_AASHTO_STD_2002
    ''' <summary>
    ''' Without DispId attributes the runtime assigns the numbers itself. A late-bound caller must
    ''' therefore look names up through GetIDsOfNames, whereas the SNiP sub-interfaces further down
    ''' let it use fixed numbers.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.Guid("028ae923-2386-4b26-9b28-833c05281a02")> _
Public Interface cBDRS_CAN_CSA_S6_06
    ''' <summary>
    ''' ByRef Double becomes an in/out pointer under COM marshaling, so whatever the caller puts
    ''' into Value before the call also reaches the callee.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' RequestName selects the design request and Item selects the parameter. Both are passed by value,
''' so the callee cannot change which entry the caller named.
''' </summary>
<System.Runtime.InteropServices.Guid("66b69877-3ef2-4fc9-92fd-31dfe796e330")> _
Public Interface cBDRS_EUROCODE
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.Guid("d3931461-d9ed-4f97-82ac-20d53304983e")> _
Public Interface cBDRS_IRC2011
    ''' <summary>
    ''' As in the other per-code interfaces, the numeric and string getters are declared next to
    ''' each other. The vtable therefore runs get, get, set, set, not get/set pairs.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.Guid("16061ca6-126d-412b-a913-716c91cd822c")> _
Public Interface cBDRS_JTG_D62_2004
    ''' <summary>
    ''' Four members at positions 0 to 3 take vtable indices 7 to 10 on this dual interface.
    ''' Inserting a member anywhere shifts every slot after it.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.Guid("17bf53bc-6a6c-4b56-9b84-0ff3c42d5c19")> _
Public Interface cBDRS_RussianSNiP
    ''' <summary>
    ''' This general SNiP interface numbers its members automatically, while the SNiP sub-interfaces
    ''' below fix theirs with DispId.
    ''' </summary>
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface
#End If

''' <summary>
''' The Russian SNiP sub-interfaces carry explicit DispIds, unlike the per-code interfaces above.
''' Only the shear ones have string accessors.
''' </summary>
<System.Runtime.InteropServices.Guid("560eb24d-1eeb-44db-8b66-1d8ba88e3940")> _
Public Interface cBDRS_RussianSNiP_CBox2Stress
    ''' <summary>
    ''' DispId sets only the number used by IDispatch::Invoke. Vtable order still follows
    ''' declaration order, so moving this line changes the slot that early-bound callers use even
    ''' though the DispId stays 1.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    ''' <summary>
    ''' Late-bound clients that cached 2 for SetCapacityParam on this interface stop working if this
    ''' number changes.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Members and numbers match cBDRS_RussianSNiP_CBox2Stress exactly. It is a separate interface only
''' through its Guid, so one object can implement both and answer either query.
''' </summary>
<System.Runtime.InteropServices.Guid("5cf279cf-5d98-45ba-aa66-8436df39621b")> _
Public Interface cBDRS_RussianSNiP_CBoxFlexure
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("508f4ec9-caa0-4b36-a6d6-260b5d1f05a2")> _
Public Interface cBDRS_RussianSNiP_CBoxShear
    ''' <summary>
    ''' With string accessors present, SetCapacityParam is DispId 3 here, not 2 as in the two-member
    ''' sub-interfaces. The number cannot be assumed across them.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    ''' <summary>
    ''' DispId 2 here is the string getter, while in the two-member sub-interfaces DispId 2 is the
    ''' numeric setter. A caller that reuses the number across interfaces would call a getter here
    ''' instead of a setter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    ''' <summary>
    ''' The string setter takes the last DispId, 4, and vtable index 10. Because the string getter
    ''' sits between them, the numeric getter and setter are not adjacent in either numbering.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' This interface follows the same two-member pattern as CBox2Stress and CBoxFlexure: the getter is
''' 1 and the setter is 2.
''' </summary>
<System.Runtime.InteropServices.Guid("3aece26f-4b8c-4c25-b583-d244652125f1")> _
Public Interface cBDRS_RussianSNiP_CBoxStress
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The PCComp group repeats the CBox group's layout: Flexure and Stress have two numeric members,
''' and Shear adds the string pair.
''' </summary>
<System.Runtime.InteropServices.Guid("5a93235a-85df-4bf2-81b8-a7c0f2b3aa22")> _
Public Interface cBDRS_RussianSNiP_PCCompFlexure
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("a88270ff-71d7-4137-97c2-a2c230067cea")> _
Public Interface cBDRS_RussianSNiP_PCCompShear
    ''' <summary>
    ''' The numbering matches CBoxShear: 1 is the numeric get, 2 the string get, 3 the numeric set
    ''' and 4 the string set. Code written against the DispIds of one shear interface therefore fits
    ''' the other.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
    <System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<System.Runtime.InteropServices.Guid("261bce83-8755-4554-923e-924e31f163cb")> _
Public Interface cBDRS_RussianSNiP_PCCompStress
    ''' <summary>
    ''' As in each two-member sub-interface, the getter is declared first so that it takes both
    ''' DispId 1 and the first vtable slot, index 7.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
    ''' <summary>
    ''' Only the numeric setter exists here. String values for this request kind have no accessor on
    ''' this interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
