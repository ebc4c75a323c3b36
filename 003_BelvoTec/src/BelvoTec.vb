''' <summary>
''' Declares the COM contract through which outside clients read and write named parameters on
''' individual check objects. Each interface carries a fixed Guid, so its COM identity stays the
''' same between builds. Each member carries a DispId, so late-bound callers can invoke it by
''' number. A value is addressed by a RequestName string plus an Item index, with doubles read
''' through a ByRef argument and written through a ByVal one, and every function also returns an
''' Integer. cBDRS_AS5100 and cBDRS_BS5400 act as roots whose read-only properties hand out child
''' interfaces declared here, so a client first obtains a root, then reads a property, then calls
''' Get or Set on the child.
''' </summary>
<Runtime.InteropServices.Guid("1C065869-152F-41C6-AE61-EFCA8FA74E34")>
Public Interface cBDRS_AA_L_07_PCCompStress

	''' <summary>
	''' DispId 1 is the number a late-bound client resolves GetCapacityParam to. The value read
	''' comes back in the ByRef Value, apart from the Integer the function returns. A caller that
	''' passes a literal or an expression still compiles in VB.NET, but the result lands in a
	''' temporary and is lost, so pass a variable.
	''' </summary>
	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' This mirrors GetCapacityParam with the same RequestName and Item key, but Value is ByVal, so
	''' only the Integer return flows back. In this interface, a later GetCapacityParam with the
	''' same key is the member that can read the value again.
	''' </summary>
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This has the same two members and DispIds as cBDRS_AA_L_07_PCCompStress. The distinct Guid is
''' what lets COM tell the two contracts apart, so two interfaces must never share a Guid.
''' </summary>
<Runtime.InteropServices.Guid("FFAB792F-FC80-4A2F-9B36-45F9E9A2D02A")>
Public Interface cBDRS_AA_L_07_SICompASMRt

	''' <summary>
	''' Item is a VB.NET Integer, which is 32 bits and reaches COM as a long. A VB6-style client
	''' must pass a Long here, because its own Integer is only 16 bits.
	''' </summary>
	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This interface adds demand access to the capacity pair. A demand value is keyed by RequestName,
''' DemandName and Item, where a capacity value uses only RequestName and Item. The four members are
''' numbered 1 to 4 in Get, Get, Set, Set order, so SetCapacityParam is DispId 3 here, not 2 as in
''' the two-member interfaces.
''' </summary>
<Runtime.InteropServices.Guid("0083A148-76BA-4AAE-934F-C1BE1D0C1F08")>
Public Interface cBDRS_AA_L_07_SICompConstNS

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	''' <summary>
	''' SetDemandParam takes the same three-part key as GetDemandParam, with Value passed ByVal, so
	''' a caller reads the stored value back through GetDemandParam.
	''' </summary>
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This is the two-member counterpart of cBDRS_AA_L_07_SICompConstNS above. Its capacity signatures
''' are the same, but it has no demand pair, and its SetCapacityParam sits at DispId 2.
''' </summary>
<Runtime.InteropServices.Guid("1FAB4C58-7A22-4AD3-9F73-76773A65DA46")>
Public Interface cBDRS_AA_L_07_SICompConstr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' In every two-member interface, Get is DispId 1 and Set is DispId 2. Because that pairing holds
''' throughout, one late-bound helper can drive any of them by the same numbers.
''' </summary>
<Runtime.InteropServices.Guid("27F6AD77-C2FB-43D3-92CC-BC7A56970082")>
Public Interface cBDRS_AA_L_07_SICompFatig

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This shares its member list with its neighbours and is told apart from them only by its Guid.
''' </summary>
<Runtime.InteropServices.Guid("34167BFD-9156-402F-9D6D-898ED6B8D243")>
Public Interface cBDRS_AA_L_07_SICompLFMServiceRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' These interfaces take the default dual layout. Their vtable slots therefore follow declaration
''' order, so swapping Get and Set here would break early-bound clients even if the DispIds moved
''' with the members.
''' </summary>
<Runtime.InteropServices.Guid("8B0E76DE-05B3-4822-80D8-01FD0B3C86B0")>
Public Interface cBDRS_AA_L_07_SICompLFMStrRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This uses the plain capacity-only shape: one double getter and one double setter keyed by
''' RequestName and Item.
''' </summary>
<Runtime.InteropServices.Guid("B717CD12-5FAB-48AE-962A-BCA0183AD832")>
Public Interface cBDRS_AA_L_07_SICompServ

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("5B928964-3FC6-462A-B49E-85EDE447AFDD")>
Public Interface cBDRS_AA_L_07_SICompServRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Adding a member to a published interface changes its layout under the old Guid. A new member
''' belongs in a new interface with its own Guid, not in this one.
''' </summary>
<Runtime.InteropServices.Guid("2795A7F1-CC9A-45E3-A48A-30C22A48A6E2")>
Public Interface cBDRS_AA_L_07_SICompStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("81955357-76C2-4D1D-B257-D0B7A67FD8A1")>
Public Interface cBDRS_AA_L_07_SICompStrRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This uses the same two-member capacity shape as the cBDRS_AA_L_07_SI interfaces above, under its
''' own Guid.
''' </summary>
<Runtime.InteropServices.Guid("F880311B-5E8A-4AEE-B518-E9ED658C619C")>
Public Interface cBDRS_AA_L_07_SINCompServRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("D17438C4-68A4-4846-9C48-A17D125218D8")>
Public Interface cBDRS_AA_L_07_SINCompStrRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This has the same four-member demand shape and DispId order as cBDRS_AA_L_07_SICompConstNS, so
''' in it too SetCapacityParam is DispId 3 and SetDemandParam is DispId 4.
''' </summary>
<Runtime.InteropServices.Guid("99F83315-C877-4B1E-B9AA-616DE9566E65")>
Public Interface cBDRS_AA_L_07_SUCompConstNS

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' Over COM, the ByRef Double marshals as a pointer to a double. The implementation writes the
	''' demand value through that pointer into the caller's variable.
	''' </summary>
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This is a two-member capacity interface that pairs with cBDRS_AA_L_07_SUCompConstNS in the same
''' way that cBDRS_AA_L_07_SICompConstr pairs with its demand-bearing partner.
''' </summary>
<Runtime.InteropServices.Guid("73BEF545-F263-4D38-AA5C-E8DD652A975E")>
Public Interface cBDRS_AA_L_07_SUCompConstr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("57D3BE55-5F33-47FB-BDD8-FEF98C6E20E4")>
Public Interface cBDRS_AA_L_07_SUCompFatig

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("055825ED-B664-4C67-B8C3-3F6602662EA5")>
Public Interface cBDRS_AA_L_07_SUCompServ

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("EA9835B3-FC13-4A9B-BADC-5B53EA454F51")>
Public Interface cBDRS_AA_L_07_SUCompServRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("81483D6A-CB10-4982-90FB-452B431AE09B")>
Public Interface cBDRS_AA_L_07_SUCompStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("C9D10B90-B5BD-4A86-8A21-A37EE4A6E27A")>
Public Interface cBDRS_AA_L_07_SUCompStrRt

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This begins the cBDRS_AA_S_02 group, and its plain two-member shape matches the cBDRS_AA_L_07
''' interfaces.
''' </summary>
<Runtime.InteropServices.Guid("02453EDF-C67E-420B-BC15-CF71EAE24240")>
Public Interface cBDRS_AA_S_02_CBoxFlex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This interface carries the demand pair, using the same Get, Get, Set, Set numbering as the other
''' demand-bearing interfaces.
''' </summary>
<Runtime.InteropServices.Guid("52FD115A-C01F-4956-8E84-7FBA9C2141DC")>
Public Interface cBDRS_AA_S_02_CBoxPrin

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This interface adds string-valued parameters under the same RequestName and Item addressing. The
''' string getter and setter take DispIds 2 and 4, interleaved with the double members, so
''' SetCapacityParam is again DispId 3.
''' </summary>
<Runtime.InteropServices.Guid("24A78D0F-D5FA-4FCD-B9C8-BFF60012D6DA")>
Public Interface cBDRS_AA_S_02_CBoxShear

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' The ByRef String marshals as a BSTR pointer by default, so the text the implementation
	''' assigns replaces the caller's string. Nothing in this signature ties a string item to the
	''' double item with the same key.
	''' </summary>
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	''' <summary>
	''' The string setter takes its text ByVal, so only the Integer return comes back. The caller
	''' keeps its own copy of the string.
	''' </summary>
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' This interface carries the demand pair, not the string pair. Within the cBDRS_AA_S_02 group, the
''' demand pair appears in CBoxPrin and CBoxStress, and the string pair only in CBoxShear.
''' </summary>
<Runtime.InteropServices.Guid("7286327F-DA5B-4478-A61C-A3B47AA980AF")>
Public Interface cBDRS_AA_S_02_CBoxStress

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This root interface has its own check-type and live-load members, and it also exposes three
''' child interfaces through read-only properties at DispIds 5 to 7. A caller reaches a child by
''' reading one of these properties first.
''' </summary>
<Runtime.InteropServices.Guid("7A2A84F6-870A-4E37-A45C-FF89B370153A")>
Public Interface cBDRS_AS5100

	''' <summary>
	''' GetCheckType is keyed by RequestName alone, with no Item index. The check type comes back as
	''' an Integer through ByRef CheckType, apart from the function's own Integer return.
	''' </summary>
	<Runtime.InteropServices.DispId(1)>
	Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
	
	''' <summary>
	''' GetLiveLoadDistrib uses the same RequestName and Item addressing as the capacity getters and
	''' returns a double through ByRef Value.
	''' </summary>
	<Runtime.InteropServices.DispId(2)>
	Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	''' <summary>
	''' SetCheckType takes CheckType ByVal. Reading it back goes through GetCheckType at DispId 1.
	''' </summary>
	<Runtime.InteropServices.DispId(3)>
	Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	''' <summary>
	''' ReadOnly means a client can fetch this child but cannot assign a replacement through the
	''' root. Because the property is typed as cBDRS_AS5100_PCCompFlex, changing that child's Guid
	''' or layout also affects callers that go through this root.
	''' </summary>
	<Runtime.InteropServices.DispId(5)>
	ReadOnly Property PrecastCompFlexure() As cBDRS_AS5100_PCCompFlex
	
	''' <summary>
	''' This property returns the shear child, which is the only one of the three children with
	''' string-valued members.
	''' </summary>
	<Runtime.InteropServices.DispId(6)>
	ReadOnly Property PrecastCompShear() As cBDRS_AS5100_PCCompShear
	
	<Runtime.InteropServices.DispId(7)>
	ReadOnly Property PrecastCompStress() As cBDRS_AS5100_PCCompStress
	
