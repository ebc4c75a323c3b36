' Declares COM-visible interfaces through which a caller reads and writes numeric and string
' parameters, each addressed by a request name and an integer item. Two root interfaces,
' cBDRS_CAN_CSA_S6_06 and cBDRS_EUROCODE, offer check-type and live-load-distribution accessors
' directly and expose every other parameter group as a read-only property returning a group
' interface. A caller goes from a root property to a group, then calls that group's Get or Set
' pair; getters fill a ByRef argument and return a separate Integer. Each interface is pinned by a
' Guid and each member by a DispId, so late-bound COM callers depend on those numbers staying put.
' Being interfaces only, they hold no state; the range of Item and any required call order are
' left to the implementing classes.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

''' <summary>
''' Root of the cBDRS_CAN_CSA_S6_06 group, with 31 members numbered DispId 1 through 31 without
''' gaps. Four of them are methods acting on the root itself, and the rest are read-only properties
''' handing back group interfaces. The Guid fixes the COM interface identity, so changing it stops
''' existing COM clients from obtaining this interface by its old identifier.
''' </summary>
<System.Runtime.InteropServices.Guid("1D8CAC65-72E9-48F5-9A92-C930D599CAD6")> _
Public Interface cBDRS_CAN_CSA_S6_06
	
	' --- Interface Properties ---
	
	<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As cBDRS_CANCSAS606_CBoxFlex
	''' <summary>
	''' Every group property here is ReadOnly, so a caller cannot assign its own group object; it
	''' can only fetch the object the implementer supplies and call Get or Set on it.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxShear() As cBDRS_CANCSAS606_CBoxShr
	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxStress() As cBDRS_CANCSAS606_CBoxStr
	<System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBox2Flexure() As cBDRS_CANCSAS606_CBox2Flex
	<System.Runtime.InteropServices.DispId(5)> ReadOnly Property ConcBox2Shear() As cBDRS_CANCSAS606_CBox2Shr
	<System.Runtime.InteropServices.DispId(6)> ReadOnly Property ConcBox2Stress() As cBDRS_CANCSAS606_CBox2Str
	''' <summary>
	''' The check type comes back through the ByRef CheckType argument, and the Integer function
	''' result is a separate return, so the result must not be read as the check type itself.
	''' </summary>
	<System.Runtime.InteropServices.DispId(7)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
	''' <summary>
	''' Item selects which live-load-distribution value is read for RequestName. Nothing in the
	''' signature bounds Item, so the valid range is decided by the implementing class.
	''' </summary>
	<System.Runtime.InteropServices.DispId(8)> Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(9)> ReadOnly Property PrecastCompFlexure() As cBDRS_CANCSAS606_PCCompFlex
	<System.Runtime.InteropServices.DispId(10)> ReadOnly Property PrecastCompShear() As cBDRS_CANCSAS606_PCCompShr
	<System.Runtime.InteropServices.DispId(11)> ReadOnly Property PrecastCompStress() As cBDRS_CANCSAS606_PCCompStr
	''' <summary>
	''' CheckType is passed ByVal here, so unlike GetCheckType this call never writes back into the
	''' caller's variable.
	''' </summary>
	<System.Runtime.InteropServices.DispId(12)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
	''' <summary>
	''' Takes the same RequestName and Item pair as GetLiveLoadDistrib, with Value passed ByVal
	''' instead of ByRef.
	''' </summary>
	<System.Runtime.InteropServices.DispId(13)> Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	''' <summary>
	''' DispIds 14 to 17 return interfaces with the cBDRS_CSAS606_ prefix, declared below, rather
	''' than the cBDRS_CANCSAS606_ prefix used by the concrete groups. The property type must name
	''' the interface exactly, or the declaration will not compile.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> ReadOnly Property SteelICompConstruct() As cBDRS_CSAS606_SICompCnstr
	''' <summary>
	''' Among the cBDRS_CSAS606_ interfaces declared below, cBDRS_CSAS606_SICompCnstNS is the only
	''' one that also carries demand accessors taking a DemandName.
	''' </summary>
	<System.Runtime.InteropServices.DispId(15)> ReadOnly Property SteelICompConstructNonStgd() As cBDRS_CSAS606_SICompCnstNS
	<System.Runtime.InteropServices.DispId(16)> ReadOnly Property SteelICompService() As cBDRS_CSAS606_SICompServ
	<System.Runtime.InteropServices.DispId(17)> ReadOnly Property SteelICompStrength() As cBDRS_CSAS606_SICompStr
	''' <summary>
	''' The SteelUComp properties at DispIds 18 to 21 return types with the longer
	''' cBDRS_CANCSA_S6_06_ prefix, which is a third naming scheme within this root.
	''' </summary>
	<System.Runtime.InteropServices.DispId(18)> ReadOnly Property SteelUCompConstruct() As cBDRS_CANCSA_S6_06_SteelUCompConstructibility
	<System.Runtime.InteropServices.DispId(19)> ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
	<System.Runtime.InteropServices.DispId(20)> ReadOnly Property SteelUCompService() As cBDRS_CANCSA_S6_06_SteelUCompService
	<System.Runtime.InteropServices.DispId(21)> ReadOnly Property SteelUCompStrength() As cBDRS_CANCSA_S6_06_SteelUCompStrength
	''' <summary>
	''' The Rating properties take DispIds 22 to 31, after the last SteelUComp member. A new member
	''' must take a number above 31, because reusing a DispId would send existing late-bound calls
	''' to a different property.
	''' </summary>
	<System.Runtime.InteropServices.DispId(22)> ReadOnly Property ConcBoxFlexureRating() As cBDRS_CANCSAS606_CBoxFlexRating
	<System.Runtime.InteropServices.DispId(23)> ReadOnly Property ConcBoxShearRating() As cBDRS_CANCSAS606_CBoxShrRating
	<System.Runtime.InteropServices.DispId(24)> ReadOnly Property ConcBox2FlexureRating() As cBDRS_CANCSAS606_CBox2FlexRating
	<System.Runtime.InteropServices.DispId(25)> ReadOnly Property ConcBox2ShearRating() As cBDRS_CANCSAS606_CBox2ShrRating
	<System.Runtime.InteropServices.DispId(26)> ReadOnly Property PrecastCompFlexureRating() As cBDRS_CANCSAS606_PCCompFlexRating
	<System.Runtime.InteropServices.DispId(27)> ReadOnly Property PrecastCompShearRating() As cBDRS_CANCSAS606_PCCompShrRating
	<System.Runtime.InteropServices.DispId(28)> ReadOnly Property SteelICompServiceRating() As cBDRS_CSAS606_SICompServRating
	<System.Runtime.InteropServices.DispId(29)> ReadOnly Property SteelICompStrengthRating() As cBDRS_CSAS606_SICompStrRating
	<System.Runtime.InteropServices.DispId(30)> ReadOnly Property SteelUCompServiceRating() As cBDRS_CANCSA_S6_06_SteelUCompServiceRating
	''' <summary>
	''' DispId 31 is the highest number in this root, so a member added to the root would start at
	''' 32.
	''' </summary>
	<System.Runtime.InteropServices.DispId(31)> ReadOnly Property SteelUCompStrengthRating() As cBDRS_CANCSA_S6_06_SteelUCompStrengthRating
