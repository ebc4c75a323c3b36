Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Bearings are addressed by name. GetNameList returns MyName and MyType as parallel arrays of
''' NumberNames entries. GetBearingUser and SetBearingUser take six-element arrays whose element
''' order follows the DOF list Ux, Uy, Uz, Rx, Ry, Rz, so the same position in ReleaseType and
''' Stiffness refers to the same DOF. The ReleaseType codes here run 1 to 4 (None, User
''' Specified, Fixed, Free). They differ from the 0 to 2 codes used by the bent top release
''' calls, so the two cannot share constants. SetBearingUserOneDOF changes a single DOF, chosen
''' by its number 1 to 6.
''' </summary>
<Guid("48fa34b5-9855-48e5-a692-58364872bce4")> _
Public Interface cBMBearing

	' Get number of defined bearings
	<DispId(1)> Function Count() As Integer

	' Get bearing names
	'
	' Get array of all bearing names
	<DispId(2)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer

	' Delete bearing
	<DispId(3)> Function Delete(ByVal Name As String) As Integer

	' Change name of bearing
	<DispId(4)> Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

	' Add new (default) bearing
	<DispId(5)> Function AddNew(ByRef Name As String) As Integer

	' Add copy of bearing
	<DispId(6)> Function AddCopy(ByRef Name As String, ByVal BearingToCopy As String) As Integer

	' Get linked bearing
	<DispId(7)> Function GetBearingLink(ByVal Name As String, ByRef LinkName As String) As Integer

	' Set linked bearing
	<DispId(8)> Function SetBearingLink(ByVal Name As String, ByVal LinkName As String) As Integer

	' Get a user-defined bearing.  Array sizes are 6.
	'
	' ReleaseType values:
	'    1 - None 
	'    2 - User Specified
	'    3 - Fixed
	'    4 - Free
	'
	' DOF values (Degrees of Freedom order):
	'    1	- Ux, Translation in global X direction
	'    2	- Uy, Translation in global Y direction
	'    3	- Uz, Translation in global Z direction
	'    4	- Rx, Rotation about global X direction
	'    5	- Ry, Rotation about global Y direction
	'    6	- Rz, Rotation about global Z direction	
	<DispId(9)> Function GetBearingUser(ByVal Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double) As Integer

	' Set a user-defined bearing.  Array sizes are 6.
	' 
	' ReleaseType values:
	'    1 - None 
	'    2 - User Specified
	'    3 - Fixed
	'    4 - Free
	'
	' DOF values (Degrees of Freedom order):
	'    1	- Ux, Translation in global X direction
	'    2	- Uy, Translation in global Y direction
	'    3	- Uz, Translation in global Z direction
	'    4	- Rx, Rotation about global X direction
	'    5	- Ry, Rotation about global Y direction
	'    6	- Rz, Rotation about global Z direction	
	<DispId(10)> Function SetBearingUser(ByVal Name As String, ByRef ReleaseType() As Integer, ByRef Stiffness() As Double) As Integer

	' Set a user-defined bearing for one DOF.
	'
	' DOF values (Degrees of Freedom order):
	'    1	- Ux, Translation in global X direction
	'    2	- Uy, Translation in global Y direction
	'    3	- Uz, Translation in global Z direction
	'    4	- Rx, Rotation about global X direction
	'    5	- Ry, Rotation about global Y direction
	'    6	- Rz, Rotation about global Z direction	
	<DispId(11)> Function SetBearingUserOneDOF(ByVal Name As String, ByVal DOF As Integer, ByVal ReleaseType As Integer, ByVal Stiffness As Double) As Integer

End Interface
