''' <summary>
''' Wraps an inner object behind the cBDRS_JTG_D62_2004 interface and forwards each call to
''' ObjInner. The check-type getter and setter pass their arguments straight through and return the
''' inner Integer result unchanged. Each of the eight child properties builds a matching child
''' wrapper on its first read. That wrapper comes from SafeProp applied to a lambda that reads the
''' same property on the inner interface. The wrapper is kept in a private field, so later reads
''' return that same instance. All members are Private and are reachable only through the interface.
''' </summary>
Friend Class wBDRS_JTG_D62_2004
    Inherits cWrapper(Of cBDRS_JTG_D62_2004)
    Implements cBDRS_JTG_D62_2004

    ''' <summary>
    ''' Cache for the ConcBoxCrackPrincipal wrapper. It stays Nothing until that property is first
    ''' read, and the seven m_ fields below follow the same rule.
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
    ''' CheckType is ByRef, so the value the inner call writes flows back to the caller. The Integer
    ''' result is the inner call's return code, passed on untouched.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_JTG_D62_2004.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_JTG_D62_2004.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Passes both arguments straight to cWrapper and does nothing else. The child wrappers are
    ''' built later, on demand, by the properties below.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)

    End Sub

    Private ReadOnly Property ConcBoxCrackPrincipal As cBDRS_CJ_D62_04_CBoxCrkPrin Implements cBDRS_JTG_D62_2004.ConcBoxCrackPrincipal
        Get
            ' The lambda names the same property on the inner interface, and SafeProp is evaluated
            ' only on this first read. The new child gets OAPIVersionNumberGUI as its version, not
            ' the version passed to this class's constructor.
            If (m_ConcBoxCrackPrincipal Is Nothing) Then m_ConcBoxCrackPrincipal = New wBDRS_CJ_D62_04_CBoxCrkPrin(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxCrackPrincipal), OAPIVersionNumberGUI)
            Return m_ConcBoxCrackPrincipal
        End Get
    End Property

    Private ReadOnly Property ConcBoxCrackStress As cBDRS_CJ_D62_04_CBoxCrkStr Implements cBDRS_JTG_D62_2004.ConcBoxCrackStress
        Get
            If (m_ConcBoxCrackStress Is Nothing) Then m_ConcBoxCrackStress = New wBDRS_CJ_D62_04_CBoxCrkStr(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxCrackStress), OAPIVersionNumberGUI)
            Return m_ConcBoxCrackStress
        End Get
    End Property

    Private ReadOnly Property ConcBoxCrackWidth As cBDRS_CJ_D62_04_CBoxCrkWth Implements cBDRS_JTG_D62_2004.ConcBoxCrackWidth
        Get
            If (m_ConcBoxCrackWidth Is Nothing) Then m_ConcBoxCrackWidth = New wBDRS_CJ_D62_04_CBoxCrkWth(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxCrackWidth), OAPIVersionNumberGUI)
            Return m_ConcBoxCrackWidth
        End Get
    End Property

    Private ReadOnly Property ConcBoxFlexure As cBDRS_CJ_D62_04_CBoxFlex Implements cBDRS_JTG_D62_2004.ConcBoxFlexure
        Get
            If (m_ConcBoxFlexure Is Nothing) Then m_ConcBoxFlexure = New wBDRS_CJ_D62_04_CBoxFlex(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxFlexure), OAPIVersionNumberGUI)
            Return m_ConcBoxFlexure
        End Get
    End Property

    Private ReadOnly Property ConcBoxPrincipal As cBDRS_CJ_D62_04_CBoxPrin Implements cBDRS_JTG_D62_2004.ConcBoxPrincipal
        Get
            If (m_ConcBoxPrincipal Is Nothing) Then m_ConcBoxPrincipal = New wBDRS_CJ_D62_04_CBoxPrin(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxPrincipal), OAPIVersionNumberGUI)
            Return m_ConcBoxPrincipal
        End Get
    End Property

    Private ReadOnly Property ConcBoxShear As cBDRS_CJ_D62_04_CBoxShear Implements cBDRS_JTG_D62_2004.ConcBoxShear
        Get
            If (m_ConcBoxShear Is Nothing) Then m_ConcBoxShear = New wBDRS_CJ_D62_04_CBoxShear(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxShear), OAPIVersionNumberGUI)
            Return m_ConcBoxShear
        End Get
    End Property

    Private ReadOnly Property ConcBoxStress As cBDRS_CJ_D62_04_CBoxStress Implements cBDRS_JTG_D62_2004.ConcBoxStress
        Get
            If (m_ConcBoxStress Is Nothing) Then m_ConcBoxStress = New wBDRS_CJ_D62_04_CBoxStress(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxStress), OAPIVersionNumberGUI)
            Return m_ConcBoxStress
        End Get
    End Property

    Private ReadOnly Property ConcBoxTendonStress As cBDRS_CJ_D62_04_CBoxTdnStr Implements cBDRS_JTG_D62_2004.ConcBoxTendonStress
        Get
            ' Same lazy pattern as the other properties. Once m_ConcBoxTendonStress is set, it is
            ' returned on every later read without going back to the inner object.
            If (m_ConcBoxTendonStress Is Nothing) Then m_ConcBoxTendonStress = New wBDRS_CJ_D62_04_CBoxTdnStr(SafeProp(Function(t As cBDRS_JTG_D62_2004) t.ConcBoxTendonStress), OAPIVersionNumberGUI)
            Return m_ConcBoxTendonStress
        End Get
    End Property

End Class