End Interface

''' <summary>
''' The smallest group shape is one capacity Get/Set pair, with DispId 1 for the getter and 2 for
''' the setter. GetCapacityParam fills the ByRef Value and returns an Integer separately, while
''' SetCapacityParam takes Value ByVal. The root's SteelICompConstruct property (DispId 14) returns
''' this type.
''' </summary>
<System.Runtime.InteropServices.Guid("0A6399FD-0D96-4457-A0EA-C428B6BA2CF7")> _
Public Interface cBDRS_CSAS606_SICompCnstr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' Takes the same RequestName and Item as GetCapacityParam. Neither Item nor Value is bounded
	''' by the signature, so any range checks belong to the implementer.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The four-member shape holds a capacity pair and a demand pair, numbered Get capacity 1, Get
''' demand 2, Set capacity 3, Set demand 4. The demand accessors put a DemandName string between
''' RequestName and Item, so a demand value is keyed by three arguments rather than two. The root
''' returns this type from SteelICompConstructNonStgd (DispId 15).
''' </summary>
<System.Runtime.InteropServices.Guid("A77B951C-8188-4026-A101-48112B546D5E")> _
Public Interface cBDRS_CSAS606_SICompCnstNS
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' The argument order is RequestName, DemandName, Item, Value. Under Option Strict Off, a call
	''' with DemandName and Item swapped still compiles, and the string-to-integer conversion is
	''' left to run time.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	''' <summary>
	''' Mirrors GetDemandParam's three key arguments, with Value passed ByVal so nothing is written
	''' back to the caller.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by the root's SteelICompService property (DispId 16). It has the same two-member
