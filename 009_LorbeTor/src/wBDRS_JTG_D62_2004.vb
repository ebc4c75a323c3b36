''' <summary>
''' Presents a design-request object for concrete box checks as a tree. Check-type reads and writes
''' are forwarded to the inner object from the cWrapper base. Eight child wrappers cover crack
''' principal, crack stress, crack width, flexure, principal, shear, stress and tendon stress. The
''' constructors create each child once, and the read-only properties return those same cached
''' instances, so state a caller sets through a child belongs to that child's own inner object.
''' </summary>
Friend Class wBDRS_JTG_D62_2004
    Inherits cWrapper(Of cBDRS_JTG_D62_2004)
    Implements cBDRS_JTG_D62_2004
    ''' <summary>
    ''' Like the seven fields after it, this is assigned only in the constructors and never
    ''' replaced, so references handed out stay current.
    ''' </summary>
    Private m_ConcBoxCrackPrincipal As wBDRS_CJ_D62_04_CBoxCrkPrin
    Private m_ConcBoxCrackStress As wBDRS_CJ_D62_04_CBoxCrkStr
    Private m_ConcBoxCrackWidth As wBDRS_CJ_D62_04_CBoxCrkWth
    Private m_ConcBoxFlexure As wBDRS_CJ_D62_04_CBoxFlex
    Private m_ConcBoxPrincipal As wBDRS_CJ_D62_04_CBoxPrin
    Private m_ConcBoxShear As wBDRS_CJ_D62_04_CBoxShear
    Private m_ConcBoxStress As wBDRS_CJ_D62_04_CBoxStress
    Private m_ConcBoxTendonStress As wBDRS_CJ_D62_04_CBoxTdnStr
    ''' <summary>
    ''' Returns the cached child through its interface type. Being Private, the property is visible
    ''' only through a cBDRS_JTG_D62_2004 reference.
    ''' </summary>
    Private ReadOnly Property ConcBoxCrackPrincipal() As cBDRS_CJ_D62_04_CBoxCrkPrin Implements cBDRS_JTG_D62_2004.ConcBoxCrackPrincipal
        Get
            Return m_ConcBoxCrackPrincipal
        End Get
    End Property
    Private ReadOnly Property ConcBoxCrackStress() As cBDRS_CJ_D62_04_CBoxCrkStr Implements cBDRS_JTG_D62_2004.ConcBoxCrackStress
        Get
            Return m_ConcBoxCrackStress
        End Get
    End Property
    Private ReadOnly Property ConcBoxCrackWidth() As cBDRS_CJ_D62_04_CBoxCrkWth Implements cBDRS_JTG_D62_2004.ConcBoxCrackWidth
        Get
            Return m_ConcBoxCrackWidth
        End Get
    End Property
    Private ReadOnly Property ConcBoxFlexure() As cBDRS_CJ_D62_04_CBoxFlex Implements cBDRS_JTG_D62_2004.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private ReadOnly Property ConcBoxPrincipal() As cBDRS_CJ_D62_04_CBoxPrin Implements cBDRS_JTG_D62_2004.ConcBoxPrincipal
        Get
            Return m_ConcBoxPrincipal
        End Get
    End Property
    Private ReadOnly Property ConcBoxShear() As cBDRS_CJ_D62_04_CBoxShear Implements cBDRS_JTG_D62_2004.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property
    Private ReadOnly Property ConcBoxStress() As cBDRS_CJ_D62_04_CBoxStress Implements cBDRS_JTG_D62_2004.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property
    Private ReadOnly Property ConcBoxTendonStress() As cBDRS_CJ_D62_04_CBoxTdnStr Implements cBDRS_JTG_D62_2004.ConcBoxTendonStress
        Get
            Return m_ConcBoxTendonStress
        End Get
    End Property
    ''' <summary>
    ''' CheckType is ByRef and filled by ObjInner, and the status Integer is returned without
    ''' change.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_JTG_D62_2004.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' No validation of CheckType happens here; ObjInner's return value is the only sign of a
    ''' rejected input.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_JTG_D62_2004.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    Public Sub New(ByVal objInner As Object)
        ' MyBase.New must come first, and the child lines below need ObjInner to be available from
        ' the base.
        MyBase.New(objInner)
        ' Me. is required because, with case-insensitive names, a bare ObjInner would bind to the
        ' Object parameter. Here the crack-principal child wraps the inner object's
        ' ConcBoxCrackPrincipal sub-object.
        m_ConcBoxCrackPrincipal = New wBDRS_CJ_D62_04_CBoxCrkPrin(Me.ObjInner.ConcBoxCrackPrincipal)
        m_ConcBoxCrackStress = New wBDRS_CJ_D62_04_CBoxCrkStr(Me.ObjInner.ConcBoxCrackStress)
        m_ConcBoxCrackWidth = New wBDRS_CJ_D62_04_CBoxCrkWth(Me.ObjInner.ConcBoxCrackWidth)
        m_ConcBoxFlexure = New wBDRS_CJ_D62_04_CBoxFlex(Me.ObjInner.ConcBoxFlexure)
        m_ConcBoxPrincipal = New wBDRS_CJ_D62_04_CBoxPrin(Me.ObjInner.ConcBoxPrincipal)
        m_ConcBoxShear = New wBDRS_CJ_D62_04_CBoxShear(Me.ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_CJ_D62_04_CBoxStress(Me.ObjInner.ConcBoxStress)
        m_ConcBoxTendonStress = New wBDRS_CJ_D62_04_CBoxTdnStr(Me.ObjInner.ConcBoxTendonStress)
    End Sub
    Public Sub New(ByVal channelName As String)
        ' Only a channel name is available, so no sub-objects are read from an inner object.
        MyBase.New(channelName)
        ' All eight children receive the same channelName as this wrapper.
        m_ConcBoxCrackPrincipal = New wBDRS_CJ_D62_04_CBoxCrkPrin(channelName)
        m_ConcBoxCrackStress = New wBDRS_CJ_D62_04_CBoxCrkStr(channelName)
        m_ConcBoxCrackWidth = New wBDRS_CJ_D62_04_CBoxCrkWth(channelName)
        m_ConcBoxFlexure = New wBDRS_CJ_D62_04_CBoxFlex(channelName)
        m_ConcBoxPrincipal = New wBDRS_CJ_D62_04_CBoxPrin(channelName)
        m_ConcBoxShear = New wBDRS_CJ_D62_04_CBoxShear(channelName)
        m_ConcBoxStress = New wBDRS_CJ_D62_04_CBoxStress(channelName)
        m_ConcBoxTendonStress = New wBDRS_CJ_D62_04_CBoxTdnStr(channelName)
    End Sub
End Class
