' Exposes layout lines through the cBMLayoutLine interface, passing each call and its arguments
' unchanged to ObjInner and returning the inner Integer result. A line can be created with AddNew
' or AddCopy, given a start point with SetGeneralData, and given horizontal and vertical segments
' through the two layout setters. The getters read that data back, and the discretized and
' at-station calls return sampled geometry. The wrapper keeps no state between calls and enforces
' no call order.
Option Strict Off
Option Explicit On

Friend Class wBMLayoutLine
    Inherits cWrapper(Of cBMLayoutLine)
    Implements cBMLayoutLine
    Private Function cBMLayoutLine_Count() As Integer Implements cBMLayoutLine.Count
        cBMLayoutLine_Count = ObjInner.Count
    End Function
    Private Function cBMLayoutLine_Delete(ByVal Name As String) As Integer Implements cBMLayoutLine.Delete
        cBMLayoutLine_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLayoutLine_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLayoutLine.ChangeName
        cBMLayoutLine_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    Private Function cBMLayoutLine_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMLayoutLine.GetNameList
        cBMLayoutLine_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    ''' <summary>
    ''' Returns more than SetGeneralData accepts. The global start coordinates, initial station,
    ''' bearing, grade and end station are read here but are not set through this wrapper.
    ''' </summary>
    Private Function cBMLayoutLine_GetGeneralData(ByVal Name As String, ByRef CoordinateSystem As String, ByRef StartX As Double, ByRef StartY As Double, ByRef StartZ As Double, ByRef StartGlobalX As Double, ByRef StartGlobalY As Double, ByRef StartGlobalZ As Double, ByRef InitialStation As Double, ByRef InitialBearing As String, ByRef InitialGrade As Double, ByRef EndStation As Double) As Integer Implements cBMLayoutLine.GetGeneralData
        cBMLayoutLine_GetGeneralData = ObjInner.GetGeneralData(Name, CoordinateSystem, StartX, StartY, StartZ, StartGlobalX, StartGlobalY, StartGlobalZ, InitialStation, InitialBearing, InitialGrade, EndStation)
    End Function
    ''' <summary>
    ''' Returns SegmentTypeText alongside the integer SegmentType codes, whereas the matching setter
    ''' takes only the integer codes.
    ''' </summary>
    Private Function cBMLayoutLine_GetHorizontalLayoutData(ByVal Name As String, ByRef NumberSegments As Integer, ByRef SegmentType() As Integer, ByRef SegmentTypeText() As String, ByRef Station() As Double, ByRef Radius() As Double, ByRef Bearing() As String) As Integer Implements cBMLayoutLine.GetHorizontalLayoutData
        cBMLayoutLine_GetHorizontalLayoutData = ObjInner.GetHorizontalLayoutData(Name, NumberSegments, SegmentType, SegmentTypeText, Station, Radius, Bearing)
    End Function
    ''' <summary>
    ''' CoordinateSystem is ByRef and is reported with Z, and GlobalZ also comes back; the setter
    ''' takes Z but no GlobalZ.
    ''' </summary>
    Private Function cBMLayoutLine_GetVerticalLayoutData(ByVal Name As String, ByRef NumberSegments As Integer, ByRef SegmentType() As Integer, ByRef SegmentTypeText() As String, ByRef Station() As Double, ByRef Grade() As Double, ByRef CoordinateSystem As String, ByRef Z() As Double, ByRef GlobalZ() As Double) As Integer Implements cBMLayoutLine.GetVerticalLayoutData
        cBMLayoutLine_GetVerticalLayoutData = ObjInner.GetVerticalLayoutData(Name, NumberSegments, SegmentType, SegmentTypeText, Station, Grade, CoordinateSystem, Z, GlobalZ)
    End Function
    ''' <summary>
    ''' Bearing comes back here as a Double array, whereas the horizontal layout methods carry
    ''' bearings as strings.
    ''' </summary>
    Private Function cBMLayoutLine_GetDiscretizedLayoutLine(ByVal Name As String, ByRef CoordinateSystem As String, ByRef NumberPoints As Integer, ByRef Station() As Double, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef GlobalX() As Double, ByRef GlobalY() As Double, ByRef GlobalZ() As Double, ByRef Grade() As Double, ByRef Bearing() As Double, ByRef Radius() As Double) As Integer Implements cBMLayoutLine.GetDiscretizedLayoutLine
        cBMLayoutLine_GetDiscretizedLayoutLine = ObjInner.GetDiscretizedLayoutLine(Name, CoordinateSystem, NumberPoints, Station, X, Y, Z, GlobalX, GlobalY, GlobalZ, Grade, Bearing, Radius)
    End Function
    ''' <summary>
    ''' NumberStations and the Station array are the inputs. The global coordinate, grade, bearing
    ''' and radius arrays are outputs for those stations, and no local coordinates or coordinate
    ''' system are returned.
    ''' </summary>
    Private Function cBMLayoutLine_GetLayoutLineAtStations(ByVal Name As String, ByVal NumberStations As Integer, ByRef Station() As Double, ByRef GlobalX() As Double, ByRef GlobalY() As Double, ByRef GlobalZ() As Double, ByRef Grade() As Double, ByRef Bearing() As Double, ByRef Radius() As Double) As Integer Implements cBMLayoutLine.GetLayoutLineAtStations
        cBMLayoutLine_GetLayoutLineAtStations = ObjInner.GetLayoutLineAtStations(Name, NumberStations, Station, GlobalX, GlobalY, GlobalZ, Grade, Bearing, Radius)
    End Function
    ''' <summary>
    ''' Only the coordinate system and the start point can be set through this call.
    ''' </summary>
    Private Function cBMLayoutLine_SetGeneralData(ByVal Name As String, ByVal CoordinateSystem As String, ByVal StartX As Double, ByVal StartY As Double, ByVal StartZ As Double) As Integer Implements cBMLayoutLine.SetGeneralData
        cBMLayoutLine_SetGeneralData = ObjInner.SetGeneralData(Name, CoordinateSystem, StartX, StartY, StartZ)
    End Function
    ''' <summary>
    ''' NumberSegments is ByVal, and the four arrays go ByRef straight to the inner call unchanged.
    ''' </summary>
    Private Function cBMLayoutLine_SetHorizontalLayoutData(ByVal Name As String, ByVal NumberSegments As Integer, ByRef SegmentType() As Integer, ByRef Station() As Double, ByRef Radius() As Double, ByRef Bearing() As String) As Integer Implements cBMLayoutLine.SetHorizontalLayoutData
        cBMLayoutLine_SetHorizontalLayoutData = ObjInner.SetHorizontalLayoutData(Name, NumberSegments, SegmentType, Station, Radius, Bearing)
    End Function
    ''' <summary>
    ''' CoordinateSystem is ByVal here and sits between Grade and Z, which is the same position it
    ''' has in GetVerticalLayoutData.
    ''' </summary>
    Private Function cBMLayoutLine_SetVerticalLayoutData(ByVal Name As String, ByVal NumberSegments As Integer, ByRef SegmentType() As Integer, ByRef Station() As Double, ByRef Grade() As Double, ByVal CoordinateSystem As String, ByRef Z() As Double) As Integer Implements cBMLayoutLine.SetVerticalLayoutData
        cBMLayoutLine_SetVerticalLayoutData = ObjInner.SetVerticalLayoutData(Name, NumberSegments, SegmentType, Station, Grade, CoordinateSystem, Z)
    End Function
    ''' <summary>
    ''' Name is ByRef, so the name the inner call leaves for the new line reaches the caller.
    ''' </summary>
    Private Function cBMLayoutLine_AddNew(ByRef Name As String) As Integer Implements cBMLayoutLine.AddNew
        cBMLayoutLine_AddNew = ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' Only Name can come back changed; LayoutLineToCopy is passed by value.
    ''' </summary>
    Private Function cBMLayoutLine_AddCopy(ByRef Name As String, ByVal LayoutLineToCopy As String) As Integer Implements cBMLayoutLine.AddCopy
        cBMLayoutLine_AddCopy = ObjInner.AddCopy(Name, LayoutLineToCopy)
    End Function
    ''' <summary>
    ''' Hands the inner object and version to cWrapper; nothing else is initialised.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
