Imports System.Runtime.InteropServices

''' <summary>
''' Every steel code interface has its own GUID but the same four members with DispIds 1 to 4. A
''' late-bound script can therefore call any of them by name, except cDStItalianNTC2018S.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("199ac76f-35d9-4699-9a25-04b5205e7123")>  _
Public Interface cDStAISC360_16
	
	''' <summary>
	''' GetOverwrite takes no ItemType and reads by Name alone. ProgDet is returned ByRef next to
	''' Value.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' The preference pair takes no Name, unlike the overwrite pair. Item is an integer key, and
	''' Value is always a Double.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' SetOverwrite accepts ItemType, defaulting to eItemType.Objects, so it can be aimed at more
	''' than one kind of item. Its getter cannot.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' SetPreference takes Value ByVal, so the caller gets back only the Integer result; it writes
	''' through the same Item key that GetPreference at DispId 2 reads.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' This interface has the same members as cDStAISC360_16 but a separate GUID, so the two cannot be
''' cast to each other.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("b1c4b74a-c8a8-4c9e-8e91-72dda1c5fc9a")>  _
Public Interface cDStAISC_LRFD93
	
	''' <summary>
	''' As in every GetOverwrite here, Value and ProgDet are ByRef, so a caller must pass variables
	''' rather than literals to receive what the call writes into them.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' A late-bound call naming GetPreference resolves to DispId 2; renumbering it would route
	''' existing IDispatch calls to whatever member then holds 2.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' A call such as SetOverwrite(name, 3, 0.5) with no fourth argument passes eItemType.Objects;
	''' VB inserts the default at each call site, so changing it alters what leaving the argument
	''' out means only for callers compiled afterwards.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' All parameters are ByVal, so a COM client hands over plain values and reads back only the
	''' Integer result.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' With no InterfaceTypeAttribute, .NET exposes this interface as dual, so clients can bind through
''' the vtable identified by this GUID or by name through the DispIds below.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("0d7c1028-d837-46af-8020-bb2a91e9b58d")>  _
Public Interface cDStAISC_ASD89
	
	''' <summary>
	''' Name and Item are inputs only; the answer comes back through Value and ProgDet together, so
	''' one call yields both the number and its Boolean flag.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' Item is the sole input; the preference comes back through Value rather than through the
	''' Integer return.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' Name, Item and Value occupy the same first three positions as in GetOverwrite, so a Name and
	''' Item pair used to read can be passed straight back here to write.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' Declaration order fixes the vtable slots that early-bound clients call; moving this member
	''' above SetOverwrite would break them even with the DispIds unchanged.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' QueryInterface matches on this GUID alone, so a client built against it fails to find the
''' interface if the GUID changes, even when every member stays identical.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("dfb943e2-fee1-43fc-a862-62e660761538")>  _
Public Interface cDStSP16_13330_2011
	
	''' <summary>
	''' Code written for another single-Double steel interface works here after changing only the
	''' declared interface type, since the name, DispId and parameter list all match.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' ItemType must stay last because VB requires every Optional parameter to follow the required
	''' ones.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' The LRFD and WSD variants are distinct interfaces and cannot be swapped through early binding.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("3b1e72ee-d549-414c-99a5-d00e03b950c1")>  _
Public Interface cDStAPI_RP2A_LRFD97
	
	''' <summary>
	''' ProgDet follows Value, so a positional late-bound call must supply four arguments in this
	''' order, the last two as variables.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' A Double crosses COM as VT_R8, the same 64-bit floating type, so Value reaches the
	''' implementation without conversion.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' A query for this GUID succeeds only on objects that implement this interface, whatever
''' signatures it shares with the LRFD97 interface above.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("afb7be71-f555-47e9-b595-e1cc5f21e574")>  _
Public Interface cDStAPI_RP2A_WSD2000
	
	''' <summary>
	''' ProgDet is a Boolean in a COM interface, so a COM client sees it as VARIANT_BOOL, where true
	''' is -1 rather than 1.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' Item is a VB.NET Integer, which is 32 bits, so a VB6 or VBA client declares the matching
	''' argument as Long, not Integer.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' The Integer result is the only value SetPreference hands back, so any outcome the
	''' implementation reports must come through it.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' WSD2000 and WSD2014 share member signatures but not GUIDs.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("504e63cd-7a9a-42ed-a790-b84e7e9bb8f9")>  _
Public Interface cDStAPI_RP2A_WSD2014
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' Because Value is ByRef, an early-bound caller that passes an expression instead of a
	''' variable gets a temporary that VB discards, so the result is lost.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' Changing any signature below while keeping this GUID breaks the COM rule that an interface ID
''' names one fixed contract, so clients built earlier would call with the old parameter layout.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("7bed7014-9a7e-48f8-9e9d-c28f0ccc18b8")>  _
Public Interface cDStASCE_10_97
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' Only the setter names an ItemType, so GetOverwrite with the same Name and Item has no way to
	''' say which kind of item a value was written for.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' The four members keep the same layout as the other single-Double interfaces, so one calling
