''' <summary>
''' Presents a cBDRS_CAN_CSA_S6_06 object through that same interface. The object underneath is
''' either held by the cWrapper base as ObjInner or named by a channel string. Both constructors
''' build a child wrapper for every nested sub-object up front. The read-only properties then hand
''' back those stored children. The four check-type and live-load-distribution functions forward
''' their arguments straight to ObjInner and return its integer result unchanged. Every member is
''' Private and bound by Implements, so callers can reach them only through a cBDRS_CAN_CSA_S6_06
''' reference, never through wBDRS_CAN_CSA_S6_06 itself.
''' </summary>
Friend Class wBDRS_CAN_CSA_S6_06
    Inherits cWrapper(Of cBDRS_CAN_CSA_S6_06)
    Implements cBDRS_CAN_CSA_S6_06

    ''' <summary>
    ''' Child wrappers for the ConcBox sub-objects. In this class they are assigned only in the
    ''' constructors, so each property read returns the same instance for as long as this wrapper
    ''' lives.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_CANCSAS606_CBoxFlex
    Private m_ConcBoxShear As wBDRS_CANCSAS606_CBoxShr
    Private m_ConcBoxStress As wBDRS_CANCSAS606_CBoxStr
    ''' <summary>
    ''' The ConcBox2 group mirrors ConcBox, with one wrapper each for Flexure, Shear and Stress.
    ''' </summary>
    Private m_ConcBox2Flexure As wBDRS_CANCSAS606_CBox2Flex
    Private m_ConcBox2Shear As wBDRS_CANCSAS606_CBox2Shr
    Private m_ConcBox2Stress As wBDRS_CANCSAS606_CBox2Str
    Private m_PrecastCompFlexure As wBDRS_CANCSAS606_PCCompFlex
    Private m_PrecastCompShear As wBDRS_CANCSAS606_PCCompShr
    Private m_PrecastCompStress As wBDRS_CANCSAS606_PCCompStr
    ''' <summary>
    ''' The SteelIComp fields use short type names and the SteelUComp fields use long ones. When
    ''' adding or changing one, pair each field with its type by the member name, not by the type
    ''' name.
    ''' </summary>
    Private m_SteelICompConstruct As wBDRS_CSAS606_SICompCnstr
    Private m_SteelICompConstructNonStgd As wBDRS_CSAS606_SICompCnstNS
    Private m_SteelICompService As wBDRS_CSAS606_SICompServ
    Private m_SteelICompStrength As wBDRS_CSAS606_SICompStr
    Private m_SteelUCompConstruct As wBDRS_CANCSA_S6_06_SteelUCompConstructibility
    Private m_SteelUCompConstructNonStgd As wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
    Private m_SteelUCompService As wBDRS_CANCSA_S6_06_SteelUCompService
    Private m_SteelUCompStrength As wBDRS_CANCSA_S6_06_SteelUCompStrength

    ''' <summary>
    ''' Returns the wrapper built in the constructor instead of wrapping ObjInner.ConcBoxFlexure
    ''' again, so repeated reads give one object that can be compared by reference.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure() As cBDRS_CANCSAS606_CBoxFlex Implements cBDRS_CAN_CSA_S6_06.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property

    Private ReadOnly Property ConcBoxShear() As cBDRS_CANCSAS606_CBoxShr Implements cBDRS_CAN_CSA_S6_06.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property

    Private ReadOnly Property ConcBoxStress() As cBDRS_CANCSAS606_CBoxStr Implements cBDRS_CAN_CSA_S6_06.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property

    Private ReadOnly Property ConcBox2Flexure() As cBDRS_CANCSAS606_CBox2Flex Implements cBDRS_CAN_CSA_S6_06.ConcBox2Flexure
        Get
            Return m_ConcBox2Flexure
        End Get
    End Property

    Private ReadOnly Property ConcBox2Shear() As cBDRS_CANCSAS606_CBox2Shr Implements cBDRS_CAN_CSA_S6_06.ConcBox2Shear
        Get
            Return m_ConcBox2Shear
        End Get
    End Property

    Private ReadOnly Property ConcBox2Stress() As cBDRS_CANCSAS606_CBox2Str Implements cBDRS_CAN_CSA_S6_06.ConcBox2Stress
        Get
            Return m_ConcBox2Stress
        End Get
    End Property

    ''' <summary>
    ''' CheckType is ByRef, so whatever ObjInner writes into it reaches the caller. The integer the
    ''' inner call returns is passed back as is, and RequestName is not checked here.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_CAN_CSA_S6_06.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Item and the ByRef Value pass through unaltered. Valid Item values and the meaning of the
    ''' return code are whatever ObjInner.GetLiveLoadDistrib applies.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CAN_CSA_S6_06.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    Private ReadOnly Property PrecastCompFlexure() As cBDRS_CANCSAS606_PCCompFlex Implements cBDRS_CAN_CSA_S6_06.PrecastCompFlexure
        Get
            Return m_PrecastCompFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastCompShear() As cBDRS_CANCSAS606_PCCompShr Implements cBDRS_CAN_CSA_S6_06.PrecastCompShear
        Get
            Return m_PrecastCompShear
        End Get
    End Property

    Private ReadOnly Property PrecastCompStress() As cBDRS_CANCSAS606_PCCompStr Implements cBDRS_CAN_CSA_S6_06.PrecastCompStress
        Get
            Return m_PrecastCompStress
        End Get
    End Property

    ''' <summary>
    ''' This wrapper keeps no copy of CheckType, so a later GetCheckType answer comes from ObjInner,
    ''' not from anything stored here.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_CAN_CSA_S6_06.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' The setter counterpart of GetLiveLoadDistrib, likewise holding no local state. Value is
    ''' passed ByVal, so the caller's variable is never changed.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CAN_CSA_S6_06.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The SteelIComp and SteelUComp properties follow the same rule: each returns its
    ''' constructor-built child and never rebuilds it.
    ''' </summary>
    Private ReadOnly Property SteelICompConstruct() As cBDRS_CSAS606_SICompCnstr Implements cBDRS_CAN_CSA_S6_06.SteelICompConstruct
        Get
            Return m_SteelICompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelICompConstructNonStgd() As cBDRS_CSAS606_SICompCnstNS Implements cBDRS_CAN_CSA_S6_06.SteelICompConstructNonStgd
        Get
            Return m_SteelICompConstructNonStgd
        End Get
    End Property

    Private ReadOnly Property SteelICompService() As cBDRS_CSAS606_SICompServ Implements cBDRS_CAN_CSA_S6_06.SteelICompService
        Get
            Return m_SteelICompService
        End Get
    End Property

    Private ReadOnly Property SteelICompStrength() As cBDRS_CSAS606_SICompStr Implements cBDRS_CAN_CSA_S6_06.SteelICompStrength
        Get
            Return m_SteelICompStrength
        End Get
    End Property

    Private ReadOnly Property SteelUCompConstruct() As cBDRS_CANCSA_S6_06_SteelUCompConstructibility Implements cBDRS_CAN_CSA_S6_06.SteelUCompConstruct
        Get
            Return m_SteelUCompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd Implements cBDRS_CAN_CSA_S6_06.SteelUCompConstructNonStgd
        Get
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property

    Private ReadOnly Property SteelUCompService() As cBDRS_CANCSA_S6_06_SteelUCompService Implements cBDRS_CAN_CSA_S6_06.SteelUCompService
        Get
            Return m_SteelUCompService
        End Get
    End Property

    Private ReadOnly Property SteelUCompStrength() As cBDRS_CANCSA_S6_06_SteelUCompStrength Implements cBDRS_CAN_CSA_S6_06.SteelUCompStrength
        Get
            Return m_SteelUCompStrength
        End Get
    End Property


    ''' <summary>
    ''' Wraps an existing object. The first line must be MyBase.New(inner), because every following
    ''' line reads a sub-object from ObjInner. Whatever each member returns goes straight into the
    ''' child constructor, with no Nothing check here.
    ''' </summary>
    Public Sub New(ByVal inner As Object)
        MyBase.New(inner)
        m_ConcBoxFlexure = New wBDRS_CANCSAS606_CBoxFlex(ObjInner.ConcBoxFlexure)
        m_ConcBoxShear = New wBDRS_CANCSAS606_CBoxShr(ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_CANCSAS606_CBoxStr(ObjInner.ConcBoxStress)
        m_ConcBox2Flexure = New wBDRS_CANCSAS606_CBox2Flex(ObjInner.ConcBox2Flexure)
        m_ConcBox2Shear = New wBDRS_CANCSAS606_CBox2Shr(ObjInner.ConcBox2Shear)
        m_ConcBox2Stress = New wBDRS_CANCSAS606_CBox2Str(ObjInner.ConcBox2Stress)
        m_PrecastCompFlexure = New wBDRS_CANCSAS606_PCCompFlex(ObjInner.PrecastCompFlexure)
        m_PrecastCompShear = New wBDRS_CANCSAS606_PCCompShr(ObjInner.PrecastCompShear)
        m_PrecastCompStress = New wBDRS_CANCSAS606_PCCompStr(ObjInner.PrecastCompStress)
        m_SteelICompConstruct = New wBDRS_CSAS606_SICompCnstr(ObjInner.SteelICompConstruct)
        m_SteelICompConstructNonStgd = New wBDRS_CSAS606_SICompCnstNS(ObjInner.SteelICompConstructNonStgd)
        m_SteelICompService = New wBDRS_CSAS606_SICompServ(ObjInner.SteelICompService)
        m_SteelICompStrength = New wBDRS_CSAS606_SICompStr(ObjInner.SteelICompStrength)
        m_SteelUCompConstruct = New wBDRS_CANCSA_S6_06_SteelUCompConstructibility(ObjInner.SteelUCompConstruct)
        m_SteelUCompConstructNonStgd = New wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd(ObjInner.SteelUCompConstructNonStgd)
        m_SteelUCompService = New wBDRS_CANCSA_S6_06_SteelUCompService(ObjInner.SteelUCompService)
        m_SteelUCompStrength = New wBDRS_CANCSA_S6_06_SteelUCompStrength(ObjInner.SteelUCompStrength)
    End Sub

    ''' <summary>
    ''' Builds the wrapper from a channel name instead of an object. The same channelName string
    ''' goes to the base and to every child, so the parent and all its children are set up against
    ''' one channel, and ObjInner is not read in this path.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_ConcBoxFlexure = New wBDRS_CANCSAS606_CBoxFlex(channelName)
        m_ConcBoxShear = New wBDRS_CANCSAS606_CBoxShr(channelName)
        m_ConcBoxStress = New wBDRS_CANCSAS606_CBoxStr(channelName)
        m_ConcBox2Flexure = New wBDRS_CANCSAS606_CBox2Flex(channelName)
        m_ConcBox2Shear = New wBDRS_CANCSAS606_CBox2Shr(channelName)
        m_ConcBox2Stress = New wBDRS_CANCSAS606_CBox2Str(channelName)
        m_PrecastCompFlexure = New wBDRS_CANCSAS606_PCCompFlex(channelName)
        m_PrecastCompShear = New wBDRS_CANCSAS606_PCCompShr(channelName)
        m_PrecastCompStress = New wBDRS_CANCSAS606_PCCompStr(channelName)
        m_SteelICompConstruct = New wBDRS_CSAS606_SICompCnstr(channelName)
        m_SteelICompConstructNonStgd = New wBDRS_CSAS606_SICompCnstNS(channelName)
        m_SteelICompService = New wBDRS_CSAS606_SICompServ(channelName)
        m_SteelICompStrength = New wBDRS_CSAS606_SICompStr(channelName)
        m_SteelUCompConstruct = New wBDRS_CANCSA_S6_06_SteelUCompConstructibility(channelName)
        m_SteelUCompConstructNonStgd = New wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd(channelName)
        m_SteelUCompService = New wBDRS_CANCSA_S6_06_SteelUCompService(channelName)
        ' This list must name the same children as the object constructor above; a field left out
        ' here stays Nothing, and its property would return Nothing.
        m_SteelUCompStrength = New wBDRS_CANCSA_S6_06_SteelUCompStrength(channelName)
    End Sub

End Class
