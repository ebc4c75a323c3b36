Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' A bent assignment is keyed by the bent name plus SpanNameBeforeBent, the span that precedes
''' the bent. BentDirection is text, Row or Column, setting the bent perpendicular or parallel
''' to the bridge object angle. The bearing calls also take BearingLocation. It is 1 for a
''' single bearing or uniform spacing, and for types 2 to 4 it runs from 1 up to the number of
''' components, counted from the left end of the bent. Single column-in-line bents accept
''' BearingAssignmentType 1, 5 or 6 only, while wall and double column-in-line bents accept 1 to
''' 6. The superstructure assignment pair carries twelve values in a fixed order, including the
''' diaphragms before and after the bent and two mesh flags. Overwrite gives per-bearing
''' overrides, and SuperstructureRestrainerOverwrite gives per-girder restrainer overrides.
''' DispIds run 1 to 13 in declaration order, and that order fixes both late-bound dispatch and
''' early-bound slot order.
''' </summary>
<Guid("746a13eb-f650-4b17-afe9-a313d2a2d439")> _
Public Interface cBMBentAssign

	' Access object for setting "Bent Assignment"
	<DispId(1)> ReadOnly Property Overwrite() As cBMBentAssignOverwrite

	' Access object for setting "Bearing Assignment"
	<DispId(2)> ReadOnly Property SuperstructureRestrainerOverwrite() As cBMBentAssignSuperstructureRestrainerOverwrite

	' Get assignment of bent to support at bent
	<DispId(3)> Function GetSupportName(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef BentSupportName As String) As Integer

	' Set assignment of bent to support at bent
	<DispId(4)> Function SetSupportName(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BentSupportName As String) As Integer

	' Get assignment of bent to substructure 
	'
	' Direction values:
	'    Row: bent direction is perpendicular 
	'             to the angle of the bridge object
	'    Column: bent direction is parallel 
	'             to the angle of the bridge object
	<DispId(5)> Function GetBentAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef BentProperty As String, ByRef BentDirection As String) As Integer

	' Set assignment of bent to substructure 
	'
	' Direction values:
	'    Row: bent direction is perpendicular 
	'             to the angle of the bridge object
	'    Column: bent direction is parallel 
	'             to the angle of the bridge object
	<DispId(6)> Function SetBentAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BentProperty As String, ByVal BentDirection As String) As Integer

	' Get elevation and horizontal offset of bent assignment
	<DispId(7)> Function GetBentLocation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer

	' Set elevation and horizontal offset of bent assignment
	<DispId(8)> Function SetBentLocation(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer

	' Get assignment to superstructure
	<DispId(9)> Function GetSuperstructureAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByRef SuperstructureIsContinousAtBent As Boolean, ByRef DiaphragmBeforeBent As String, ByRef InternalDiaphragmBeforeBent As String, ByRef DiaphragmAfterBent As String, ByRef InternalDiaphragmAfterBent As String, ByRef ClosurePourDiaphragm As String, ByRef Restrainer As String, ByRef RestrainerElevation As Double, ByRef MeshSuperstructureToMatchBent As Boolean, ByRef MeshSteelUGirderToMatchBent As Boolean) As Integer

	' Set assignment to superstructure
	<DispId(10)> Function SetSuperstructureAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal SuperstructureIsContinousAtBent As Boolean, ByVal DiaphragmBeforeBent As String, ByVal InternalDiaphragmBeforeBent As String, ByVal DiaphragmAfterBent As String, ByVal InternalDiaphragmAfterBent As String, ByVal ClosurePourDiaphragm As String, ByVal Restrainer As String, ByVal RestrainerElevation As Double, ByVal MeshSuperstructureToMatchBent As Boolean, ByVal MeshSteelUGirderToMatchBent As Boolean) As Integer

	'Get the method used in assigning bearing assignment to the bent 
	' 
	' For a single column bent: 
	'   BearingAssignmentType values:
	'	1 - Assign 1 Bearing Component to Bent
	'	5 - Use uniform spacing for bearing to bent about superstructure width
	'	6 - Use uniform spacing for bearing to bent about bent width
	'
	' For a wall type bent or double column-in-line bent:
	'   BearingAssignmentType values:
	'   1 - Assign 1 Bearing Component to Bent
	'	2 - Assign 2 Bearing Components to Bent about Bent Width
	'	3 - Assign 3 Bearing Components to Bent about Bent Width
	'	4 - Assign 4 Bearing Components to Bent about Bent Width
	'	5 - Use uniform spacing for bearing to bent about superstructure width
	'	6 - Use uniform spacing for bearing to bent about bent width
	'
	'BearingLocation values:
	'   Location of a bearing at the bent
	'	Uniform Spacing: "1"
	'	2 Components About Bent Width: "1" or "2"
	'	3 Components About Bent Width: "1" or "2" or "3"
	'	4 Components About Bent Width: "1" or "2" or "3" or "4"
	<DispId(11)> Function GetBearingAssignmentType(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef BearingAssignmentType As Integer) As Integer

	' Get assignment of bearings at bent
	'BearingLocation values:
	'   For Single Bearing Assignment to Bent, this value is "1"
	'   For two, three or four Bearings, this is the location of the bearing 
	' 
	'For Single Column-in-Line Bent this is value is "1"
	'For a Single Bent (of a type other than Single Column-in-Line), this value is
	'the position of # where Bearing # is at the left end of the bent and the maximum
	'Bearing # is at the right end of the bent 
	<DispId(12)> Function GetBearingAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByRef BearingAssignmentType As Integer, ByRef BearingProperty As String, ByRef RestrainerProperty As String, ByRef ElevationAtLayoutLine As Double, ByRef RotationAngle As Double, ByRef NumberOfBearings As Integer, ByRef UniformSpacing As Double, ByRef BearingOffset As Double) As Integer

	'Set assignment of bearings at bent
	'
	'For a Single Column in Line Bent this is value is "1". 
	'For a Single Bent (of a type other than Single Column-in-Line), this value is
	'the position of # where Bearing # is at the left end of the bent and the maximum
	'Bearing # is at the right end of the bent 
	'This is the location that the bearing component is assigned 
	' 
	'BearingAssignmentType values:
	'Single Column-in-Line Bearing Assignment Types:
	'1 - Assign 1 Bearing Component to Bent
	'5 - Use uniform spacing for bearing to bent about superstructure width
	'6 - Use uniform spacing for bearing to bent about bent width
	'
	'Single Bent Bearing Assignment Types:
	'1 - Assign 1 Bearing Component to Bent
	'2 - Assign 2 Bearing Components to Bent about Bent Width
	'3 - Assign 3 Bearing Components to Bent about Bent Width
	'4 - Assign 4 Bearing Components to Bent about Bent Width
	'5 - Use uniform spacing for bearing to bent about superstructure width
	'6 - Use uniform spacing for bearing to bent about bent width
	<DispId(13)> Function SetBearingAssignment(ByVal Name As String, ByVal SpanNameBeforeBent As String, ByVal BearingLocation As Integer, ByVal BearingAssignmentType As Integer, ByVal BearingProperty As String, ByVal RestrainerProperty As String, ByVal ElevationAtLayoutLine As Double, ByVal RotationAngle As Double, ByVal NumberOfBearings As Integer, ByVal UniformSpacing As Double, ByVal BearingOffset As Double) As Integer

End Interface
