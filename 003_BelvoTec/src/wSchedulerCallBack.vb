''' <summary>
''' Presents the cSchedulerCallBack interface over an inner object: the two settings methods forward
''' to ObjInner and return its Integer result, while SapModel returns a wSapModel wrapper built on
''' first read and then reused.
''' </summary>
Friend Class wSchedulerCallBack
    Inherits cWrapper(Of cSchedulerCallBack)
    Implements cSchedulerCallBack

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
    ''' <summary>
    ''' TimeUnits, NumberItems and Values are ByRef, so the inner call's outputs reach the caller.
    ''' </summary>
    Private Function cSchedulerCallBack_GetSchedulerSettings(Name As String, ByRef TimeUnits As String, ByRef NumberItems As Integer, ByRef Values() As Integer) As Integer Implements cSchedulerCallBack.GetSchedulerSettings
        Return ObjInner.GetSchedulerSettings(Name, TimeUnits, NumberItems, Values)
    End Function
    Private Function cSchedulerCallBack_SetSchedulerSettings(Name As String, TimeUnits As String, NumberItems As Integer, ByRef Values() As Integer) As Integer Implements cSchedulerCallBack.SetSchedulerSettings
        Return ObjInner.SetSchedulerSettings(Name, TimeUnits, NumberItems, Values)
    End Function
    Private m_SapModel As wSapModel
    Private ReadOnly Property cSchedulerCallBack_SapModel As cSapModel Implements cSchedulerCallBack.SapModel
        Get
            ' The first read wraps the inner SapModel, fetched through SafeProp, together with
            ' this wrapper's version number. Every later read returns that same wSapModel without
            ' going back to the inner object.
            If m_SapModel Is Nothing Then
                m_SapModel = New wSapModel(SafeProp(Function(t As cSchedulerCallBack) t.SapModel), Me.OAPIVersionNumberGUI)
            End If
            Return m_SapModel
        End Get
    End Property
End Class
