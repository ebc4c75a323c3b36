' Declares four COM-visible interfaces with identical members: reading and writing an overwrite
' for a named item under an integer item number, and reading and writing a preference by item
' number. They differ only in name and Guid, and none derives from a shared base. A caller
' handling more than one of them must hold and call each interface type separately. The
' code-specific properties of cDesignSteel return these types.
Imports System.Runtime.InteropServices

''' <summary>
''' Each of these interfaces needs its own Guid. Two interfaces sharing one would be
''' indistinguishable to COM clients.
''' </summary>
<Guid("740B851F-B2EB-4207-B252-163593C76968")> _
Public Interface cDStEN1993_1_1_2022

    ''' <summary>
    ''' Name and Item select the entry. Value and the ProgDet flag are both returned ByRef.
    ''' </summary>
    <DispId(1)> Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

    <DispId(2)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ''' <summary>
    ''' ItemType is Optional with eItemType.Objects as its default, and that default is compiled
    ''' into callers. Value is ByVal here, whereas GetOverwrite passes it ByRef.
    ''' </summary>
    <DispId(3)> Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' This is the setter counterpart of GetPreference. It takes the same Item number and passes
    ''' Value ByVal instead of ByRef.
    ''' </summary>
    <DispId(4)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
<Guid("A4DA369C-6BCC-4883-980E-15F46099A17C")> _
Public Interface cDStEurocode_3_2005

    <DispId(1)> Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

    <DispId(2)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    <DispId(3)> Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(4)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
<Guid("25E467B4-0400-444D-8CA5-1FD2E0BE276E")> _
Public Interface cDStSP16_13330_2011

    <DispId(1)> Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

    <DispId(2)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    <DispId(3)> Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(4)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
<Guid("EA5E36F3-A20E-483A-9581-75B2C70D0083")> _
Public Interface cDStSP16_13330_2017

    <DispId(1)> Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

    <DispId(2)> Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    <DispId(3)> Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(4)> Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
