''' <summary>
''' Passes each cBridgeDesign call on to the program's bridge design; the codes and the requests are
''' wrapped once, in the constructors.
''' </summary>
Friend Class wBridgeDesign
    Inherits cWrapper(Of cBridgeDesign)
    Implements cBridgeDesign
    ''' <summary>
    ''' The eight sub-wrappers are created once, in whichever constructor runs. The properties below
    ''' return these same instances on every read, so callers always get one wrapper per code and
    ''' one for the request.
    ''' </summary>
    Private m_AASHTO_LRFD_2007 As wBD_AASHTO_LRFD_2007
    Private m_AASHTO_STD_2002 As wBD_AASHTO_STD_2002
    Private m_CANCSAS606 As wBD_CAN_CSA_S6_06
    Private m_EUROCODE As wBD_EUROCODE
    Private m_IRC2011 As wBD_IRC2011
    Private m_JTG_D62_2004 As wBD_JTG_D62_2004
    Private m_Request As wBridgeDesignRequest
    Private m_RussianSNiP As wBD_RussianSNiP

    ''' <summary>
    ''' objInner is typed Object, so its eight members are looked up at run time. ObjInner in this
    ''' body names the parameter, because the language ignores case. Each sub-wrapper wraps the
    ''' matching member of the inner object, so the wrapper tree mirrors that object's tree.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_AASHTO_LRFD_2007 = New wBD_AASHTO_LRFD_2007(ObjInner.AASHTO_LRFD_2007)
        m_AASHTO_STD_2002 = New wBD_AASHTO_STD_2002(ObjInner.AASHTO_STD_2002)
        m_CANCSAS606 = New wBD_CAN_CSA_S6_06(ObjInner.CANCSAS606)
        m_EUROCODE = New wBD_EUROCODE(ObjInner.EUROCODE)
        m_IRC2011 = New wBD_IRC2011(ObjInner.IRC2011)
        m_JTG_D62_2004 = New wBD_JTG_D62_2004(ObjInner.JTG_D62_2004)
        m_Request = New wBridgeDesignRequest(ObjInner.Request)
        m_RussianSNiP = New wBD_RussianSNiP(ObjInner.RussianSNiP)
    End Sub

    ''' <summary>
    ''' The same channel name goes to this wrapper and to all eight sub-wrappers, in place of an
    ''' inner object.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_AASHTO_LRFD_2007 = New wBD_AASHTO_LRFD_2007(channelName)
        m_AASHTO_STD_2002 = New wBD_AASHTO_STD_2002(channelName)
        m_CANCSAS606 = New wBD_CAN_CSA_S6_06(channelName)
        m_EUROCODE = New wBD_EUROCODE(channelName)
        m_IRC2011 = New wBD_IRC2011(channelName)
        m_JTG_D62_2004 = New wBD_JTG_D62_2004(channelName)
        m_Request = New wBridgeDesignRequest(channelName)
        m_RussianSNiP = New wBD_RussianSNiP(channelName)
    End Sub

    ''' <summary>
    ''' These members are Private but implement cBridgeDesign, so they can be reached only through
    ''' that interface, not through a wBridgeDesign reference.
    ''' </summary>
    Private ReadOnly Property AASHTO_LRFD_2007() As LorbeTor.cBD_AASHTO_LRFD_2007 Implements cBridgeDesign.AASHTO_LRFD_2007
        Get
            Return m_AASHTO_LRFD_2007
        End Get
    End Property

    Private ReadOnly Property AASHTO_STD_2002() As LorbeTor.cBD_AASHTO_STD_2002 Implements cBridgeDesign.AASHTO_STD_2002
        Get
            Return m_AASHTO_STD_2002
        End Get
    End Property

    Private ReadOnly Property CANCSAS606() As LorbeTor.cBD_CAN_CSA_S6_06 Implements cBridgeDesign.CANCSAS606
        Get
            Return m_CANCSAS606
        End Get
    End Property

    Private ReadOnly Property EUROCODE() As LorbeTor.cBD_EUROCODE Implements cBridgeDesign.EUROCODE
        Get
            Return m_EUROCODE
        End Get
    End Property

    ''' <summary>
    ''' CodeName is passed by reference to the inner call, so a value the inner object writes into
    ''' it reaches the caller's variable. The integer result is returned unchanged.
    ''' </summary>
    Private Function GetCode(ByRef CodeName As String) As Integer Implements cBridgeDesign.GetCode
        Return ObjInner.GetCode(CodeName)
    End Function

    Private Function GetCodeRating(ByRef CodeName As String) As Integer Implements cBridgeDesign.GetCodeRating
        Return ObjInner.GetCodeRating(CodeName)
    End Function

    Private Function GetCodeSeismic(ByRef CodeName As String) As Integer Implements cBridgeDesign.GetCodeSeismic
        Return ObjInner.GetCodeSeismic(CodeName)
    End Function

    Private Function GetCodeSuper(ByRef CodeName As String) As Integer Implements cBridgeDesign.GetCodeSuper
        Return ObjInner.GetCodeSuper(CodeName)
    End Function

    Private ReadOnly Property IRC2011() As LorbeTor.cBD_IRC2011 Implements cBridgeDesign.IRC2011
        Get
            Return m_IRC2011
        End Get
    End Property

    Private ReadOnly Property JTG_D62_2004() As LorbeTor.cBD_JTG_D62_2004 Implements cBridgeDesign.JTG_D62_2004
        Get
            Return m_JTG_D62_2004
        End Get
    End Property

    ''' <summary>
    ''' Request returns the wrapper built in the constructor, not the inner object's request itself.
    ''' </summary>
    Private ReadOnly Property Request() As LorbeTor.cBridgeDesignRequest Implements cBridgeDesign.Request
        Get
            Return m_Request
        End Get
    End Property

    ''' <summary>
    ''' The Set calls take the name by value and pass the inner object's integer result through
    ''' unchanged, as the Get calls do.
    ''' </summary>
    Private Function SetCode(ByVal CodeName As String) As Integer Implements cBridgeDesign.SetCode
        Return ObjInner.SetCode(CodeName)
    End Function

    Private Function SetCodeRating(ByVal CodeName As String) As Integer Implements cBridgeDesign.SetCodeRating
        Return ObjInner.SetCodeRating(CodeName)
    End Function

    Private Function SetCodeSeismic(ByVal CodeName As String) As Integer Implements cBridgeDesign.SetCodeSeismic
        Return ObjInner.SetCodeSeismic(CodeName)
    End Function

    Private Function SetCodeSuper(ByVal CodeName As String) As Integer Implements cBridgeDesign.SetCodeSuper
        Return ObjInner.SetCodeSuper(CodeName)
    End Function

    Private ReadOnly Property RussianSNiP() As LorbeTor.cBD_RussianSNiP Implements cBridgeDesign.RussianSNiP
        Get
            Return m_RussianSNiP
        End Get
    End Property
End Class
