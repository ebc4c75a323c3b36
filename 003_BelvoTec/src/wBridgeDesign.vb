''' <summary>
''' Implements cBridgeDesign by wrapping an inner object held by the cWrapper base class. Each
''' Get/Set code method and both request-listing methods pass their arguments unchanged to ObjInner
''' and return its integer result. Each code-specific sub-object, and the Request object, is exposed
''' through a read-only property that builds a matching wrapper on first access and caches it in a
''' private field, so every later read returns that same instance. Each wrapper is built from what
''' SafeProp returns for a lambda that selects the matching property of the inner object, with
''' OAPIVersionNumberGUI as the version. Because every member is Private with Implements, callers
''' reach these members only through the cBridgeDesign interface.
''' </summary>
Friend Class wBridgeDesign
    Inherits cWrapper(Of cBridgeDesign)
    Implements cBridgeDesign
    ''' <summary>
    ''' Cached sub-wrappers stay Nothing until their property is first read; nothing else in this
    ''' class assigns them.
    ''' </summary>
    Private m_AASHTO_LRFD_2007 As wBD_AASHTO_LRFD_2007
    Private m_AASHTO_STD_2002 As wBD_AASHTO_STD_2002
    Private m_CANCSAS606 As wBD_CAN_CSA_S6_06
    Private m_EUROCODE As wBD_EUROCODE
    ''' <summary>
    ''' CodeName is ByRef, so a name the inner call writes back into it reaches the caller's
    ''' variable as well as the returned status.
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

    Private Function GetCodeSubStructure(ByRef CodeName As String) As Integer Implements cBridgeDesign.GetCodeSubStructure
        Return ObjInner.GetCodeSubStructure(CodeName)
    End Function

    ''' <summary>
    ''' The setters take CodeName by value, so the caller's string is never changed by the inner
    ''' call.
    ''' </summary>
    Private Function SetCode(CodeName As String) As Integer Implements cBridgeDesign.SetCode
        Return ObjInner.SetCode(CodeName)
    End Function

    Private Function SetCodeRating(CodeName As String) As Integer Implements cBridgeDesign.SetCodeRating
        Return ObjInner.SetCodeRating(CodeName)
    End Function

    Private Function SetCodeSeismic(CodeName As String) As Integer Implements cBridgeDesign.SetCodeSeismic
        Return ObjInner.SetCodeSeismic(CodeName)
    End Function

    Private Function SetCodeSuper(CodeName As String) As Integer Implements cBridgeDesign.SetCodeSuper
        Return ObjInner.SetCodeSuper(CodeName)
    End Function

    Private Function SetCodeSubStructure(CodeName As String) As Integer Implements cBridgeDesign.SetCodeSubStructure
        Return ObjInner.SetCodeSubStructure(CodeName)
    End Function

    ''' <summary>
    ''' NumberRequests and the three arrays are ByRef, so whatever the inner call assigns to them,
    ''' including new arrays, becomes visible to the caller; this wrapper does not check their
    ''' lengths against NumberRequests.
    ''' </summary>
    Private Function GetRequestsSuper(BObjName As String, ByRef NumberRequests As Integer, ByRef RequestName As String(), ByRef RequestType As Integer(), ByRef RequestStatus As Integer()) As Integer Implements cBridgeDesign.GetRequestsSuper
        Return ObjInner.GetRequestsSuper(BObjName, NumberRequests, RequestName, RequestType, RequestStatus)
    End Function

    ''' <summary>
    ''' Same pass-through as GetRequestsSuper, for substructure requests of the named bridge object.
    ''' </summary>
    Private Function GetRequestsSubstructure(BObjName As String, ByRef NumberRequests As Integer, ByRef RequestName As String(), ByRef RequestType As Integer(), ByRef RequestStatus As Integer()) As Integer Implements cBridgeDesign.GetRequestsSubstructure
        Return ObjInner.GetRequestsSubstructure(BObjName, NumberRequests, RequestName, RequestType, RequestStatus)
    End Function

    ''' <summary>
    ''' Both the inner object and the version are handed straight to the base class, which supplies
    ''' ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' The cache fields declared from here on follow the same lazy pattern as the four above.
    ''' </summary>
    Private m_IRC2011 As wBD_IRC2011

    Private m_JTG_D62_2004 As wBD_JTG_D62_2004

    Private m_Request As wBridgeDesignRequest

    Private m_RussianSNiP As wBD_RussianSNiP

    Private m_BS5400 As wBD_BS5400

    Private m_NZTA_BM As wBD_NZTA_BM

    Private m_AS5100 As wBD_AS5100

    ''' <summary>
    ''' Every property getter in this class follows the same two steps: build the wrapper if its
    ''' field is empty, then return the field.
    ''' </summary>
    Private ReadOnly Property cBridgeDesign_AASHTO_LRFD_2007 As cBD_AASHTO_LRFD_2007 Implements cBridgeDesign.AASHTO_LRFD_2007
        Get
            ' On the first read the field is Nothing, so a wrapper is created and stored. On a
            ' second read the test fails and the stored wrapper is returned, so the caller gets
            ' the same object both times.
            If m_AASHTO_LRFD_2007 Is Nothing Then m_AASHTO_LRFD_2007 = New wBD_AASHTO_LRFD_2007(SafeProp(Function(t As cBridgeDesign) t.AASHTO_LRFD_2007), OAPIVersionNumberGUI)
            Return m_AASHTO_LRFD_2007
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_AASHTO_STD_2002 As cBD_AASHTO_STD_2002 Implements cBridgeDesign.AASHTO_STD_2002
        Get
            If m_AASHTO_STD_2002 Is Nothing Then m_AASHTO_STD_2002 = New wBD_AASHTO_STD_2002(SafeProp(Function(t As cBridgeDesign) t.AASHTO_STD_2002), OAPIVersionNumberGUI)
            Return m_AASHTO_STD_2002
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_CANCSAS606 As cBD_CAN_CSA_S6_06 Implements cBridgeDesign.CANCSAS606
        Get
            If m_CANCSAS606 Is Nothing Then m_CANCSAS606 = New wBD_CAN_CSA_S6_06(SafeProp(Function(t As cBridgeDesign) t.CANCSAS606), OAPIVersionNumberGUI)
            Return m_CANCSAS606
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_EUROCODE As cBD_EUROCODE Implements cBridgeDesign.EUROCODE
        Get
            If m_EUROCODE Is Nothing Then m_EUROCODE = New wBD_EUROCODE(SafeProp(Function(t As cBridgeDesign) t.EUROCODE), OAPIVersionNumberGUI)
            Return m_EUROCODE
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_IRC2011 As cBD_IRC2011 Implements cBridgeDesign.IRC2011
        Get
            If m_IRC2011 Is Nothing Then m_IRC2011 = New wBD_IRC2011(SafeProp(Function(t As cBridgeDesign) t.IRC2011), OAPIVersionNumberGUI)
            Return m_IRC2011
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_JTG_D62_2004 As cBD_JTG_D62_2004 Implements cBridgeDesign.JTG_D62_2004
        Get
            If m_JTG_D62_2004 Is Nothing Then m_JTG_D62_2004 = New wBD_JTG_D62_2004(SafeProp(Function(t As cBridgeDesign) t.JTG_D62_2004), OAPIVersionNumberGUI)
            Return m_JTG_D62_2004
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_Request As cBridgeDesignRequest Implements cBridgeDesign.Request
        Get
            ' The Request wrapper is cached exactly like the design-code wrappers, even though it
            ' is not tied to a specific code.
            If m_Request Is Nothing Then m_Request = New wBridgeDesignRequest(SafeProp(Function(t As cBridgeDesign) t.Request), OAPIVersionNumberGUI)
            Return m_Request
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_RussianSNiP As cBD_RussianSNiP Implements cBridgeDesign.RussianSNiP
        Get
            If m_RussianSNiP Is Nothing Then m_RussianSNiP = New wBD_RussianSNiP(SafeProp(Function(t As cBridgeDesign) t.RussianSNiP), OAPIVersionNumberGUI)
            Return m_RussianSNiP
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_BS5400 As cBD_BS5400 Implements cBridgeDesign.BS5400
        Get
            If m_BS5400 Is Nothing Then m_BS5400 = New wBD_BS5400(SafeProp(Function(t As cBridgeDesign) t.BS5400), OAPIVersionNumberGUI)
            Return m_BS5400
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_NZTA_BM As cBD_NZTA_BM Implements cBridgeDesign.NZTA_BM
        Get
            If m_NZTA_BM Is Nothing Then m_NZTA_BM = New wBD_NZTA_BM(SafeProp(Function(t As cBridgeDesign) t.NZTA_BM), OAPIVersionNumberGUI)
            Return m_NZTA_BM
        End Get
    End Property

    Private ReadOnly Property cBridgeDesign_AS5100 As cBD_AS5100 Implements cBridgeDesign.AS5100
        Get
            ' As with the other properties, the lambda chooses which inner property SafeProp is
            ' applied to, and the resulting wrapper is kept for later reads.
            If m_AS5100 Is Nothing Then m_AS5100 = New wBD_AS5100(SafeProp(Function(t As cBridgeDesign) t.AS5100), OAPIVersionNumberGUI)
            Return m_AS5100
        End Get
    End Property
End Class
