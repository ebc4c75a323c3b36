' Declares seven COM-visible interfaces, one for each design code named in the type, and all seven
' have the same two members. GetPreference reads a numeric preference, chosen by an Integer Item,
' into the caller's Value, and SetPreference writes one. The interfaces share no state with each
' other. cBridgeDesign exposes each one through a read-only property, so a caller first takes a
' code's property and then calls these methods on it.
Option Explicit On

''' <summary>
''' The Guid attribute fixes the identity that COM clients see for this interface. Each of the seven
''' interfaces has a different Guid, and changing one breaks clients compiled against the old
''' identity.
''' </summary>
<System.Runtime.InteropServices.Guid("92802325-6ccd-4365-94e2-e919611c9e93")> _
Public Interface cBD_JTG_D62_2004
    ''' <summary>
    ''' Value is ByRef, so the value read lands in the caller's variable and the Integer return
    ''' stays free for a separate result. DispId 1 and 2 fix the late-bound dispatch numbers, and
    ''' they are the same in all seven interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("b3cb05d3-b8ef-4163-b7e1-2458ee524c1b")> _
Public Interface cBD_AASHTO_STD_2002
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("22140436-5622-4841-b34c-55091c39d5a6")> _
Public Interface cBD_AASHTO_LRFD_2007
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("e2c8bfec-775a-43a0-8b37-50302fa4c3b1")> _
Public Interface cBD_CAN_CSA_S6_06
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("461d8520-1a30-47b8-9165-14d8563ccf5d")> _
Public Interface cBD_EUROCODE
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("376f3bcc-000d-494b-af60-20872f7a0732")> _
Public Interface cBD_IRC2011
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

<System.Runtime.InteropServices.Guid("ec41079c-9267-4c47-a620-37e7e34ebf8e")> _
Public Interface cBD_RussianSNiP
    <System.Runtime.InteropServices.DispId(1)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer
    <System.Runtime.InteropServices.DispId(2)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
