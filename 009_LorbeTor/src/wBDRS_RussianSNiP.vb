''' <summary>
''' Presents a design-request object as a tree. Check-type and live-load distribution calls are
''' forwarded to the inner object from the cWrapper base. Nine child wrappers cover flexure, shear
''' and stress for the concrete box, the second concrete box and the precast composite. Each child
''' is built once in a constructor and returned by a read-only property, so repeated reads give the
''' same instance. Built from an inner object, the children wrap its matching sub-objects; built
''' from a channel name, they all share that name.
''' </summary>
Friend Class wBDRS_RussianSNiP
    Inherits cWrapper(Of cBDRS_RussianSNiP)
    Implements cBDRS_RussianSNiP
    ''' <summary>
    ''' This and the eight fields below are set only by the constructors, so the properties never
    ''' return a freshly made wrapper.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_RussianSNiP_CBoxFlexure
    Private m_ConcBoxShear As wBDRS_RussianSNiP_CBoxShear
    Private m_ConcBoxStress As wBDRS_RussianSNiP_CBoxStress
    Private m_ConcBox2Flexure As wBDRS_RussianSNiP_CBox2Flexure
    Private m_ConcBox2Shear As wBDRS_RussianSNiP_CBox2Shear
    Private m_ConcBox2Stress As wBDRS_RussianSNiP_CBox2Stress
    Private m_PrecastCompFlexure As wBDRS_RussianSNiP_PCCompFlexure
    Private m_PrecastCompShear As wBDRS_RussianSNiP_PCCompShear
    Private m_PrecastCompStress As wBDRS_RussianSNiP_PCCompStress
    ''' <summary>
    ''' Returns the cached child through its interface type, and calls on it go to that child's own
    ''' inner object. Being Private, it is reachable only via a cBDRS_RussianSNiP reference.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure() As cBDRS_RussianSNiP_CBoxFlexure Implements cBDRS_RussianSNiP.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private ReadOnly Property ConcBoxShear() As cBDRS_RussianSNiP_CBoxShear Implements cBDRS_RussianSNiP.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property
    Private ReadOnly Property ConcBoxStress() As cBDRS_RussianSNiP_CBoxStress Implements cBDRS_RussianSNiP.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property
    Private ReadOnly Property ConcBox2Flexure() As cBDRS_RussianSNiP_CBox2Flexure Implements cBDRS_RussianSNiP.ConcBox2Flexure
        Get
            Return m_ConcBox2Flexure
        End Get
    End Property
    Private ReadOnly Property ConcBox2Shear() As cBDRS_RussianSNiP_CBox2Shear Implements cBDRS_RussianSNiP.ConcBox2Shear
        Get
            Return m_ConcBox2Shear
        End Get
    End Property
    Private ReadOnly Property ConcBox2Stress() As cBDRS_RussianSNiP_CBox2Stress Implements cBDRS_RussianSNiP.ConcBox2Stress
        Get
            Return m_ConcBox2Stress
        End Get
    End Property
    ''' <summary>
    ''' CheckType is ByRef and written by ObjInner, and the Integer status passes back unchanged.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_RussianSNiP.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' RequestName and Item are forwarded as given, and Value receives the Double that ObjInner
    ''' writes.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' The precast composite children are built and exposed exactly like the box children.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure() As cBDRS_RussianSNiP_PCCompFlexure Implements cBDRS_RussianSNiP.PrecastCompFlexure
        Get
            Return m_PrecastCompFlexure
        End Get
    End Property
    Private ReadOnly Property PrecastCompShear() As cBDRS_RussianSNiP_PCCompShear Implements cBDRS_RussianSNiP.PrecastCompShear
        Get
            Return m_PrecastCompShear
        End Get
    End Property
    Private ReadOnly Property PrecastCompStress() As cBDRS_RussianSNiP_PCCompStress Implements cBDRS_RussianSNiP.PrecastCompStress
        Get
            Return m_PrecastCompStress
        End Get
    End Property
    ''' <summary>
    ''' CheckType goes through unchecked, so a rejected value is reported only by ObjInner's return.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_RussianSNiP.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Nothing is cached here, so a later GetLiveLoadDistrib reads the value back from ObjInner
    ''' itself.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_RussianSNiP.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        ' MyBase.New has to run first, and the sub-object reads below rely on ObjInner being
        ' available from the base.
        MyBase.New(objInner)
        ' Me. matters because VB names ignore case: a bare ObjInner would be the Object parameter.
        ' For example, the flexure child wraps Me.ObjInner.ConcBoxFlexure, which is the sub-object
        ' its calls then reach.
        m_ConcBoxFlexure = New wBDRS_RussianSNiP_CBoxFlexure(Me.ObjInner.ConcBoxFlexure)
        m_ConcBoxShear = New wBDRS_RussianSNiP_CBoxShear(Me.ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_RussianSNiP_CBoxStress(Me.ObjInner.ConcBoxStress)
        m_ConcBox2Flexure = New wBDRS_RussianSNiP_CBox2Flexure(Me.ObjInner.ConcBox2Flexure)
        m_ConcBox2Shear = New wBDRS_RussianSNiP_CBox2Shear(Me.ObjInner.ConcBox2Shear)
        m_ConcBox2Stress = New wBDRS_RussianSNiP_CBox2Stress(Me.ObjInner.ConcBox2Stress)
        m_PrecastCompFlexure = New wBDRS_RussianSNiP_PCCompFlexure(Me.ObjInner.PrecastCompFlexure)
        m_PrecastCompShear = New wBDRS_RussianSNiP_PCCompShear(Me.ObjInner.PrecastCompShear)
        m_PrecastCompStress = New wBDRS_RussianSNiP_PCCompStress(Me.ObjInner.PrecastCompStress)
    End Sub
    Public Sub New(ByVal channelName As String)
        ' No inner object exists in this path, so the children are not tied to any sub-object.
        MyBase.New(channelName)
        ' All nine children receive the same channelName that this wrapper passed to its base.
        m_ConcBoxFlexure = New wBDRS_RussianSNiP_CBoxFlexure(channelName)
        m_ConcBoxShear = New wBDRS_RussianSNiP_CBoxShear(channelName)
        m_ConcBoxStress = New wBDRS_RussianSNiP_CBoxStress(channelName)
        m_ConcBox2Flexure = New wBDRS_RussianSNiP_CBox2Flexure(channelName)
        m_ConcBox2Shear = New wBDRS_RussianSNiP_CBox2Shear(channelName)
        m_ConcBox2Stress = New wBDRS_RussianSNiP_CBox2Stress(channelName)
        m_PrecastCompFlexure = New wBDRS_RussianSNiP_PCCompFlexure(channelName)
        m_PrecastCompShear = New wBDRS_RussianSNiP_PCCompShear(channelName)
        m_PrecastCompStress = New wBDRS_RussianSNiP_PCCompStress(channelName)
    End Sub
End Class
