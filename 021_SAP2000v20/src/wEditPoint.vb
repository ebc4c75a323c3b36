''' <summary>
''' Adapts an object to cEditPoint by forwarding each point-editing call, with its arguments in
''' order, to ObjInner and returning the integer it gives. The constructors pass either an object or
''' a channel name to cWrapper.
''' </summary>
Friend Class wEditPoint
    Inherits cWrapper(Of cEditPoint)
    Implements cEditPoint

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cEditPoint Wrapper"

    Private Function Align(ByVal MyType As Integer, ByVal Ordinate As Double, ByRef NumberPoints As Integer, _
            ByRef PointName() As String) As Integer _
            Implements cEditPoint.Align

        Return ObjInner.Align(MyType, Ordinate, NumberPoints, PointName)
    End Function

    ''' <summary>
    ''' ChangeCoordinates and ChangeCoordinates_1 are separate interface members; the second adds
    ''' NoRefresh, which defaults to False and is always forwarded.
    ''' </summary>
    Private Function ChangeCoordinates(ByVal Name As String, ByVal X As Double, ByVal Y As Double, _
            ByVal Z As Double) As Integer _
            Implements cEditPoint.ChangeCoordinates

        Return ObjInner.ChangeCoordinates(Name, X, Y, Z)
    End Function

    Private Function ChangeCoordinates_1(ByVal Name As String, ByVal X As Double, ByVal Y As Double, _
            ByVal Z As Double, Optional ByVal NoRefresh As Boolean = False) As Integer _
            Implements cEditPoint.ChangeCoordinates_1

        Return ObjInner.ChangeCoordinates_1(Name, X, Y, Z, NoRefresh)
    End Function

    ''' <summary>
    ''' Connect and Disconnect share one signature, in which NumberPoints and PointName are both
    ''' ByRef.
    ''' </summary>
    Private Function Connect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer _
            Implements cEditPoint.Connect

        Return ObjInner.Connect(NumberPoints, PointName)
    End Function

    Private Function Disconnect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer _
            Implements cEditPoint.Disconnect

        Return ObjInner.Disconnect(NumberPoints, PointName)
    End Function

    ''' <summary>
    ''' MergeTol is the only input; the count and the names come back ByRef.
    ''' </summary>
    Private Function Merge(ByVal MergeTol As Double, ByRef NumberPoints As Integer, _
            ByRef PointName() As String) As Integer _
            Implements cEditPoint.Merge

        Return ObjInner.Merge(MergeTol, NumberPoints, PointName)
    End Function

#End Region

End Class