''' routine can serve them all, differing only in the interface it casts to.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("2d3ec295-8fd2-45a8-86cf-e3c480990d9f")>  _
Public Interface cDStAustralian_AS4100_98
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' SetPreference has no Optional parameters, so every caller, early- or late-bound, must supply
	''' both Item and Value.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' This GUID must be unique among the interfaces here; two interfaces sharing one would make
''' QueryInterface unable to tell them apart.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("1b9c73c5-8074-4065-8e13-bd893aa777cf")>  _
Public Interface cDStBS5950_2000
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' The Integer return and the ByRef Value are separate channels, so a caller must read both
	''' after the call to know the result and the preference.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' DispIds 1 to 4 here repeat those of every other steel interface, so the numbers are unique only
''' within one interface, not across them.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("616df04f-a322-460c-b54b-0e242bec7dd9")>  _
Public Interface cDStCanadian_S16_09
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' SetOverwrite at DispId 3 sits between the two preference members, so DispId order is not the
	''' same as grouping by Get and Set.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' Chinese_2002, Chinese_2010 and Chinese_2018 are separate interfaces with identical members. A
''' client must query for the one it wants.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("e7ffb237-231a-4b0a-80d2-fd1d277561a4")>  _
Public Interface cDStChinese_2002
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' As in the other two Chinese interfaces, SetPreference keeps DispId 4, so a late-bound call
	''' by number reaches the same setter in each.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' This interface differs from cDStChinese_2002 only in its GUID, so an object offering both
''' answers two separate QueryInterface calls.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("4e1335e5-0b8c-4903-bcb8-6b4f54a3d7ea")>  _
Public Interface cDStChinese_2010
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' As with the two Chinese interfaces above, only this GUID marks the difference; the member list
''' is copied unchanged.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("4a4e9909-8166-4d33-9302-dd3b283161a6")>  _
Public Interface cDStChinese_2018
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' Omitting ItemType here has the same effect as in every other SetOverwrite: eItemType.Objects
	''' is passed.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' The member layout matches cDStAISC360_16 slot for slot, yet a pointer to one cannot be used as
''' the other because COM checks the GUID, not the shape.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("4aeb439e-9c4d-4d5a-bd34-b4bc75bcc592")>  _
Public Interface cDStEurocode_3_2005
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' GetPreference takes the Item key and a ByRef Double; an early-bound caller passing a Single
	''' or Integer variable gets a compile error instead of an implicit widening.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' Like its neighbours, this interface keeps four members at DispIds 1 to 4, which a late-bound
''' script resolves by name.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("e985f50b-a863-47f3-9a90-3ac33a1e7481")>  _
Public Interface cDStIndian_IS_800_2007
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' The preference value here is numeric only; a setting that needs text has no channel in this
	''' signature.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' This is the last single-Double Italian interface; the 2018 one below changes every value to a
''' text and number pair.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("124a15f0-3839-4046-ab0f-3bb97004ab0c")>  _
Public Interface cDStItalianNTC2008S
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' SetPreference here takes one Double, so a script written for this interface cannot call the
	''' 2018 setter, which needs a String before the Double.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' Each value here is a pair of textValue and numericValue instead of a single Double. Code written
''' against the other steel interfaces cannot call these members unchanged.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("938800e0-1f26-4227-ba6b-59cafdcfa4b6")>  _
Public Interface cDStItalianNTC2018S
	
	''' <summary>
	''' The getter returns both textValue and numericValue ByRef, so a caller must supply a variable
	''' for each.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef textValue As String, ByRef numericValue As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' textValue comes back as a String, which crosses COM as a BSTR, alongside numericValue as a
	''' Double; a caller receives both from one call.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef textValue As String, ByRef numericValue As Double) As Integer
	
	''' <summary>
	''' textValue is inserted before numericValue, so ItemType moves to fifth place; a positional
	''' call built for the single-Double setters would pass its Double where the String is expected.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal textValue As String, ByVal numericValue As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' SetPreference needs both a text and a numeric value on every call.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal textValue As String, ByVal numericValue As Double) As Integer
	
End Interface

''' <summary>
''' The member signatures return to a single Double, so code for cDStItalianNTC2008S fits here after
''' swapping only the interface type.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("bc0f272f-020b-49fe-a76e-403ac790f4e2")>  _
Public Interface cDStNewZealand_NZS3404_97
	
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	''' <summary>
	''' GetPreference receives no Name, so the same Item key is used whichever item a caller has in
	''' mind.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface

''' <summary>
''' The DispIds and signatures match the other single-Double steel interfaces.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("577a9bc7-bd6e-4198-8947-d7540ed33963")>  _
Public Interface cDStNorsok_N0042013
	
	''' <summary>
	''' GetOverwrite with a fixed Name and Item is what SetOverwrite at DispId 3 pairs with, giving
	''' a read and a write through the same two keys.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(1)>  _
	Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispIdAttribute(2)>  _
	Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' ItemType defaults to eItemType.Objects, so a four-argument call and a three-argument call
	''' ending in the same Value differ only when the fourth names another item type.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(3)>  _
	Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
	
	''' <summary>
	''' SetPreference is the final member and holds DispId 4 and the last vtable slot; appending a
	''' new member after it would keep existing slot positions intact.
	''' </summary>
	<System.Runtime.InteropServices.DispIdAttribute(4)>  _
	Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
	
End Interface
