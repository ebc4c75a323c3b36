' Exposes point load distributions through the cBMLoadDistributionPoint interface, forwarding
' every call with unchanged arguments to ObjInner and returning the inner Integer result. Its
' members and signatures are the same as those of the line load distribution wrapper. A
' distribution is therefore again one load value with one reference location and distance, set and
' read by name.
Option Strict Off
Option Explicit On

Friend Class wBMLoadDistributionPoint
    Inherits cWrapper(Of cBMLoadDistributionPoint)
    Implements cBMLoadDistributionPoint
    Private Function cBMLoadDistributionPoint_Count() As Integer Implements cBMLoadDistributionPoint.Count
        cBMLoadDistributionPoint_Count = ObjInner.Count
    End Function
    Private Function cBMLoadDistributionPoint_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMLoadDistributionPoint.GetNameList
        cBMLoadDistributionPoint_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function cBMLoadDistributionPoint_Delete(ByVal Name As String) As Integer Implements cBMLoadDistributionPoint.Delete
        cBMLoadDistributionPoint_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLoadDistributionPoint_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLoadDistributionPoint.ChangeName
        cBMLoadDistributionPoint_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Because Name is ByRef, whatever name the inner call leaves for the new point distribution is
    ''' what the caller sees.
    ''' </summary>
    Private Function cBMLoadDistributionPoint_AddNew(ByRef Name As String) As Integer Implements cBMLoadDistributionPoint.AddNew
        cBMLoadDistributionPoint_AddNew = ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' Only Name is ByRef; the source name LoadDistributionToCopy is passed by value.
    ''' </summary>
    Private Function cBMLoadDistributionPoint_AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer Implements cBMLoadDistributionPoint.AddCopy
        cBMLoadDistributionPoint_AddCopy = ObjInner.AddCopy(Name, LoadDistributionToCopy)
    End Function
    ''' <summary>
    ''' LoadType, CoordSystem, Direction, LoadValue, ReferenceLocation and LoadDistance are all
    ''' ByRef outputs from the inner call.
    ''' </summary>
    Private Function cBMLoadDistributionPoint_GetLoadDistribution(ByVal Name As String, ByRef LoadType As Integer, ByRef CoordSystem As String, ByRef Direction As Integer, ByRef LoadValue As Double, ByRef ReferenceLocation As Integer, ByRef LoadDistance As Double) As Integer Implements cBMLoadDistributionPoint.GetLoadDistribution
        cBMLoadDistributionPoint_GetLoadDistribution = ObjInner.GetLoadDistribution(Name, LoadType, CoordSystem, Direction, LoadValue, ReferenceLocation, LoadDistance)
    End Function
    ''' <summary>
    ''' Uses the same argument order as GetLoadDistribution, with every argument ByVal, so a read
    ''' result can be written back as is.
    ''' </summary>
    Private Function cBMLoadDistributionPoint_SetLoadDistribution(ByVal Name As String, ByVal LoadType As Integer, ByVal CoordSystem As String, ByVal Direction As Integer, ByVal LoadValue As Double, ByVal ReferenceLocation As Integer, ByVal LoadDistance As Double) As Integer Implements cBMLoadDistributionPoint.SetLoadDistribution
        cBMLoadDistributionPoint_SetLoadDistribution = ObjInner.SetLoadDistribution(Name, LoadType, CoordSystem, Direction, LoadValue, ReferenceLocation, LoadDistance)
    End Function
    ''' <summary>
    ''' Passes both values to cWrapper; nothing else is stored.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
