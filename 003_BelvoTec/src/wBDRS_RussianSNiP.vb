''' <summary>
''' Forwards check-type and live-load calls to ObjInner, returning its Integer result and passing
''' ByRef outputs straight through. The nine read-only child properties each build a matching
''' wrapper on first read. They do so from SafeProp, given a lambda that selects the same-named
''' inner property, plus OAPIVersionNumberGUI rather than the version passed to this constructor.
''' The new wrapper is stored in its private field, so later reads return that same instance. If
''' building it throws, the field stays Nothing and the next read tries again.
''' </summary>
Friend Class wBDRS_RussianSNiP
    Inherits cWrapper(Of cBDRS_RussianSNiP)

    Implements cBDRS_RussianSNiP


    Public Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_RussianSNiP.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    Public Function GetLiveLoadDistrib(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Public Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_RussianSNiP.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    Public Function SetLiveLoadDistrib(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_RussianSNiP.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
    Private m_ConcBoxFlexure As wBDRS_RussianSNiP_CBoxFlexure
    ReadOnly Property ConcBoxFlexure As cBDRS_RussianSNiP_CBoxFlexure Implements cBDRS_RussianSNiP.ConcBoxFlexure
        Get
            If m_ConcBoxFlexure Is Nothing Then
                m_ConcBoxFlexure = New wBDRS_RussianSNiP_CBoxFlexure(SafeProp(Of cBDRS_RussianSNiP_CBoxFlexure)(Function(t) t.ConcBoxFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private m_ConcBoxShear As wBDRS_RussianSNiP_CBoxShear
    ReadOnly Property ConcBoxShear As cBDRS_RussianSNiP_CBoxShear Implements cBDRS_RussianSNiP.ConcBoxShear
        Get
            If m_ConcBoxShear Is Nothing Then
                m_ConcBoxShear = New wBDRS_RussianSNiP_CBoxShear(SafeProp(Of cBDRS_RussianSNiP_CBoxShear)(Function(t) t.ConcBoxShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxShear
        End Get
    End Property
    Private m_ConcBoxStress As wBDRS_RussianSNiP_CBoxStress
    ReadOnly Property ConcBoxStress As cBDRS_RussianSNiP_CBoxStress Implements cBDRS_RussianSNiP.ConcBoxStress
        Get
            If m_ConcBoxStress Is Nothing Then
                m_ConcBoxStress = New wBDRS_RussianSNiP_CBoxStress(SafeProp(Of cBDRS_RussianSNiP_CBoxStress)(Function(t) t.ConcBoxStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxStress
        End Get
    End Property
    Private m_ConcBox2Flexure As wBDRS_RussianSNiP_CBox2Flexure
    ReadOnly Property ConcBox2Flexure As cBDRS_RussianSNiP_CBox2Flexure Implements cBDRS_RussianSNiP.ConcBox2Flexure
        Get
            If m_ConcBox2Flexure Is Nothing Then
                m_ConcBox2Flexure = New wBDRS_RussianSNiP_CBox2Flexure(SafeProp(Of cBDRS_RussianSNiP_CBox2Flexure)(Function(t) t.ConcBox2Flexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Flexure
        End Get
    End Property
    Private m_ConcBox2Shear As wBDRS_RussianSNiP_CBox2Shear
    ReadOnly Property ConcBox2Shear As cBDRS_RussianSNiP_CBox2Shear Implements cBDRS_RussianSNiP.ConcBox2Shear
        Get
            If m_ConcBox2Shear Is Nothing Then
                m_ConcBox2Shear = New wBDRS_RussianSNiP_CBox2Shear(SafeProp(Of cBDRS_RussianSNiP_CBox2Shear)(Function(t) t.ConcBox2Shear), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Shear
        End Get
    End Property
    Private m_ConcBox2Stress As wBDRS_RussianSNiP_CBox2Stress
    ReadOnly Property ConcBox2Stress As cBDRS_RussianSNiP_CBox2Stress Implements cBDRS_RussianSNiP.ConcBox2Stress
        Get
            If m_ConcBox2Stress Is Nothing Then
                m_ConcBox2Stress = New wBDRS_RussianSNiP_CBox2Stress(SafeProp(Of cBDRS_RussianSNiP_CBox2Stress)(Function(t) t.ConcBox2Stress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Stress
        End Get
    End Property
    Private m_PrecastCompFlexure As wBDRS_RussianSNiP_PCCompFlexure
    ReadOnly Property PrecastCompFlexure As cBDRS_RussianSNiP_PCCompFlexure Implements cBDRS_RussianSNiP.PrecastCompFlexure
        Get
            If m_PrecastCompFlexure Is Nothing Then
                m_PrecastCompFlexure = New wBDRS_RussianSNiP_PCCompFlexure(SafeProp(Of cBDRS_RussianSNiP_PCCompFlexure)(Function(t) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompFlexure
        End Get
    End Property
    Private m_PrecastCompShear As wBDRS_RussianSNiP_PCCompShear
    ReadOnly Property PrecastCompShear As cBDRS_RussianSNiP_PCCompShear Implements cBDRS_RussianSNiP.PrecastCompShear
        Get
            If m_PrecastCompShear Is Nothing Then
                m_PrecastCompShear = New wBDRS_RussianSNiP_PCCompShear(SafeProp(Of cBDRS_RussianSNiP_PCCompShear)(Function(t) t.PrecastCompShear), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompShear
        End Get
    End Property
    Private m_PrecastCompStress As wBDRS_RussianSNiP_PCCompStress
    ReadOnly Property PrecastCompStress As cBDRS_RussianSNiP_PCCompStress Implements cBDRS_RussianSNiP.PrecastCompStress
        Get
            If m_PrecastCompStress Is Nothing Then
                m_PrecastCompStress = New wBDRS_RussianSNiP_PCCompStress(SafeProp(Of cBDRS_RussianSNiP_PCCompStress)(Function(t) t.PrecastCompStress), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompStress
        End Get
    End Property
End Class
