''' <summary>
''' Wraps Eurocode 2 request settings: the outer wrapper forwards check-type calls and creates the
''' column-strength child once, on the first ColumnStrength read, from the inner object's property.
''' The child forwards numeric capacity parameters. Both carry the same reported API version.
''' </summary>
Friend Class wBDRSub_Eurocode2_ColumnStrength
    Inherits cWrapper(Of cBDRSub_Eurocode2_ColumnStrength)
    Implements cBDRSub_Eurocode2_ColumnStrength


    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRSub_Eurocode2_ColumnStrength.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRSub_Eurocode2_ColumnStrength.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

Friend Class wBDRSub_Eurocode2
    Inherits cWrapper(Of cBDRSub_Eurocode2)
    Implements cBDRSub_Eurocode2

    ''' <summary>
    ''' Nothing until ColumnStrength is first read; later reads reuse this wrapper.
    ''' </summary>
    Private m_ColumnStrength As wBDRSub_Eurocode2_ColumnStrength

    Private ReadOnly Property ColumnStrength() As cBDRSub_Eurocode2_ColumnStrength Implements cBDRSub_Eurocode2.ColumnStrength
        Get
            If m_ColumnStrength Is Nothing Then
                ' If the inner object is missing or its property read throws, SafeProp gives
                ' Nothing and the cached child has no inner object.
                m_ColumnStrength = New wBDRSub_Eurocode2_ColumnStrength(SafeProp(Of cBDRSub_Eurocode2_ColumnStrength)(Function(t) t.ColumnStrength), OAPIVersionNumberGUI)
            End If
            Return m_ColumnStrength
        End Get
    End Property

    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRSub_Eurocode2.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' CheckType is passed as given; accepted values are checked, if at all, by the inner object.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRSub_Eurocode2.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
