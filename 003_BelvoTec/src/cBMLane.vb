' Declares the COM contract for named lanes defined from layout lines. A lane's stations and
' settings are read and written through GetLaneFromLayoutLine and SetLaneFromLayoutLine, and
' floating lanes through their own pair. GetLaneCenterlinePoints returns the lane centerline both
' in a named coordinate system and in global coordinates. Array arguments in these methods are
' parallel and sized by the count argument beside them. Every member returns an Integer.
Imports System.Runtime.InteropServices
<Guid("1af03c7e-f0fa-4944-922c-53428cd6e9be")> _
Public Interface cBMLane
    <DispId(1)> _
    Function Count() As Integer

    <DispId(2)> _
    Function Delete( _
        ByVal Name As String) _
        As Integer

    <DispId(3)> _
    Function ChangeName(ByVal Name As String, _
        ByVal Newname As String) _
        As Integer

    ''' <summary>
    ''' LaneType is returned per name, in an array parallel to MyName.
    ''' </summary>
    <DispId(4)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName() As String, _
        ByRef LaneType() As Integer) _
        As Integer

    ''' <summary>
    ''' Station data comes back as arrays read with NumberLaneStations. Color and Notes are ByRef
    ''' here, so VB writes them back to the caller.
    ''' </summary>
    <DispId(5)> _
    Function GetLaneFromLayoutLine(ByVal Name As String, _
    ByRef NumberLaneStations As Integer, _
    ByRef LayoutLine() As String, _
    ByRef Station() As Double, _
    ByRef Offset() As Double, _
    ByRef Width() As Double, _
    ByRef Radius() As Double, _
    ByRef LaneType As Integer, _
    ByRef LoadGroup As String, _
    ByRef LeftEdgeIsExterior As Boolean, _
    ByRef RightEdgeIsExterior As Boolean, _
    ByRef MaxDiscAlongLane As Double, _
    ByRef MaxDiscAcrossLane As Double, _
    ByRef UseDiscFactorSpan As Boolean, _
        ByRef UseDiscFactorLane As Boolean, _
        ByRef DiscFactorSpan As Double, _
        ByRef DiscFactorLane As Double, _
        ByRef Color As Integer, _
        ByRef Notes As String) _
    As Integer

    ''' <summary>
    ''' Returns seven parallel arrays of NumberFloatingLanes entries; the start and end of each
    ''' floating lane each come as a type code plus a station.
    ''' </summary>
    <DispId(6)> _
    Function GetFloatingLaneData(ByVal Name As String, _
        ByRef NumberFloatingLanes As Integer, _
        ByRef FloatingLaneName() As String, _
    ByRef Width() As Double, _
    ByRef ImportanceFactor() As Double, _
    ByRef StartStationType() As Integer, _
    ByRef StartStation() As Double, _
    ByRef EndStationType() As Integer, _
    ByRef EndStation() As Double) _
    As Integer

    ''' <summary>
    ''' CoordinateSystem is ByRef and names the system for X, Y and Z, while GlobalX, GlobalY and
    ''' GlobalZ give the same points in global coordinates.
    ''' </summary>
    <DispId(7)> _
    Function GetLaneCenterlinePoints(ByVal Name As String, _
        ByRef CoordinateSystem As String, _
        ByRef NumberPoints As Integer, _
    ByRef X() As Double, _
    ByRef Y() As Double, _
    ByRef Z() As Double, _
    ByRef GlobalX() As Double, _
    ByRef GlobalY() As Double, _
    ByRef GlobalZ() As Double) _
    As Integer

    ''' <summary>
    ''' Color and Notes are Optional. When a VB caller omits them, its compiler inserts the declared
    ''' defaults at the call site, so changing these defaults affects only callers that are
    ''' recompiled.
    ''' </summary>
    <DispId(8)> _
    Function SetLaneFromLayoutLine(ByVal Name As String, _
    ByVal NumberLaneStations As Integer, _
    ByRef LayoutLine() As String, _
    ByRef Station() As Double, _
    ByRef Offset() As Double, _
    ByRef Width() As Double, _
    ByRef Radius() As Double, _
    ByVal LaneType As Integer, _
    ByVal LoadGroup As String, _
    ByVal LeftEdgeIsExterior As Boolean, _
    ByVal RightEdgeIsExterior As Boolean, _
    ByVal MaxDiscAlongLane As Double, _
    ByVal MaxDiscAcrossLane As Double, _
    ByVal UseDiscFactorSpan As Boolean, _
    ByVal UseDiscFactorLane As Boolean, _
    ByVal DiscFactorSpan As Double, _
    ByVal DiscFactorLane As Double, _
    Optional ByVal Color As Integer = -1, _
    Optional ByVal Notes As String = "") _
    As Integer

    <DispId(9)> _
    Function SetFloatingLaneData(ByVal Name As String, _
    ByVal NumberFloatingLanes As Integer, _
    ByRef FloatingLaneName() As String, _
    ByRef Width() As Double, _
    ByRef ImportanceFactor() As Double, _
    ByRef StartStationType() As Integer, _
    ByRef StartStation() As Double, _
    ByRef EndStationType() As Integer, _
    ByRef EndStation() As Double) _
    As Integer

    ''' <summary>
    ''' Both Name and LayoutLineName are ByRef, so the implementation can write back to either.
    ''' </summary>
    <DispId(10)> _
    Function AddNewFromLayoutLine( _
    ByRef Name As String, _
    ByRef LayoutLineName As String) _
    As Integer

    ''' <summary>
    ''' LaneToCopy names the source lane, and Name is ByRef as in AddNewFromLayoutLine.
    ''' </summary>
    <DispId(11)> _
    Function AddCopy( _
    ByRef Name As String, _
        ByVal LaneToCopy As String) _
        As Integer

End Interface
