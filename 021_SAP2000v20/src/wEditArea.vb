''' <summary>
''' Adapts an object to the cEditArea interface. Each private member forwards its arguments, in
''' order, to the same-named method on ObjInner and returns that integer unchanged. The two
''' constructors pass either an object or a channel name to the cWrapper base. Counts and name
''' arrays declared ByRef let the inner calls hand results back to the caller.
''' </summary>
Friend Class wEditArea
    Inherits cWrapper(Of cEditArea)
    Implements cEditArea

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cEditArea Wrapper"

    ''' <summary>
    ''' NumberPoints goes in by value while Point is ByRef, so the inner call may replace the array
    ''' the caller holds.
    ''' </summary>
    Private Function ChangeConnectivity(ByVal Name As String, ByVal NumberPoints As Integer, _
            ByRef Point() As String) As Integer _
            Implements cEditArea.ChangeConnectivity

        Return ObjInner.ChangeConnectivity(Name, NumberPoints, Point)
    End Function

    ''' <summary>
    ''' Every optional argument is forwarded explicitly. The defaults shown here (N1 and N2 of 2,
    ''' sizes and Rotation of 0, every flag False) belong only to this private member, while callers
    ''' through cEditArea get the interface's defaults.
    ''' </summary>
    Private Function Divide(ByVal Name As String, ByVal MeshType As Integer, ByRef NumberAreas As Integer, _
            ByRef AreaName() As String, Optional ByVal N1 As Integer = 2, Optional ByVal N2 As Integer = 2, _
            Optional ByVal MaxSize1 As Double = 0, Optional ByVal MaxSize2 As Double = 0, _
            Optional ByVal PointOnEdgeFromGrid As Boolean = False, _
            Optional ByVal PointOnEdgeFromLine As Boolean = False, _
            Optional ByVal PointOnEdgeFromPoint As Boolean = False, _
            Optional ByVal ExtendCookieCutLines As Boolean = False, Optional ByVal Rotation As Double = 0, _
            Optional ByVal MaxSizeGeneral As Double = 0, Optional ByVal LocalAxesOnEdge As Boolean = False, _
            Optional ByVal LocalAxesOnFace As Boolean = False, Optional ByVal RestraintsOnEdge As Boolean = False, _
            Optional ByVal RestraintsOnFace As Boolean = False) As Integer _
            Implements cEditArea.Divide

        Return ObjInner.Divide(Name, MeshType, NumberAreas, AreaName, N1, N2, MaxSize1, MaxSize2, _
            PointOnEdgeFromGrid, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, _
            Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, _
            RestraintsOnFace)
    End Function

    ''' <summary>
    ''' No area name is passed, so the inner object decides what ExpandShrink acts on.
    ''' </summary>
    Private Function ExpandShrink(ByVal OffsetType As Integer, ByVal Offset As Double) As Integer _
            Implements cEditArea.ExpandShrink

        Return ObjInner.ExpandShrink(OffsetType, Offset)
    End Function

    ''' <summary>
    ''' NumberAreas and AreaName are both ByRef, so the inner call may replace the count and the
    ''' array the caller passed in.
    ''' </summary>
    Private Function Merge(ByRef NumberAreas As Integer, ByRef AreaName() As String) As Integer _
            Implements cEditArea.Merge

        Return ObjInner.Merge(NumberAreas, AreaName)
    End Function

    ''' <summary>
    ''' PointAdd and PointRemove take no arguments and return only the inner integer.
    ''' </summary>
    Private Function PointAdd() As Integer _
            Implements cEditArea.PointAdd

        Return ObjInner.PointAdd()
    End Function

    Private Function PointRemove() As Integer _
            Implements cEditArea.PointRemove

        Return ObjInner.PointRemove()
    End Function

#End Region

End Class