''' capacity shape and DispIds as cBDRS_CSAS606_SICompCnstr, but a distinct Guid, so COM treats the
''' two as unrelated interfaces.
''' </summary>
<System.Runtime.InteropServices.Guid("8928CFF6-47A5-436C-B191-C635D0163DF8")> _
Public Interface cBDRS_CSAS606_SICompServ
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by SteelICompStrength (DispId 17), using the two-member capacity shape.
''' </summary>
<System.Runtime.InteropServices.Guid("93ACBC13-491E-48ED-9B42-B4D83FC095AE")> _
Public Interface cBDRS_CSAS606_SICompStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by the root's SteelICompServiceRating property (DispId 28). Its signatures match
''' cBDRS_CSAS606_SICompServ exactly, so only the Guid and the property used to reach it separate
''' the rating parameters from the service ones.
''' </summary>
<System.Runtime.InteropServices.Guid("85AE7BE2-A5A4-4B32-AAA2-1735929C6259")> _
Public Interface cBDRS_CSAS606_SICompServRating
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by SteelICompStrengthRating (DispId 29). It has the same capacity-only shape as
''' cBDRS_CSAS606_SICompStr, under its own Guid.
''' </summary>
<System.Runtime.InteropServices.Guid("ABA1954D-F412-4464-8CE4-409FAC38D65E")> _
Public Interface cBDRS_CSAS606_SICompStrRating
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Uses the four-member capacity-and-demand shape with the same DispIds, signatures and argument
''' order as cBDRS_CSAS606_SICompCnstNS. Because its Guid differs, a COM client bound to one of
''' these interfaces cannot use the other.
''' </summary>
<System.Runtime.InteropServices.Guid("2AC2E1C4-18F2-44D5-94BB-8E2126CF392A")> _
Public Interface cBDRS_CJ_D62_04_CBoxFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' The demand value is keyed by RequestName, DemandName and Item, and it returns through the
	''' ByRef Value argument.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	''' <summary>
	''' DispId 4 is the highest number in this four-member shape, matching the layout of every other
	''' four-member interface in this file.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by cBDRS_EUROCODE.ConcBoxFlexure (DispId 1). Unlike cBDRS_CJ_D62_04_CBoxFlex, it has
