' Declares the COM contract for deck sections. Read-only properties expose one sub-interface per
' section family, plus insertion point, load data, girder output force locations and user
' sections. The methods manage sections by name. AddNew takes an Integer BridgeSectionType of the
' same kind that GetNameList returns for each name. ConvertToUserSection creates a section whose
' name comes back in NewName.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("1A42B5B2-7438-41C7-A0BB-5511875D44A1")>
Public Interface cBMDeckSection

    ' Properties

<DispId(1)> ReadOnly Property InsertionPoint() As cBMDeckSectionInsertionPoint
<DispId(2)> ReadOnly Property LoadData() As cBMDeckSectionLoadData
<DispId(3)> ReadOnly Property GirderOutputForceLocations() As cBMDeckSectionGirderOutputForceLocations
<DispId(4)> ReadOnly Property PrecastConcreteIGirder() As cBMDeckSectionPrecastConcreteIGirder
<DispId(5)> ReadOnly Property SteelIGirder() As cBMDeckSectionSteelIGirder
<DispId(6)> ReadOnly Property ConcreteTeeBeam() As cBMDeckSectionConcreteTeeBeam
<DispId(7)> ReadOnly Property ConcreteSolidGirder() As cBMDeckSectionConcreteSolidGirder
<DispId(8)> ReadOnly Property ConcreteFlatSlab() As cBMDeckSectionConcreteFlatSlab
<DispId(9)> ReadOnly Property PrecastConcreteUGirder() As cBMDeckSectionPrecastConcreteUGirder
<DispId(10)> ReadOnly Property PrecastConcreteSuperTGirder() As cBMDeckSectionPrecastConcreteSuperTGirder
<DispId(11)> ReadOnly Property SteelUGirder() As cBMDeckSectionSteelUGirder
<DispId(12)> ReadOnly Property ConcreteBoxGirderVertical() As cBMDeckSectionConcreteBoxGirderVertical
<DispId(13)> ReadOnly Property ConcreteBoxGirderSloped() As cBMDeckSectionConcreteBoxGirderSloped
<DispId(14)> ReadOnly Property ConcreteBoxGirderClipped() As cBMDeckSectionConcreteBoxGirderClipped
<DispId(15)> ReadOnly Property ConcreteBoxGirderRadius() As cBMDeckSectionConcreteBoxGirderRadius
<DispId(16)> ReadOnly Property ConcreteBoxGirderSlopedMax() As cBMDeckSectionConcreteBoxGirderSlopedMax
<DispId(17)> ReadOnly Property ConcreteBoxGirderAASHTOPCIASBI() As cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI
<DispId(18)> ReadOnly Property ConcreteBoxGirderAdvanced() As cBMDeckSectionConcreteBoxGirderAdvanced
<DispId(19)> ReadOnly Property User() As cBMDeckSectionUser


' Methods 
    <DispId(20)> Function Count() As Integer
    <DispId(21)> Function Delete(ByVal Name As String) As Integer
    <DispId(22)> Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer
    ''' <summary>
    ''' Returns a third output, BridgeSectionType(), beside the names, so a caller gets each
    ''' section's type code without a further call.
    ''' </summary>
    <DispId(23)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef BridgeSectionType() As Integer) As Integer
    ''' <summary>
    ''' As with the bridge object Add calls, Name is ByRef, so read it back after the call.
    ''' </summary>
    <DispId(24)> Function AddNew(ByRef Name As String, ByVal BridgeSectionType As Integer) As Integer
    <DispId(25)> Function AddCopy(ByRef Name As String, ByVal BridgeSectionToCopy As String) As Integer
    ''' <summary>
    ''' Name stays ByVal and NewName is ByRef, so the converted result is a separate section reached
    ''' by the returned name.
    ''' </summary>
    <DispId(26)> Function ConvertToUserSection(ByVal Name As String, ByRef NewName As String) As Integer
    <DispId(27)> Function GetReferencePoint(ByVal Name As String, ByRef X As Double, ByRef Y As Double) As Integer
    ''' <summary>
    ''' Reports problems through the ByRef ErrorMessage string as well as through the Integer
    ''' return.
    ''' </summary>
    <DispId(28)> Function CheckParametricDeckSection(ByVal Name As String, ByRef ErrorMessage As String) As Integer
''' <summary>
''' ConcreteVoidedSlab takes DispId 29 between methods, because ids follow declaration order
''' whatever the member kind. A new member therefore takes 32, and existing ids stay where they are.
''' </summary>
<DispId(29)> ReadOnly Property ConcreteVoidedSlab() As cBMDeckSectionConcreteVoidedSlab
    ''' <summary>
    ''' Location1 and Location2 are Integers and Offset1 and Offset2 are Doubles, giving two
    ''' location-offset pairs, while ProfileType is an Integer code. The setter takes the same eight
    ''' values ByVal.
    ''' </summary>
    <DispId(30)> Function GetTopSlabProfileData(ByVal Name As String, ByRef ProfileType As Integer, ByRef LocationType1 As Integer, ByRef Location1 As Integer, ByRef Offset1 As Double, ByRef LocationType2 As Integer, ByRef Location2 As Integer, ByRef Offset2 As Double) As Integer
    <DispId(31)> Function SetTopSlabProfileData(ByVal Name As String, ByVal ProfileType As Integer, ByVal LocationType1 As Integer, ByVal Location1 As Integer, ByVal Offset1 As Double, ByVal LocationType2 As Integer, ByVal Location2 As Integer, ByVal Offset2 As Double) As Integer

End Interface