End Interface

''' <summary>
''' This child is reached through PrecastCompFlexure on cBDRS_AS5100 and has the two-member capacity
''' shape.
''' </summary>
<Runtime.InteropServices.Guid("F7435770-054D-4151-B0DE-79C744C290BD")>
Public Interface cBDRS_AS5100_PCCompFlex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This child has four members, so its SetCapacityParam is DispId 3. A caller moving from the
''' flexure child to this one must not reuse DispId 2 for the setter.
''' </summary>
<Runtime.InteropServices.Guid("F9055A87-6A54-4292-8257-FAFA8B7365F0")>
Public Interface cBDRS_AS5100_PCCompShear

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("625EAB6C-DA73-49AD-BD27-CD613534B16A")>
Public Interface cBDRS_AS5100_PCCompStress

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' DispIds 1 to 7 here have the same names and argument lists as in cBDRS_AS5100, but the
''' properties return the cBDRS_BS5400 child types. DispIds 8 to 11 add four steel children.
''' Appending any new member after DispId 11 keeps the existing numbers and vtable slots intact.
''' </summary>
<Runtime.InteropServices.Guid("90F7BEB5-E423-4BF3-B60B-E57D821B3472")>
Public Interface cBDRS_BS5400

	<Runtime.InteropServices.DispId(1)>
	Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(5)>
	ReadOnly Property PrecastCompFlexure() As cBDRS_BS5400_PCCompFlex
	
	''' <summary>
	''' The child type here is named cBDRS_BS5400_PCCompShr, not Shear as in the AS5100 root. This
	''' is the one precast child of this root that carries the string pair.
	''' </summary>
	<Runtime.InteropServices.DispId(6)>
	ReadOnly Property PrecastCompShear() As cBDRS_BS5400_PCCompShr
	
	<Runtime.InteropServices.DispId(7)>
	ReadOnly Property PrecastCompStress() As cBDRS_BS5400_PCCompStr
	
	''' <summary>
	''' SteelICompConstruct returns the two-member cBDRS_BS5400_SICompCnstr. The next property
	''' returns cBDRS_BS5400_SICompCnstNS, whose type name differs by only a few letters, so check
	''' the return type when wiring callers.
	''' </summary>
	<Runtime.InteropServices.DispId(8)>
	ReadOnly Property SteelICompConstruct() As cBDRS_BS5400_SICompCnstr
	
	''' <summary>
	''' This property returns the demand-bearing child. It is the only property on this root whose
	''' child has GetDemandParam and SetDemandParam.
	''' </summary>
	<Runtime.InteropServices.DispId(9)>
	ReadOnly Property SteelICompConstructNonStgd() As cBDRS_BS5400_SICompCnstNS
	
	<Runtime.InteropServices.DispId(10)>
	ReadOnly Property SteelICompService() As cBDRS_BS5400_SICompServ
	
	<Runtime.InteropServices.DispId(11)>
	ReadOnly Property SteelICompStrength() As cBDRS_BS5400_SICompStr
	
