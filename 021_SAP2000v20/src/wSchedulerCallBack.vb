''' <summary>
''' Wraps an inner scheduler callback object. Scheduler settings for a named item are read and
''' written by forwarding to ObjInner, and a model wrapper created at construction is handed out
''' through SapModel.
''' </summary>
Friend Class wSchedulerCallBack
    Inherits cWrapper(Of cSchedulerCallBack)
    Implements cSchedulerCallBack

    Private m_SapModel As wSapModel

    Private Function GetSchedulerSettings(Name As String, ByRef TimeUnits As String, ByRef NumberItems As Integer, ByRef Values() As Integer) As Integer Implements cSchedulerCallBack.GetSchedulerSettings
        Return ObjInner.GetSchedulerSettings(Name, TimeUnits, NumberItems, Values)
    End Function

    Private Function SetSchedulerSettings(Name As String, TimeUnits As String, NumberItems As Integer, ByRef Values() As Integer) As Integer Implements cSchedulerCallBack.SetSchedulerSettings
        Return ObjInner.SetSchedulerSettings(Name, TimeUnits, NumberItems, Values)
    End Function

    Private ReadOnly Property SapModel As cSapModel Implements cSchedulerCallBack.SapModel
        Get
            Return m_SapModel
        End Get
    End Property

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
        ' Here ObjInner is the objInner parameter, since VB names ignore case, so SapModel is read
        ' late-bound from the raw object.
        m_SapModel = New wSapModel(ObjInner.SapModel)
    End Sub

    Public Sub New(channelName As String)
        MyBase.New(channelName)
        m_SapModel = New wSapModel(channelName)
    End Sub
End Class
