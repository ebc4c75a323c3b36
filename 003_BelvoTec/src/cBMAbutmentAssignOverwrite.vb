Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' These are per-bearing overrides of an abutment's bearing assignment, keyed by abutment name,
''' AbutmentLocation and BearingNumber. Every Get and Set pair carries an Include flag alongside
''' the value, so each field has its own flag. Count fills NumberOverwriteAssignments and the
''' OverwrittenBearing array with the numbers of the bearings that carry overrides. AddCopy
''' takes its values from BearingNumberToCopy at the same abutment and location. Property names
''' are strings, elevation, angle and offset are Double, and the U-girder bearing count is
''' Integer. Members 1 to 19 match cBMAbutmentAssignOverwrite in name, order and DispId, with
''' AbutmentLocation standing where the bent version has SpanNameBeforeBent and BearingLocation.
''' Keep the two in step when either changes. The FoundationSpring pair at DispIds 20 and 21
''' exists only here. The interface is exposed as dual by default, so declaration order also
''' fixes the slot order that early-bound clients use.
''' </summary>
<Guid("c98ff2a5-30d7-4882-9339-51764f8c1fb5")> _
Public Interface cBMAbutmentAssignOverwrite

    ' Get the number of overwrite assignments at an abutment
    <DispId(1)> Function Count(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenBearing() As Integer) As Integer

    ' Add a new overwrite assignment
    <DispId(2)> Function AddNew(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer

    ' Add an overwrite assignment that matches another bearing assignment
    <DispId(3)> Function AddCopy(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal BearingNumberToCopy As Integer) As Integer

    ' Removes the assigned overwrites to a specific bearing
    <DispId(4)> Function Delete(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer

    ' Clears all the assigned overwrites from all bearings
    <DispId(5)> Function ClearAll(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer) As Integer

    ' Get the bearing property value for bearing of abutment 
    <DispId(6)> Function GetBearingProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer

    ' Set the bearing property value for bearing of abutment 
    <DispId(7)> Function SetBearingProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer

    ' Get the second bearing property value for bearing of abutment
    <DispId(8)> Function GetBearingPropertySecond(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer

    ' Set the second bearing property value for bearing of abutment
    <DispId(9)> Function SetBearingPropertySecond(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer

    ' Get the restrainer property value for bearing of abutment
    <DispId(10)> Function GetRestrainerProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer

    ' Set the restrainer property value for bearing of abutment
    <DispId(11)> Function SetRestrainerProperty(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer

    ' Get the bearing elevation for bearing of abutment 
    <DispId(12)> Function GetBearingElevation(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer

    ' Set the bearing elevation for bearing of abutment 
    <DispId(13)> Function SetBearingElevation(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingElevation As Double) As Integer

    ' Get the rotation angle for bearing of abutment 
    <DispId(14)> Function GetBearingRotationAngle(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RotationAngle As Double) As Integer

    ' Set the rotation angle for bearing of abutment 
    <DispId(15)> Function SetBearingRotationAngle(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RotationAngle As Double) As Integer

    ' Get the offset for bearing of abutment 
    <DispId(16)> Function GetBearingOffset(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingOffset As Double) As Integer

    ' Set the offset for bearing of abutment 
    <DispId(17)> Function SetBearingOffset(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingOffset As Double) As Integer

    ' Get the number of bearings for steel U-girder for bearing of abutment 
    <DispId(18)> Function GetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef NumberBearings As Integer) As Integer

    ' Set the number of bearings for steel U-girder for bearing of abutment 
    <DispId(19)> Function SetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal NumberBearings As Integer) As Integer

    ' Get the foundation spring property value for bearing of abutment
    <DispId(20)> Function GetFoundationSpring(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef FoundationSpringProperty As String) As Integer

    ' Set the foundation spring property value for bearing of abutment
    <DispId(21)> Function SetFoundationSpring(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal FoundationSpringProperty As String) As Integer

End Interface
