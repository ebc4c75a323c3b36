''' <summary>
''' Presents an inner object through the cBDRS_NZTA_BM interface by forwarding each call to
''' ObjInner. The check-type and live-load-distribution accessors pass their arguments straight
''' through. The getters hand values back through ByRef parameters along with the inner Integer
''' result. Each of the six precast properties creates a child wrapper on first access, from
''' SafeProp over a lambda that reads the matching inner property. The wrapper is cached in a
''' private field, and that cached instance is returned afterwards.
''' </summary>
Friend Class wBDRS_NZTA_BM
    Inherits cWrapper(Of cBDRS_NZTA_BM)
    Implements cBDRS_NZTA_BM

    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_NZTA_BM.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Item selects which distribution entry is read, and Value is ByRef so it receives what the
    ''' inner call writes. Item gets no range check here, so bounds are left to the inner object.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_NZTA_BM.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_NZTA_BM.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Mirror of GetLiveLoadDistrib, but Value is ByVal. The return code from the inner setter is
    ''' the only feedback the caller gets.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_NZTA_BM.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)

    End Sub

    ''' <summary>
    ''' These cache fields are declared after the constructor but still start as Nothing. Each
    ''' property below builds its wrapper on first read.
    ''' </summary>
    Private m_PrecastSuperTFlexure As wBDRS_NZTA_BM_PCSuperTFlex

    Private m_PrecastSuperTShear As wBDRS_NZTA_BM_PCSuperTShear

    Private m_PrecastSuperTStress As wBDRS_NZTA_BM_PCSuperTStress

    Private m_PrecastCompFlexure As wBDRS_NZTA_BM_PCCompFlex

    Private m_PrecastCompShear As wBDRS_NZTA_BM_PCCompShear

    Private m_PrecastCompStress As wBDRS_NZTA_BM_PCCompStress

    Private ReadOnly Property PrecastSuperTFlexure As cBDRS_NZTA_BM_PCSuperTFlex Implements cBDRS_NZTA_BM.PrecastSuperTFlexure
        Get
            ' SafeProp runs only while m_PrecastSuperTFlexure is Nothing. Later reads skip the
            ' inner lookup and return the stored wrapper, typed as the interface.
            If (m_PrecastSuperTFlexure Is Nothing) Then m_PrecastSuperTFlexure = New wBDRS_NZTA_BM_PCSuperTFlex(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastSuperTFlexure), OAPIVersionNumberGUI)
            Return m_PrecastSuperTFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastSuperTShear As cBDRS_NZTA_BM_PCSuperTShear Implements cBDRS_NZTA_BM.PrecastSuperTShear
        Get
            If (m_PrecastSuperTShear Is Nothing) Then m_PrecastSuperTShear = New wBDRS_NZTA_BM_PCSuperTShear(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastSuperTShear), OAPIVersionNumberGUI)
            Return m_PrecastSuperTShear
        End Get
    End Property

    Private ReadOnly Property PrecastSuperTStress As cBDRS_NZTA_BM_PCSuperTStress Implements cBDRS_NZTA_BM.PrecastSuperTStress
        Get
            If (m_PrecastSuperTStress Is Nothing) Then m_PrecastSuperTStress = New wBDRS_NZTA_BM_PCSuperTStress(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastSuperTStress), OAPIVersionNumberGUI)
            Return m_PrecastSuperTStress
        End Get
    End Property

    Private ReadOnly Property PrecastCompFlexure As cBDRS_NZTA_BM_PCCompFlex Implements cBDRS_NZTA_BM.PrecastCompFlexure
        Get
            If (m_PrecastCompFlexure Is Nothing) Then m_PrecastCompFlexure = New wBDRS_NZTA_BM_PCCompFlex(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            Return m_PrecastCompFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastCompShear As cBDRS_NZTA_BM_PCCompShear Implements cBDRS_NZTA_BM.PrecastCompShear
        Get
            If (m_PrecastCompShear Is Nothing) Then m_PrecastCompShear = New wBDRS_NZTA_BM_PCCompShear(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastCompShear), OAPIVersionNumberGUI)
            Return m_PrecastCompShear
        End Get
    End Property

    Private ReadOnly Property PrecastCompStress As cBDRS_NZTA_BM_PCCompStress Implements cBDRS_NZTA_BM.PrecastCompStress
        Get
            ' Last of six identical lazy properties. The child wrapper gets OAPIVersionNumberGUI
            ' as its version rather than the version passed to New.
            If (m_PrecastCompStress Is Nothing) Then m_PrecastCompStress = New wBDRS_NZTA_BM_PCCompStress(SafeProp(Function(t As cBDRS_NZTA_BM) t.PrecastCompStress), OAPIVersionNumberGUI)
            Return m_PrecastCompStress
        End Get
    End Property

End Class
