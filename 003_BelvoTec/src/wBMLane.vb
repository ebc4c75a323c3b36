' Exposes lanes through the cBMLane interface by forwarding each member to ObjInner with the same
' arguments and returning the inner Integer result unchanged. Lanes can be listed, created from a
' layout line or copied, renamed and deleted. Each lane is read or rewritten as a whole through
' the layout-line pair, while floating-lane data and centerline points have their own calls keyed
' by the lane Name. ByRef counts and arrays pass straight through, so the inner object fills them
' for the caller.
Option Strict Off
Option Explicit On

Friend Class wBMLane
    Inherits cWrapper(Of cBMLane)
    Implements cBMLane
    Private Function cBMLane_Count() As Integer Implements cBMLane.Count
        cBMLane_Count = ObjInner.Count
    End Function
    Private Function cBMLane_Delete(ByVal Name As String) As Integer Implements cBMLane.Delete
        cBMLane_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLane_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLane.ChangeName
        cBMLane_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' NumberNames, MyName and LaneType are all ByRef outputs written by the inner call, so the
    ''' lane types come back together with the names.
    ''' </summary>
    Private Function cBMLane_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, ByRef LaneType() As Integer) As Integer Implements cBMLane.GetNameList
        cBMLane_GetNameList = ObjInner.GetNameList(NumberNames, MyName, LaneType)
    End Function
    ''' <summary>
    ''' Every argument after Name is ByRef, so this one call returns the whole lane definition. That
    ''' covers the station arrays counted by NumberLaneStations along with the edge, discretization,
    ''' factor, color and notes values.
    ''' </summary>
    Private Function cBMLane_GetLaneFromLayoutLine(ByVal Name As String, ByRef NumberLaneStations As Integer, ByRef LayoutLine() As String, ByRef Station() As Double, ByRef Offset() As Double, ByRef Width() As Double, ByRef Radius() As Double, ByRef LaneType As Integer, ByRef LoadGroup As String, ByRef LeftEdgeIsExterior As Boolean, ByRef RightEdgeIsExterior As Boolean, ByRef MaxDiscAlongLane As Double, ByRef MaxDiscAcrossLane As Double, ByRef UseDiscFactorSpan As Boolean, ByRef UseDiscFactorLane As Boolean, ByRef DiscFactorSpan As Double, ByRef DiscFactorLane As Double, ByRef Color As Integer, ByRef Notes As String) As Integer Implements cBMLane.GetLaneFromLayoutLine
        cBMLane_GetLaneFromLayoutLine = ObjInner.GetLaneFromLayoutLine(Name, NumberLaneStations, LayoutLine, Station, Offset, Width, Radius, LaneType, LoadGroup, LeftEdgeIsExterior, RightEdgeIsExterior, MaxDiscAlongLane, MaxDiscAcrossLane, UseDiscFactorSpan, UseDiscFactorLane, DiscFactorSpan, DiscFactorLane, Color, Notes)
    End Function
    Private Function cBMLane_GetFloatingLaneData(ByVal Name As String, ByRef NumberFloatingLanes As Integer, ByRef FloatingLaneName() As String, ByRef Width() As Double, ByRef ImportanceFactor() As Double, ByRef StartStationType() As Integer, ByRef StartStation() As Double, ByRef EndStationType() As Integer, ByRef EndStation() As Double) As Integer Implements cBMLane.GetFloatingLaneData
        cBMLane_GetFloatingLaneData = ObjInner.GetFloatingLaneData(Name, NumberFloatingLanes, FloatingLaneName, Width, ImportanceFactor, StartStationType, StartStation, EndStationType, EndStation)
    End Function
    ''' <summary>
    ''' CoordinateSystem is ByRef here, so the inner call reports it together with the local and
    ''' global coordinate arrays.
    ''' </summary>
    Private Function cBMLane_GetLaneCenterlinePoints(ByVal Name As String, ByRef CoordinateSystem As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef GlobalX() As Double, ByRef GlobalY() As Double, ByRef GlobalZ() As Double) As Integer Implements cBMLane.GetLaneCenterlinePoints
        cBMLane_GetLaneCenterlinePoints = ObjInner.GetLaneCenterlinePoints(Name, CoordinateSystem, NumberPoints, X, Y, Z, GlobalX, GlobalY, GlobalZ)
    End Function
    ''' <summary>
    ''' Uses the same argument order as GetLaneFromLayoutLine, but the scalars are ByVal and only
    ''' the station arrays stay ByRef. When Color or Notes is omitted, the declared defaults are
    ''' still passed explicitly, so the inner call always receives all nineteen arguments.
    ''' </summary>
    Private Function cBMLane_SetLaneFromLayoutLine(ByVal Name As String, ByVal NumberLaneStations As Integer, ByRef LayoutLine() As String, ByRef Station() As Double, ByRef Offset() As Double, ByRef Width() As Double, ByRef Radius() As Double, ByVal LaneType As Integer, ByVal LoadGroup As String, ByVal LeftEdgeIsExterior As Boolean, ByVal RightEdgeIsExterior As Boolean, ByVal MaxDiscAlongLane As Double, ByVal MaxDiscAcrossLane As Double, ByVal UseDiscFactorSpan As Boolean, ByVal UseDiscFactorLane As Boolean, ByVal DiscFactorSpan As Double, ByVal DiscFactorLane As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "") As Integer Implements cBMLane.SetLaneFromLayoutLine
        cBMLane_SetLaneFromLayoutLine = ObjInner.SetLaneFromLayoutLine(Name, NumberLaneStations, LayoutLine, Station, Offset, Width, Radius, LaneType, LoadGroup, LeftEdgeIsExterior, RightEdgeIsExterior, MaxDiscAlongLane, MaxDiscAcrossLane, UseDiscFactorSpan, UseDiscFactorLane, DiscFactorSpan, DiscFactorLane, Color, Notes)
    End Function
    ''' <summary>
    ''' NumberFloatingLanes is ByVal on this path, while the seven arrays remain ByRef and go to the
    ''' inner call unchanged.
    ''' </summary>
    Private Function cBMLane_SetFloatingLaneData(ByVal Name As String, ByVal NumberFloatingLanes As Integer, ByRef FloatingLaneName() As String, ByRef Width() As Double, ByRef ImportanceFactor() As Double, ByRef StartStationType() As Integer, ByRef StartStation() As Double, ByRef EndStationType() As Integer, ByRef EndStation() As Double) As Integer Implements cBMLane.SetFloatingLaneData
        cBMLane_SetFloatingLaneData = ObjInner.SetFloatingLaneData(Name, NumberFloatingLanes, FloatingLaneName, Width, ImportanceFactor, StartStationType, StartStation, EndStationType, EndStation)
    End Function
    ''' <summary>
    ''' Both names are ByRef, so any value the inner call leaves in Name or LayoutLineName is what
    ''' the caller sees afterwards.
    ''' </summary>
    Private Function cBMLane_AddNewFromLayoutLine(ByRef Name As String, ByRef LayoutLineName As String) As Integer Implements cBMLane.AddNewFromLayoutLine
        cBMLane_AddNewFromLayoutLine = ObjInner.AddNewFromLayoutLine(Name, LayoutLineName)
    End Function
    ''' <summary>
    ''' Name is ByRef and LaneToCopy is ByVal, so only the new lane's name can come back changed.
    ''' </summary>
    Private Function cBMLane_AddCopy(ByRef Name As String, ByVal LaneToCopy As String) As Integer Implements cBMLane.AddCopy
        cBMLane_AddCopy = ObjInner.AddCopy(Name, LaneToCopy)
    End Function
    ''' <summary>
    ''' Forwards the inner object and version to cWrapper; no lane state is stored here.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