End Interface

''' <summary>
''' This is the flexure child of cBDRS_BS5400, with Get at DispId 1 and Set at DispId 2.
''' </summary>
<Runtime.InteropServices.Guid("EBBBBE34-8874-4451-A755-7DB53A08E597")>
Public Interface cBDRS_BS5400_PCCompFlex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This is the shear child, with the string pair interleaved at DispIds 2 and 4.
''' </summary>
<Runtime.InteropServices.Guid("93C3B537-F90F-4959-872A-197185D0C2B5")>
Public Interface cBDRS_BS5400_PCCompShr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("98294501-BE70-4324-A45C-3343DE170117")>
Public Interface cBDRS_BS5400_PCCompStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This child is reached through SteelICompConstructNonStgd. A demand value needs all three keys,
''' RequestName, DemandName and Item.
''' </summary>
<Runtime.InteropServices.Guid("87C6861B-BEB7-46B7-A29D-4493778E8E53")>
Public Interface cBDRS_BS5400_SICompCnstNS

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This child is reached through SteelICompConstruct and has only the capacity pair.
''' </summary>
<Runtime.InteropServices.Guid("BFF8B698-75A0-4CB4-A83D-C285458FE649")>
Public Interface cBDRS_BS5400_SICompCnstr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("4309EA62-595F-426B-84DD-739DE0748463")>
Public Interface cBDRS_BS5400_SICompServ

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("373E489E-399A-4D95-97DE-FE05DEC03BC0")>
Public Interface cBDRS_BS5400_SICompStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This begins the cBDRS_CANCSAS606 group. Each Rating interface repeats its partner's member list
''' exactly, so only the Guid separates, for example, cBDRS_CANCSAS606_CBox2Flex from
''' cBDRS_CANCSAS606_CBox2FlexRating.
''' </summary>
<Runtime.InteropServices.Guid("9733B853-366B-4BA3-AEDA-3038B8685123")>
Public Interface cBDRS_CANCSAS606_CBox2Flex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("8CDE224B-D0E5-4799-BED5-4E6C60A4EF67")>
Public Interface cBDRS_CANCSAS606_CBox2FlexRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The shear interfaces in this group carry the string pair, with the same layout as
''' cBDRS_AA_S_02_CBoxShear. In each of them SetCapacityParam sits at DispId 3.
''' </summary>
<Runtime.InteropServices.Guid("13A5BCBB-1CEC-4E6F-BDBE-900B50F9FC83")>
Public Interface cBDRS_CANCSAS606_CBox2Shr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' This interface matches cBDRS_CANCSAS606_CBox2Shr member for member, and the two are kept apart
''' only by their Guids.
''' </summary>
<Runtime.InteropServices.Guid("19DE5F81-D30B-4C87-A3E5-4401BB2C4C5B")>
Public Interface cBDRS_CANCSAS606_CBox2ShrRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("862C60E6-278A-4D82-9DDF-783584DC6EEC")>
Public Interface cBDRS_CANCSAS606_CBox2Str

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("975DBB61-D800-4F52-92C7-9A4BAB40C990")>
Public Interface cBDRS_CANCSAS606_CBoxFlex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("36A2CAA2-B72F-4698-A576-0DEFEF42FAD4")>
Public Interface cBDRS_CANCSAS606_CBoxFlexRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("2DB9D6E2-1D52-4623-985E-D33A513BAC28")>
Public Interface cBDRS_CANCSAS606_CBoxShr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

