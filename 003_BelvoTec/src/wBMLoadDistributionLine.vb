' Exposes line load distributions through the cBMLoadDistributionLine interface, forwarding each
' call unchanged to ObjInner and returning the inner Integer result. Named distributions are
' counted, listed, added, copied, renamed and deleted by pass-through calls. Each one is described
' by a single load value with one reference location and distance, rather than the left and right
' edges of the area form.
Option Strict Off
Option Explicit On

Friend Class wBMLoadDistributionLine
    Inherits cWrapper(Of cBMLoadDistributionLine)
    Implements cBMLoadDistributionLine
    Private Function cBMLoadDistributionLine_Count() As Integer Implements cBMLoadDistributionLine.Count
        cBMLoadDistributionLine_Count = ObjInner.Count
    End Function
    ''' <summary>
    ''' The count and name array are ByRef outputs filled by the inner call.
    ''' </summary>
    Private Function cBMLoadDistributionLine_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMLoadDistributionLine.GetNameList
        cBMLoadDistributionLine_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function cBMLoadDistributionLine_Delete(ByVal Name As String) As Integer Implements cBMLoadDistributionLine.Delete
        cBMLoadDistributionLine_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLoadDistributionLine_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLoadDistributionLine.ChangeName
        cBMLoadDistributionLine_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Name is ByRef, so the name the inner call leaves for the new distribution reaches the
    ''' caller.
    ''' </summary>
    Private Function cBMLoadDistributionLine_AddNew(ByRef Name As String) As Integer Implements cBMLoadDistributionLine.AddNew
        cBMLoadDistributionLine_AddNew = ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' Copies under Name; only Name is ByRef, and the source name is passed by value.
    ''' </summary>
    Private Function cBMLoadDistributionLine_AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer Implements cBMLoadDistributionLine.AddCopy
        cBMLoadDistributionLine_AddCopy = ObjInner.AddCopy(Name, LoadDistributionToCopy)
    End Function
    ''' <summary>
    ''' Every value after Name is ByRef and is written by the inner call.
    ''' </summary>
    Private Function cBMLoadDistributionLine_GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LoadValue As Double, ByRef ReferenceLocation As Integer, ByRef LoadDistance As Double) As Integer Implements cBMLoadDistributionLine.GetLoadDistribution
        cBMLoadDistributionLine_GetLoadDistribution = ObjInner.GetLoadDistribution(Name, LoadType, CoordSystem, Direction, LoadValue, ReferenceLocation, LoadDistance)
    End Function
    ''' <summary>
    ''' The argument order matches GetLoadDistribution, so values read there can be passed straight
    ''' back here.
    ''' </summary>
    Private Function cBMLoadDistributionLine_SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LoadValue As Double, ByVal ReferenceLocation As Integer, ByVal LoadDistance As Double) As Integer Implements cBMLoadDistributionLine.SetLoadDistribution
        cBMLoadDistributionLine_SetLoadDistribution = ObjInner.SetLoadDistribution(Name, LoadType, CoordSystem, Direction, LoadValue, ReferenceLocation, LoadDistance)
    End Function
    ''' <summary>
    ''' Forwards the inner object and version to cWrapper; nothing else is stored.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
