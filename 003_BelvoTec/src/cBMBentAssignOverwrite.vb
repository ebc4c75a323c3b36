Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' These are per-bearing overrides at a bent, keyed by bent name, SpanNameBeforeBent,
''' BearingLocation and BearingNumber. A bearing number alone does not pick an override, because
''' Count and every other member also take the bearing location. Each value is paired with an
''' Include flag in both Get and Set. Count fills OverwrittenBearing with the bearing numbers
''' overridden at that one location. Members 1 to 19 follow cBMAbutmentAssignOverwrite in name,
''' order and DispId, with SpanNameBeforeBent and BearingLocation in place of AbutmentLocation.
''' There is no foundation spring pair here. AddCopy takes one bent, span and location, so it
''' copies only between bearings at that same location.
''' </summary>
<Guid("987dcee6-2182-4d49-a115-8dd5f67313f2")> _
Public Interface cBMBentAssignOverwrite

	' Get the number of overwrite assignments at a bent
	<DispId(1)> Function Count(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef NumberOverwriteAssignments As Integer, ByRef OverwrittenBearing() As Integer) As Integer

	' Add a new overwrite assignment
	<DispId(2)> Function AddNew(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer

	' Add an overwrite assignment that matches another bearing assignment
	<DispId(3)> Function AddCopy(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal BearingNumberToCopy As Integer) As Integer

	' Removes the assigned overwrites to a specific bearing
	<DispId(4)> Function Delete(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer

	' Clears all the assigned overwrites from all bearings
	<DispId(5)> Function ClearAll(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer) As Integer

	' Get the bearing property value for bearing of bent 
	<DispId(6)> Function GetBearingProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer

	' Set the bearing property value for bearing of bent 
	<DispId(7)> Function SetBearingProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer

	' Get the second bearing property value for bearing of bent
	<DispId(8)> Function GetBearingPropertySecond(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer

	' Set the second bearing property value for bearing of bent
	<DispId(9)> Function SetBearingPropertySecond(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingProperty As String) As Integer

	' Get the restrainer property value for bearing of bent
	<DispId(10)> Function GetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer

	' Set the restrainer property value for bearing of bent
	<DispId(11)> Function SetRestrainerProperty(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RestrainerProperty As String) As Integer

	' Get the bearing elevation for bearing of bent 
	<DispId(12)> Function GetBearingElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer

	' Set the bearing elevation for bearing of bent 
	<DispId(13)> Function SetBearingElevation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingElevation As Double) As Integer

	' Get the rotation angle for bearing of bent 
	<DispId(14)> Function GetBearingRotationAngle(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef RotationAngle As Double) As Integer

	' Set the rotation angle for bearing of bent 
	<DispId(15)> Function SetBearingRotationAngle(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal RotationAngle As Double) As Integer

	' Get the offset for bearing of bent 
	<DispId(16)> Function GetBearingOffset(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef BearingOffset As Double) As Integer

	' Set the offset for bearing of bent 
	<DispId(17)> Function SetBearingOffset(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal BearingOffset As Double) As Integer

	' Get the number of bearings for steel U-girder for bearing of bent 
	<DispId(18)> Function GetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByRef Include As Boolean, ByRef NumberBearings As Integer) As Integer

	' Set the number of bearings for steel U-girder for bearing of bent 
	<DispId(19)> Function SetNumberBearingsForSteelUGirder(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingNumber As Integer, ByVal Include As Boolean, ByVal NumberBearings As Integer) As Integer

End Interface