''' <summary>
''' Among the precast and box interfaces in this group, only those named with Shr carry the string
''' members.
''' </summary>
<Runtime.InteropServices.Guid("9B3E45DD-97AA-487D-9E38-A511E71524BA")>
Public Interface cBDRS_CANCSAS606_CBoxShrRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("78A7F191-B270-4BDD-BE6F-53A634553E8C")>
Public Interface cBDRS_CANCSAS606_CBoxStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' The precast interfaces in this group follow the same Flex, FlexRating, Shr, ShrRating, Str
''' pattern as the CBox ones.
''' </summary>
<Runtime.InteropServices.Guid("89FCE4B5-381E-4A90-858C-1C46510465D3")>
Public Interface cBDRS_CANCSAS606_PCCompFlex

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("D7E2D0AC-4815-4C7B-B05F-8FB70CB17443")>
Public Interface cBDRS_CANCSAS606_PCCompFlexRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("F6ADA5FC-66E3-4FA3-ABD2-133E34BAAE8F")>
Public Interface cBDRS_CANCSAS606_PCCompShr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("AB0657EB-2E86-42B8-8F9E-F220F215A7E4")>
Public Interface cBDRS_CANCSAS606_PCCompShrRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer
End Interface

<Runtime.InteropServices.Guid("2EF429BE-0794-4DF0-A139-C4A4C75173C6")>
Public Interface cBDRS_CANCSAS606_PCCompStr

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' These names begin with cBDRS_CANCSA_S6_06, not the cBDRS_CANCSAS606 prefix above. COM binds by
''' Guid, but code that looks these types up by name must use the exact spelling.
''' </summary>
<Runtime.InteropServices.Guid("E4CE799D-FDDF-4EA7-8074-E161D9DEB5E0")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompConstructibility

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This is the only interface in the cBDRS_CANCSA_S6_06 group with the demand pair. Its DispIds
''' follow the same Get, Get, Set, Set order as the other demand-bearing interfaces.
''' </summary>
<Runtime.InteropServices.Guid("D6E17657-FACA-40FE-B739-D52D1018E35D")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(3)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(4)>
	Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("ADDE008B-4E27-46C7-A6AD-91112AA2D10A")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompService

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This interface has the same two members as cBDRS_CANCSA_S6_06_SteelUCompService and is told
''' apart from it only by its Guid.
''' </summary>
<Runtime.InteropServices.Guid("1EDB1569-3FD4-482F-8C66-FA4325964BC4")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompServiceRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<Runtime.InteropServices.Guid("B002559C-4E14-41D8-9FC8-14EDFAF8A719")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompStrength

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' This is the last interface in the file. Like every two-member interface here, it fixes Get at
''' DispId 1 and Set at DispId 2.
''' </summary>
<Runtime.InteropServices.Guid("4EE8D2CA-AACA-47AD-AAB6-4C0F474D9BE8")>
Public Interface cBDRS_CANCSA_S6_06_SteelUCompStrengthRating

	<Runtime.InteropServices.DispId(1)>
	Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer
	
	<Runtime.InteropServices.DispId(2)>
	Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