''' only the capacity pair and no demand accessors.
''' </summary>
<System.Runtime.InteropServices.Guid("CA6DA165-91EF-4D78-9F88-44756964DF41")> _
Public Interface cBDRS_EUROCODE_CBoxFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Another four-member capacity-and-demand group, with the same DispId layout as
''' cBDRS_CJ_D62_04_CBoxFlex.
''' </summary>
<System.Runtime.InteropServices.Guid("5CF7EAA5-411F-4A00-AE5D-C7A9152BEA3A")> _
Public Interface cBDRS_CJ_D62_04_CBoxPrin
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This four-member group uses the standard layout, so DispId 2 is GetDemandParam and DispId 3 is
''' SetCapacityParam.
''' </summary>
<System.Runtime.InteropServices.Guid("437AD769-F9D0-47BB-BED5-0AA7FE07A5D2")> _
Public Interface cBDRS_CJ_D62_04_CBoxCrkPrin
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This four-member group uses the same DemandName-keyed demand accessors as its CJ_D62_04
''' siblings.
''' </summary>
<System.Runtime.InteropServices.Guid("351E80FC-C0DD-423B-8427-666D5DF1E2E4")> _
Public Interface cBDRS_CJ_D62_04_CBoxStress
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The last four-member group in the CJ_D62_04 family has the same argument order, so a caller
''' written for one of these groups matches its signatures.
''' </summary>
<System.Runtime.InteropServices.Guid("1C07624E-C661-459B-8529-E5989D256E8E")> _
Public Interface cBDRS_CJ_D62_04_CBoxCrkStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Unlike the CJ_D62_04 groups before it, this one has only the capacity pair, with DispIds 1 and
''' 2.
''' </summary>
<System.Runtime.InteropServices.Guid("B6DB3502-93CA-4227-8280-57A1A6C12574")> _
Public Interface cBDRS_CJ_D62_04_CBoxCrkWth
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' A capacity-only group with DispIds 1 and 2.
''' </summary>
<System.Runtime.InteropServices.Guid("29CA7C39-D53E-458E-B310-11C12D9D35AD")> _
Public Interface cBDRS_CJ_D62_04_CBoxTdnStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The shear shape adds a String-valued capacity pair to the numeric one. Its DispIds interleave as
''' numeric Get 1, string Get 2, numeric Set 3, string Set 4, so a late-bound caller must choose the
''' String variant by name or by DispId to move text values. Every shear group declared in this file
''' has this shape, and no other group does.
''' </summary>
<System.Runtime.InteropServices.Guid("0002BBC8-00EA-48A9-9396-541F7C4641EC")> _
Public Interface cBDRS_CJ_D62_04_CBoxShear
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' The text value comes back through the ByRef String Value, and the Integer result is a
	''' separate return.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	''' <summary>
	''' Takes the same RequestName and Item keys as the numeric SetCapacityParam. The two differ
	''' only in the type of Value, so the type decides which member is called.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Root of the cBDRS_EUROCODE group, with 38 members numbered DispId 1 through 38 without gaps.
''' DispIds 1 to 15 carry the same member names as cBDRS_CAN_CSA_S6_06, but inserting
''' SteelICompRebar at 16 and SteelUCompRebar at 21 shifts every later number. A DispId cached for
''' one root therefore cannot be reused against the other.
''' </summary>
<System.Runtime.InteropServices.Guid("B09C0700-E8D2-426F-9590-1D963C4D1411")> _
Public Interface cBDRS_EUROCODE
	
	' --- Interface Properties ---
	
	<System.Runtime.InteropServices.DispId(1)> ReadOnly Property ConcBoxFlexure() As cBDRS_EUROCODE_CBoxFlex
	<System.Runtime.InteropServices.DispId(2)> ReadOnly Property ConcBoxShear() As cBDRS_EUROCODE_CBoxShr
	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property ConcBoxStress() As cBDRS_EUROCODE_CBoxStr
	<System.Runtime.InteropServices.DispId(4)> ReadOnly Property ConcBox2Flexure() As cBDRS_EUROCODE_CBox2Flex
	<System.Runtime.InteropServices.DispId(5)> ReadOnly Property ConcBox2Shear() As cBDRS_EUROCODE_CBox2Shr
	<System.Runtime.InteropServices.DispId(6)> ReadOnly Property ConcBox2Stress() As cBDRS_EUROCODE_CBox2Str
	<System.Runtime.InteropServices.DispId(7)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
	<System.Runtime.InteropServices.DispId(8)> Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(9)> ReadOnly Property PrecastCompFlexure() As cBDRS_EUROCODE_PCCompFlex
	<System.Runtime.InteropServices.DispId(10)> ReadOnly Property PrecastCompShear() As cBDRS_EUROCODE_PCCompShr
	<System.Runtime.InteropServices.DispId(11)> ReadOnly Property PrecastCompStress() As cBDRS_EUROCODE_PCCompStr
	<System.Runtime.InteropServices.DispId(12)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
	<System.Runtime.InteropServices.DispId(13)> Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(14)> ReadOnly Property SteelICompConstruct() As cBDRS_EUROCODE_SICmpCnstr
	<System.Runtime.InteropServices.DispId(15)> ReadOnly Property SteelICompConstructNonStgd() As cBDRS_EUROCODE_SICmpCnstNS
	''' <summary>
	''' Present in this root only, where it takes DispId 16, the number held by SteelICompService in
	''' cBDRS_CAN_CSA_S6_06.
	''' </summary>
	<System.Runtime.InteropServices.DispId(16)> ReadOnly Property SteelICompRebar() As cBDRS_EUROCODE_SICompSrvRb
	<System.Runtime.InteropServices.DispId(17)> ReadOnly Property SteelICompService() As cBDRS_EUROCODE_SICompServ
	''' <summary>
	''' This property has the same name as in cBDRS_CAN_CSA_S6_06 but returns a different interface
	''' type, cBDRS_EUROCODE_SICompUlt, so early-bound code written against one root will not
	''' compile against the other.
	''' </summary>
	<System.Runtime.InteropServices.DispId(18)> ReadOnly Property SteelICompStrength() As cBDRS_EUROCODE_SICompUlt
	''' <summary>
	''' The SteelUComp properties sit at DispIds 19 to 23, one number higher than in
	''' cBDRS_CAN_CSA_S6_06 because of the insertion at 16.
	''' </summary>
	<System.Runtime.InteropServices.DispId(19)> ReadOnly Property SteelUCompConstruct() As cBDRS_EUROCODE_SteelUCompConstructibility
	<System.Runtime.InteropServices.DispId(20)> ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
	<System.Runtime.InteropServices.DispId(21)> ReadOnly Property SteelUCompRebar() As cBDRS_EUROCODE_SteelUCompServiceRebar
	<System.Runtime.InteropServices.DispId(22)> ReadOnly Property SteelUCompService() As cBDRS_EUROCODE_SteelUCompService
	<System.Runtime.InteropServices.DispId(23)> ReadOnly Property SteelUCompStrength() As cBDRS_EUROCODE_SteelUCompUltimate
	''' <summary>
	''' DispIds 24 to 26 add Crack groups for the ConcBox, ConcBox2 and PrecastComp families, which
	''' cBDRS_CAN_CSA_S6_06 does not expose.
	''' </summary>
	<System.Runtime.InteropServices.DispId(24)> ReadOnly Property ConcBoxCrack() As cBDRS_EUROCODE_CBoxCrack
	<System.Runtime.InteropServices.DispId(25)> ReadOnly Property ConcBox2Crack() As cBDRS_EUROCODE_CBox2Crack
	<System.Runtime.InteropServices.DispId(26)> ReadOnly Property PrecastCompCrack() As cBDRS_EUROCODE_PCCompCrack
	''' <summary>
	''' From DispId 27 the section families come in blocks of four, always in the order Flexure,
	''' Shear, Stress, Crack: ConcTBeam at 27 to 30, ConcSlab at 31 to 34 and ConcSolid at 35 to 38.
	''' </summary>
	<System.Runtime.InteropServices.DispId(27)> ReadOnly Property ConcTBeamFlexure() As cBDRS_EUROCODE_ConTBeamFlex
	<System.Runtime.InteropServices.DispId(28)> ReadOnly Property ConcTBeamShear() As cBDRS_EUROCODE_ConTBeamShr
	<System.Runtime.InteropServices.DispId(29)> ReadOnly Property ConcTBeamStress() As cBDRS_EUROCODE_ConTBeamStr
	<System.Runtime.InteropServices.DispId(30)> ReadOnly Property ConcTBeamCrack() As cBDRS_EUROCODE_ConTBeamCrack
	''' <summary>
	''' ConcSlab takes DispIds 31 to 34, directly after the ConcTBeam block.
	''' </summary>
	<System.Runtime.InteropServices.DispId(31)> ReadOnly Property ConcSlabFlexure() As cBDRS_EUROCODE_ConcSlabFlex
	<System.Runtime.InteropServices.DispId(32)> ReadOnly Property ConcSlabShear() As cBDRS_EUROCODE_ConcSlabShr
	<System.Runtime.InteropServices.DispId(33)> ReadOnly Property ConcSlabStress() As cBDRS_EUROCODE_ConcSlabStr
	<System.Runtime.InteropServices.DispId(34)> ReadOnly Property ConcSlabCrack() As cBDRS_EUROCODE_ConcSlabCrack
	''' <summary>
	''' ConcSolid fills DispIds 35 to 38, closing the root, so a member added here would start at
	''' 39.
	''' </summary>
	<System.Runtime.InteropServices.DispId(35)> ReadOnly Property ConcSolidFlexure() As cBDRS_EUROCODE_ConcSolidFlex
	<System.Runtime.InteropServices.DispId(36)> ReadOnly Property ConcSolidShear() As cBDRS_EUROCODE_ConcSolidShr
	<System.Runtime.InteropServices.DispId(37)> ReadOnly Property ConcSolidStress() As cBDRS_EUROCODE_ConcSolidStr
	<System.Runtime.InteropServices.DispId(38)> ReadOnly Property ConcSolidCrack() As cBDRS_EUROCODE_ConcSolidCrack
End Interface

''' <summary>
''' Returned by cBDRS_EUROCODE.ConcBox2Crack (DispId 25), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("4D9B31AC-AABE-4991-B982-774E045AE1FE")> _
Public Interface cBDRS_EUROCODE_CBox2Crack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcBox2Flexure (DispId 4), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("DCCCAF24-5955-4E3A-A42C-815A6F8E05FA")> _
Public Interface cBDRS_EUROCODE_CBox2Flex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcBox2Shear (DispId 5). Like every shear group here, it carries the interleaved
''' numeric and String capacity pairs.
''' </summary>
<System.Runtime.InteropServices.Guid("657FB2E8-6FAA-4DAA-8AA7-DAF1248667DF")> _
Public Interface cBDRS_EUROCODE_CBox2Shr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' Text capacity values for this group come back through the ByRef String argument rather than
	''' through the numeric getter.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by ConcBox2Stress (DispId 6), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("202D9C0B-BEFA-485D-87C2-0F1A2F493663")> _
