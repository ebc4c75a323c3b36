' Exposes area load distributions through the cBMLoadDistributionArea interface, forwarding each
' call with its arguments unchanged to ObjInner and returning the inner Integer result. Named
' distributions are counted, listed, added, copied, renamed and deleted by plain pass-through
' calls. Each distribution's definition is read and written as paired left-edge and right-edge
' values, reference locations and distances.
Option Strict Off
Option Explicit On

Friend Class wBMLoadDistributionArea
    Inherits cWrapper(Of cBMLoadDistributionArea)
    Implements cBMLoadDistributionArea
    Private Function cBMLoadDistributionArea_Count() As Integer Implements cBMLoadDistributionArea.Count
        cBMLoadDistributionArea_Count = ObjInner.Count
    End Function
    ''' <summary>
    ''' NumberNames and MyName are ByRef, so the count and the name array come back as the inner
    ''' call set them.
    ''' </summary>
    Private Function cBMLoadDistributionArea_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMLoadDistributionArea.GetNameList
        cBMLoadDistributionArea_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function cBMLoadDistributionArea_Delete(ByVal Name As String) As Integer Implements cBMLoadDistributionArea.Delete
        cBMLoadDistributionArea_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLoadDistributionArea_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLoadDistributionArea.ChangeName
        cBMLoadDistributionArea_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Name is ByRef, so the name the inner call settles on for the new distribution is what the
    ''' caller holds afterwards.
    ''' </summary>
    Private Function cBMLoadDistributionArea_AddNew(ByRef Name As String) As Integer Implements cBMLoadDistributionArea.AddNew
        cBMLoadDistributionArea_AddNew = ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' LoadDistributionToCopy is ByVal, so only Name can come back changed.
    ''' </summary>
    Private Function cBMLoadDistributionArea_AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer Implements cBMLoadDistributionArea.AddCopy
        cBMLoadDistributionArea_AddCopy = ObjInner.AddCopy(Name, LoadDistributionToCopy)
    End Function
    ''' <summary>
    ''' All outputs are ByRef. The left edge and the right edge each carry a value, a reference
    ''' location and a distance.
    ''' </summary>
    Private Function cBMLoadDistributionArea_GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LeftEdgeValue As Double, ByRef RightEdgeValue As Double, ByRef LeftReferenceLocation As Integer, ByRef LeftLoadDistance As Double, ByRef RightReferenceLocation As Integer, ByRef RightLoadDistance As Double) As Integer Implements cBMLoadDistributionArea.GetLoadDistribution
        cBMLoadDistributionArea_GetLoadDistribution = ObjInner.GetLoadDistribution(Name, LoadType, CoordSystem, Direction, LeftEdgeValue, RightEdgeValue, LeftReferenceLocation, LeftLoadDistance, RightReferenceLocation, RightLoadDistance)
    End Function
    ''' <summary>
    ''' Takes the same arguments in the same order as GetLoadDistribution, all ByVal, so values read
    ''' there can be passed back here unchanged.
    ''' </summary>
    Private Function cBMLoadDistributionArea_SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LeftEdgeValue As Double, ByVal RightEdgeValue As Double, ByVal LeftReferenceLocation As Integer, ByVal LeftLoadDistance As Double, ByVal RightReferenceLocation As Integer, ByVal RightLoadDistance As Double) As Integer Implements cBMLoadDistributionArea.SetLoadDistribution
        cBMLoadDistributionArea_SetLoadDistribution = ObjInner.SetLoadDistribution(Name, LoadType, CoordSystem, Direction, LeftEdgeValue, RightEdgeValue, LeftReferenceLocation, LeftLoadDistance, RightReferenceLocation, RightLoadDistance)
    End Function
    ''' <summary>
    ''' Forwards both arguments to cWrapper; no other state is set.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
