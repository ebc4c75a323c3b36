Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Assignments are keyed by abutment name plus AbutmentLocation, an integer index.
''' BearingAssignmentType takes codes 1 to 6 as listed on GetBearingAssignmentType. Codes 1 to 4
''' place that many bearing components across the abutment width, and 5 and 6 use uniform
''' spacing about the superstructure or abutment width. The same codes apply to
''' GetBearingAssignment and SetBearingAssignment. Each Get and Set pair keeps an identical
''' argument order, differing only in ByRef versus ByVal, and that order is part of the COM
''' contract. Per-bearing overrides sit behind Overwrite, not in these calls.
''' </summary>
<Guid("bddaf732-b0fd-4d2f-8c86-0c79bfdcfa51")> _
Public Interface cBMAbutmentAssign

    ' Access object for setting "Bearing Assignment"
    <DispId(1)> ReadOnly Property Overwrite() As cBMAbutmentAssignOverwrite

    ' Get assignment to superstructure.
    <DispId(2)> Function GetSuperstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef SupportName As String, ByRef AbutmentDirection As String, ByRef DiaphragmProperty As String, ByRef InteriorDiaphragm As String, ByRef ClosurePourDiaphragm As String, ByRef DiaphragmOffsetLocation As Integer) As Integer

    ' Set assignment to superstructure.
    <DispId(3)> Function SetSuperstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal SupportName As String, ByVal AbutmentDirection As String, ByVal DiaphragmProperty As String, ByVal InteriorDiaphragm As String, ByVal ClosurePourDiaphragm As String, ByVal DiaphragmOffsetLocation As Integer) As Integer

    ' Get assignment to substructure 
    <DispId(4)> Function GetSubstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef SubstructureType As Integer, ByRef AbutmentOrBentProperty As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer

    ' Set assignment to substructure 
    <DispId(5)> Function SetSubstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal SubstructureType As Integer, ByVal AbutmentOrBentProperty As String, ByVal Elevation As Double, ByVal HorizontalOffset As Double) As Integer

    ' Get assignment of bearings at abutment
    <DispId(6)> Function GetBearingAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef BearingAssignmentType As Integer, ByRef BearingProperty As String, ByRef RestrainerProperty As String, ByRef ElevationAtLayoutLine As Double, ByRef RotationAngle As Double, ByRef NumberOfBearings As Integer, ByRef UniformSpacing As Double, ByRef BearingOffset As Double) As Integer

    ' Set assignment of bearings at abutment
    <DispId(7)> Function SetBearingAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingAssignmentType As Integer, ByVal BearingProperty As String, ByVal RestrainerProperty As String, ByVal ElevationAtLayoutLine As Double, ByVal RotationAngle As Double, ByVal NumberOfBearings As Integer, ByVal UniformSpacing As Double, ByVal BearingOffset As Double) As Integer

    ' Get the method used in assigning bearing components to the abutment
    'BearingAssignmentType values:
    '1 - Assign 1 Bearing Component to Abutment
    '2 - Assign 2 Bearing Components to Abutment about Abutment Width
    '3 - Assign 3 Bearing Components to Abutment about Abutment Width
    '4 - Assign 4 Bearing Components to Abutment about Abutment Width
    '5 - Use Uniform Spacing for Bearing to Abutment About Superstructure Width
    '6 - Use Uniform Spacing for Bearing to Abutment About Abutment Width
    <DispId(8)> Function GetBearingAssignmentType(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef BearingAssignmentType As Integer) As Integer


End Interface