Public Interface cBDRS_EUROCODE_CBox2Str
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcBoxCrack (DispId 24), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("945E75A3-17C2-4123-9CCD-C27BEA1F7CFF")> _
Public Interface cBDRS_EUROCODE_CBoxCrack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcBoxShear (DispId 2) and follows the four-member shear layout with the String
''' pair at DispIds 2 and 4.
''' </summary>
<System.Runtime.InteropServices.Guid("D12D3F5E-ADB5-4D2E-A765-F0A9D678983C")> _
Public Interface cBDRS_EUROCODE_CBoxShr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by ConcBoxStress (DispId 3), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("0F7D2ED1-4DCD-4C26-BD84-B6E42C2D708C")> _
Public Interface cBDRS_EUROCODE_CBoxStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcTBeamCrack (DispId 30), the last member of the ConcTBeam block.
''' </summary>
<System.Runtime.InteropServices.Guid("BEF96D01-B56C-4245-B3CA-1FC742653962")> _
Public Interface cBDRS_EUROCODE_ConTBeamCrack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcTBeamFlexure (DispId 27), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("97A9C940-0C2B-43B0-AD4E-058E6703E6A5")> _
Public Interface cBDRS_EUROCODE_ConTBeamFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcTBeamShear (DispId 28), with both numeric and String capacity pairs.
''' </summary>
<System.Runtime.InteropServices.Guid("12665D60-E105-40EC-9F2B-B9B0984592F9")> _
Public Interface cBDRS_EUROCODE_ConTBeamShr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by ConcTBeamStress (DispId 29), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("8A433D32-2120-4B44-91C5-CA555B4F5559")> _
Public Interface cBDRS_EUROCODE_ConTBeamStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSlabCrack (DispId 34), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("33AF5329-4E38-47EE-BA11-9697A6E98E0F")> _
Public Interface cBDRS_EUROCODE_ConcSlabCrack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSlabFlexure (DispId 31), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("75466E29-693A-46B8-88C6-442E66170E25")> _
Public Interface cBDRS_EUROCODE_ConcSlabFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSlabShear (DispId 32), with the shear layout: numeric Get 1, string Get 2,
''' numeric Set 3, string Set 4.
''' </summary>
<System.Runtime.InteropServices.Guid("64C7735B-C20D-4D7C-AD5A-7FEF7ED73422")> _
Public Interface cBDRS_EUROCODE_ConcSlabShr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by ConcSlabStress (DispId 33), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("7ECE660D-3A35-4924-AC3D-FBB4D6ADC69E")> _
Public Interface cBDRS_EUROCODE_ConcSlabStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSolidCrack (DispId 38), the highest-numbered member of the root.
''' </summary>
<System.Runtime.InteropServices.Guid("823F9923-9240-42DB-A3A7-6D798AB7AF6E")> _
Public Interface cBDRS_EUROCODE_ConcSolidCrack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSolidFlexure (DispId 35), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("E9398A39-C291-4CFD-B317-766EDB023EA1")> _
Public Interface cBDRS_EUROCODE_ConcSolidFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by ConcSolidShear (DispId 36), with both numeric and String capacity pairs.
''' </summary>
<System.Runtime.InteropServices.Guid("3F626454-75E9-4ABE-9987-3FB88A912065")> _
Public Interface cBDRS_EUROCODE_ConcSolidShr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by ConcSolidStress (DispId 37), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("162ED8DC-1F99-4DDC-AC74-2EF640C3AF3F")> _
Public Interface cBDRS_EUROCODE_ConcSolidStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by PrecastCompCrack (DispId 26), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("52E57A6A-322D-4B48-A0A9-C71D0ADBC97B")> _
Public Interface cBDRS_EUROCODE_PCCompCrack
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by PrecastCompFlexure (DispId 9), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("633A4B66-0710-4852-B9B1-4FB6F8565A5C")> _
Public Interface cBDRS_EUROCODE_PCCompFlex
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by PrecastCompShear (DispId 10), with the String capacity pair alongside the numeric
''' one.
''' </summary>
<System.Runtime.InteropServices.Guid("AE5920F0-B1D5-41D3-84C9-BB1B1DDCA47C")> _
Public Interface cBDRS_EUROCODE_PCCompShr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Returned by PrecastCompStress (DispId 11), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("BC15F70E-4C80-4EF6-B7A2-E920D29D3E5D")> _
Public Interface cBDRS_EUROCODE_PCCompStr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by SteelICompConstructNonStgd (DispId 15). It is the only cBDRS_EUROCODE_ group
''' declared here with demand accessors, and its layout matches cBDRS_CSAS606_SICompCnstNS.
''' </summary>
<System.Runtime.InteropServices.Guid("A762A033-4F07-4FD6-BB06-0B34ACFE25A2")> _
Public Interface cBDRS_EUROCODE_SICmpCnstNS
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' A demand value is addressed by RequestName, DemandName and Item together, and it returns
	''' through the ByRef Value argument.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(3)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(4)> Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by SteelICompConstruct (DispId 14), with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("255B0C8F-09E9-4435-8D12-265E4A372D5D")> _
Public Interface cBDRS_EUROCODE_SICmpCnstr
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Returned by SteelICompService (DispId 17 in this root, one higher than in cBDRS_CAN_CSA_S6_06),
''' with the capacity-only shape.
''' </summary>
<System.Runtime.InteropServices.Guid("85C05B42-B29F-41E0-B7AA-B53498668524")> _
Public Interface cBDRS_EUROCODE_SICompServ
	
	' --- Interface Methods ---
	
	<System.Runtime.InteropServices.DispId(1)> Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	''' <summary>
	''' Takes Value ByVal and the same RequestName and Item keys as this interface's
	''' GetCapacityParam.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
