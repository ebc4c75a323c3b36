''' <summary>
''' Adapts an object to cEditFrame, forwarding each frame-editing call with unchanged arguments to
''' ObjInner and returning its integer. Both constructors defer to cWrapper with either an object or
''' a channel name.
''' </summary>
Friend Class wEditFrame
    Inherits cWrapper(Of cEditFrame)
    Implements cEditFrame

    Public Sub New(ByVal innerObj As Object)
        MyBase.New(innerObj)
    End Sub

    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

#Region "cEditFrame Wrapper"

    Private Function ChangeConnectivity(ByVal Name As String, ByVal Point1 As String, _
            ByVal Point2 As String) As Integer _
            Implements cEditFrame.ChangeConnectivity

        Return ObjInner.ChangeConnectivity(Name, Point1, Point2)
    End Function

    ''' <summary>
    ''' NewName comes back ByRef with no count parameter beside it, unlike DivideAtIntersections.
    ''' </summary>
    Private Function DivideAtDistance(ByVal Name As String, ByVal Dist As Double, ByVal IEnd As Boolean, _
            ByRef NewName() As String) As Integer _
            Implements cEditFrame.DivideAtDistance

        Return ObjInner.DivideAtDistance(Name, Dist, IEnd, NewName)
    End Function

    ''' <summary>
    ''' Num is ByRef here but ByVal in DivideByRatio, so only this divide call can report a count
    ''' back.
    ''' </summary>
    Private Function DivideAtIntersections(ByVal Name As String, ByRef Num As Integer, _
            ByRef NewName() As String) As Integer _
            Implements cEditFrame.DivideAtIntersections

        Return ObjInner.DivideAtIntersections(Name, Num, NewName)
    End Function

    Private Function DivideByRatio(ByVal Name As String, ByVal Num As Integer, ByVal Ratio As Double, _
            ByRef NewName() As String) As Integer _
            Implements cEditFrame.DivideByRatio

        Return ObjInner.DivideByRatio(Name, Num, Ratio, NewName)
    End Function

    ''' <summary>
    ''' Item2 defaults to an empty string and is always forwarded, so the inner Extend receives it
    ''' even when the caller omits it; Trim below follows the same rule.
    ''' </summary>
    Private Function Extend(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, _
            ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer _
            Implements cEditFrame.Extend

        Return ObjInner.Extend(Name, IEnd, JEnd, Item1, Item2)
    End Function

    ''' <summary>
    ''' Join takes just the two names and has no output besides the integer.
    ''' </summary>
    Private Function Join(ByVal Name As String, ByVal Item2 As String) As Integer _
            Implements cEditFrame.Join

        Return ObjInner.Join(Name, Item2)
    End Function

    Private Function Trim(ByVal Name As String, ByVal IEnd As Boolean, ByVal JEnd As Boolean, _
            ByVal Item1 As String, Optional ByVal Item2 As String = "") As Integer _
            Implements cEditFrame.Trim

        Return ObjInner.Trim(Name, IEnd, JEnd, Item1, Item2)
    End Function

#End Region

End Class
