' Declares the COM contract for named layout lines with horizontal and vertical alignment data. A
' line is created with AddNew or AddCopy, positioned with SetGeneralData, and shaped with
' SetHorizontalLayoutData and SetVerticalLayoutData. The getters return the same data plus values
' the setters do not take, such as global coordinates, initial bearing and grade, and segment type
' text. GetDiscretizedLayoutLine returns the line as a series of points, while
' GetLayoutLineAtStations returns values at stations the caller supplies. Every member returns an
' Integer.
Imports System.Runtime.InteropServices
<Guid("322e14ae-ec2f-444b-8962-9dd9b35be319")> _
Public Interface cBMLayoutLine

    <DispId(1)> _
    Function Count() As Integer

    <DispId(2)> _
    Function Delete( _
        ByVal Name As String) _
        As Integer

    <DispId(3)> _
    Function ChangeName( _
        ByVal Name As String, _
        ByVal Newname As String) _
        As Integer

    <DispId(4)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName() As String) _
        As Integer

    ''' <summary>
    ''' The getter returns InitialStation, InitialBearing, InitialGrade and EndStation, none of
    ''' which SetGeneralData accepts.
    ''' </summary>
    <DispId(5)> _
    Function GetGeneralData( _
        ByVal Name As String, _
        ByRef CoordinateSystem As String, _
        ByRef StartX As Double, _
        ByRef StartY As Double, _
        ByRef StartZ As Double, _
        ByRef StartGlobalX As Double, _
        ByRef StartGlobalY As Double, _
        ByRef StartGlobalZ As Double, _
        ByRef InitialStation As Double, _
        ByRef InitialBearing As String, _
        ByRef InitialGrade As Double, _
        ByRef EndStation As Double) _
        As Integer

    ''' <summary>
    ''' Bearing is a String array here but a Double array in the two point-sampling methods.
    ''' </summary>
    <DispId(6)> _
    Function GetHorizontalLayoutData( _
        ByVal Name As String, _
        ByRef NumberSegments As Integer, _
        ByRef SegmentType() As Integer, _
        ByRef SegmentTypeText() As String, _
        ByRef Station() As Double, _
        ByRef Radius() As Double, _
        ByRef Bearing() As String) _
        As Integer

    ''' <summary>
    ''' SegmentTypeText is returned beside the integer codes and has no counterpart in
    ''' SetVerticalLayoutData.
    ''' </summary>
    <DispId(7)> _
    Function GetVerticalLayoutData( _
        ByVal Name As String, _
        ByRef NumberSegments As Integer, _
        ByRef SegmentType() As Integer, _
        ByRef SegmentTypeText() As String, _
        ByRef Station() As Double, _
        ByRef Grade() As Double, _
        ByRef CoordinateSystem As String, _
        ByRef Z() As Double, _
        ByRef GlobalZ() As Double) _
        As Integer

    <DispId(8)> _
    Function GetDiscretizedLayoutLine( _
        ByVal Name As String, _
        ByRef CoordinateSystem As String, _
        ByRef NumberPoints As Integer, _
        ByRef Station() As Double, _
        ByRef X() As Double, _
        ByRef Y() As Double, _
        ByRef Z() As Double, _
        ByRef GlobalX() As Double, _
        ByRef GlobalY() As Double, _
        ByRef GlobalZ() As Double, _
        ByRef Grade() As Double, _
        ByRef Bearing() As Double, _
        ByRef Radius() As Double) _
        As Integer
    
    ''' <summary>
    ''' NumberStations and Station are inputs; the global coordinate, grade, bearing and radius
    ''' arrays come back for the requested stations.
    ''' </summary>
    <DispId(9)> _
    Function GetLayoutLineAtStations( _
        ByVal Name As String, _
        ByVal NumberStations As Integer, _
        ByRef Station() As Double, _
        ByRef GlobalX() As Double, _
        ByRef GlobalY() As Double, _
        ByRef GlobalZ() As Double, _
        ByRef Grade() As Double, _
        ByRef Bearing() As Double, _
        ByRef Radius() As Double) _
        As Integer

    <DispId(10)> _
    Function SetGeneralData( _
        ByVal Name As String, _
        ByVal CoordinateSystem As String, _
        ByVal StartX As Double, _
        ByVal StartY As Double, _
        ByVal StartZ As Double) _
        As Integer

    <DispId(11)> _
    Function SetHorizontalLayoutData( _
        ByVal Name As String, _
        ByVal NumberSegments As Integer, _
        ByRef SegmentType() As Integer, _
        ByRef Station() As Double, _
        ByRef Radius() As Double, _
        ByRef Bearing() As String) _
        As Integer

    ''' <summary>
    ''' Z is given in the coordinate system named by CoordinateSystem, which this setter takes
    ''' ByVal.
    ''' </summary>
    <DispId(12)> _
    Function SetVerticalLayoutData( _
        ByVal Name As String, _
        ByVal NumberSegments As Integer, _
        ByRef SegmentType() As Integer, _
        ByRef Station() As Double, _
        ByRef Grade() As Double, _
        ByVal CoordinateSystem As String, _
        ByRef Z() As Double) _
        As Integer

    <DispId(13)> _
    Function AddNew( _
        ByRef Name As String) _
        As Integer

    <DispId(14)> _
    Function AddCopy( _
        ByRef Name As String, _
        ByVal LayoutLineToCopy As String) _
        As Integer
End Interface
