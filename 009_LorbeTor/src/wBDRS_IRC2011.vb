Friend Class wBDRS_IRC2011
    Inherits cWrapper(Of cBDRS_IRC2011)
    Implements cBDRS_IRC2011
    ''' <summary>
    ''' This field, like the eighteen after it, is set only in the constructors. A caller that holds
    ''' a child reference therefore keeps a valid object for as long as this wrapper lives.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_IRC2011_CBoxFlex
    Private m_ConcBoxShear As wBDRS_IRC2011_CBoxShr
    Private m_ConcBoxStress As wBDRS_IRC2011_CBoxStr
    Private m_ConcBox2Flexure As wBDRS_IRC2011_CBox2Flex
    Private m_ConcBox2Shear As wBDRS_IRC2011_CBox2Shr
    Private m_ConcBox2Stress As wBDRS_IRC2011_CBox2Str
    Private m_PrecastCompFlexure As wBDRS_IRC2011_PCCompFlex
    Private m_PrecastCompShear As wBDRS_IRC2011_PCCompShr
    Private m_PrecastCompStress As wBDRS_IRC2011_PCCompStr
    ''' <summary>
    ''' The steel children use wrapper types whose names carry IRC2010, yet they are exposed through
    ''' members of cBDRS_IRC2011.
    ''' </summary>
    Private m_SteelICompConstruct As wBDRS_IRC2010_SteelICompConstructibility
    Private m_SteelICompConstructNonStgd As wBDRS_IRC2010_SteelICompConstructibilityNonStgd
    Private m_SteelICompRebar As wBDRS_IRC2010_SteelICompRebar
    Private m_SteelICompService As wBDRS_IRC2010_SteelICompService
    Private m_SteelICompStrength As wBDRS_IRC2010_SteelICompStrength
    Private m_SteelUCompConstruct As wBDRS_IRC2010_SteelUCompConstructibility
    Private m_SteelUCompConstructNonStgd As wBDRS_IRC2010_SteelUCompConstructibilityNonStgd
    Private m_SteelUCompRebar As wBDRS_IRC2010_SteelUCompRebar
    Private m_SteelUCompService As wBDRS_IRC2010_SteelUCompService
    Private m_SteelUCompStrength As wBDRS_IRC2010_SteelUCompStrength
    ''' <summary>
    ''' Returns the cached child typed as its interface. The property is Private, so it can only be
    ''' reached through a cBDRS_IRC2011 reference, and calls on the result go to that child's own
    ''' inner object.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure() As cBDRS_IRC2011_CBoxFlex Implements cBDRS_IRC2011.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private ReadOnly Property ConcBoxShear() As cBDRS_IRC2011_CBoxShr Implements cBDRS_IRC2011.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property
    Private ReadOnly Property ConcBoxStress() As cBDRS_IRC2011_CBoxStr Implements cBDRS_IRC2011.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property
    Private ReadOnly Property ConcBox2Flexure() As cBDRS_IRC2011_CBox2Flex Implements cBDRS_IRC2011.ConcBox2Flexure
        Get
            Return m_ConcBox2Flexure
        End Get
    End Property
    Private ReadOnly Property ConcBox2Shear() As cBDRS_IRC2011_CBox2Shr Implements cBDRS_IRC2011.ConcBox2Shear
        Get
            Return m_ConcBox2Shear
        End Get
    End Property
    Private ReadOnly Property ConcBox2Stress() As cBDRS_IRC2011_CBox2Str Implements cBDRS_IRC2011.ConcBox2Stress
        Get
            Return m_ConcBox2Stress
        End Get
    End Property
    ''' <summary>
    ''' CheckType is ByRef and written by ObjInner, and the Integer status is passed back unchanged.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_IRC2011.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' RequestName and Item are handed on as given, and the Double that ObjInner places in Value is
    ''' what the caller receives.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' The precast composite children follow the same pattern as the box children: built in the
    ''' constructor and returned as is.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure() As cBDRS_IRC2011_PCCompFlex Implements cBDRS_IRC2011.PrecastCompFlexure
        Get
            Return m_PrecastCompFlexure
        End Get
    End Property
    Private ReadOnly Property PrecastCompShear() As cBDRS_IRC2011_PCCompShr Implements cBDRS_IRC2011.PrecastCompShear
        Get
            Return m_PrecastCompShear
        End Get
    End Property
    Private ReadOnly Property PrecastCompStress() As cBDRS_IRC2011_PCCompStr Implements cBDRS_IRC2011.PrecastCompStress
        Get
            Return m_PrecastCompStress
        End Get
    End Property
    ''' <summary>
    ''' This mirrors GetCheckType as a setter; CheckType is not checked here, so only ObjInner's
    ''' return value signals a bad input.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_IRC2011.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Writes go straight to ObjInner, and the caller learns of a failure only through the returned
    ''' Integer.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    Private ReadOnly Property SteelICompConstruct() As cBDRS_IRC2010_SteelICompConstructibility Implements cBDRS_IRC2011.SteelICompConstruct
        Get
            Return m_SteelICompConstruct
        End Get
    End Property
    Private ReadOnly Property SteelICompConstructNonStgd() As cBDRS_IRC2010_SteelICompConstructibilityNonStgd Implements cBDRS_IRC2011.SteelICompConstructNonStgd
        Get
            Return m_SteelICompConstructNonStgd
        End Get
    End Property
    Private ReadOnly Property SteelICompRebar() As cBDRS_IRC2010_SteelICompRebar Implements cBDRS_IRC2011.SteelICompRebar
        Get
            Return m_SteelICompRebar
        End Get
    End Property
    Private ReadOnly Property SteelICompService() As cBDRS_IRC2010_SteelICompService Implements cBDRS_IRC2011.SteelICompService
        Get
            Return m_SteelICompService
        End Get
    End Property
    Private ReadOnly Property SteelICompStrength() As cBDRS_IRC2010_SteelICompStrength Implements cBDRS_IRC2011.SteelICompStrength
        Get
            Return m_SteelICompStrength
        End Get
    End Property
    Private ReadOnly Property SteelUCompConstruct() As cBDRS_IRC2010_SteelUCompConstructibility Implements cBDRS_IRC2011.SteelUCompConstruct
        Get
            Return m_SteelUCompConstruct
        End Get
    End Property
    Private ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_IRC2010_SteelUCompConstructibilityNonStgd Implements cBDRS_IRC2011.SteelUCompConstructNonStgd
        Get
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property
    Private ReadOnly Property SteelUCompRebar() As cBDRS_IRC2010_SteelUCompRebar Implements cBDRS_IRC2011.SteelUCompRebar
        Get
            Return m_SteelUCompRebar
        End Get
    End Property
    Private ReadOnly Property SteelUCompService() As cBDRS_IRC2010_SteelUCompService Implements cBDRS_IRC2011.SteelUCompService
        Get
            Return m_SteelUCompService
        End Get
    End Property
    Private ReadOnly Property SteelUCompStrength() As cBDRS_IRC2010_SteelUCompStrength Implements cBDRS_IRC2011.SteelUCompStrength
        Get
            Return m_SteelUCompStrength
        End Get
    End Property
    ''' <summary>
    ''' Builds the tree around an existing inner object by reading one sub-object from it for each
    ''' child.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        ' VB requires MyBase.New to be the first statement, and the lines below depend on ObjInner
        ' being available from the base.
        MyBase.New(objInner)
        ' Me. is needed because VB names are case-insensitive: a bare ObjInner here would mean the
        ' Object parameter rather than the base-class member. For example, m_ConcBoxFlexure wraps
        ' Me.ObjInner.ConcBoxFlexure, so a call made through ConcBoxFlexure reaches that
        ' sub-object.
        m_ConcBoxFlexure = New wBDRS_IRC2011_CBoxFlex(Me.ObjInner.ConcBoxFlexure)
        m_ConcBoxShear = New wBDRS_IRC2011_CBoxShr(Me.ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_IRC2011_CBoxStr(Me.ObjInner.ConcBoxStress)
        m_ConcBox2Flexure = New wBDRS_IRC2011_CBox2Flex(Me.ObjInner.ConcBox2Flexure)
        m_ConcBox2Shear = New wBDRS_IRC2011_CBox2Shr(Me.ObjInner.ConcBox2Shear)
        m_ConcBox2Stress = New wBDRS_IRC2011_CBox2Str(Me.ObjInner.ConcBox2Stress)
        m_PrecastCompFlexure = New wBDRS_IRC2011_PCCompFlex(Me.ObjInner.PrecastCompFlexure)
        m_PrecastCompShear = New wBDRS_IRC2011_PCCompShr(Me.ObjInner.PrecastCompShear)
        m_PrecastCompStress = New wBDRS_IRC2011_PCCompStr(Me.ObjInner.PrecastCompStress)
        ' The steel children are read from the inner object under the same property names this
        ' class exposes, so each property maps one to one to an inner sub-object.
        m_SteelICompConstruct = New wBDRS_IRC2010_SteelICompConstructibility(Me.ObjInner.SteelICompConstruct)
        m_SteelICompConstructNonStgd = New wBDRS_IRC2010_SteelICompConstructibilityNonStgd(Me.ObjInner.SteelICompConstructNonStgd)
        m_SteelICompRebar = New wBDRS_IRC2010_SteelICompRebar(Me.ObjInner.SteelICompRebar)
        m_SteelICompService = New wBDRS_IRC2010_SteelICompService(Me.ObjInner.SteelICompService)
        m_SteelICompStrength = New wBDRS_IRC2010_SteelICompStrength(Me.ObjInner.SteelICompStrength)
        m_SteelUCompConstruct = New wBDRS_IRC2010_SteelUCompConstructibility(Me.ObjInner.SteelUCompConstruct)
        m_SteelUCompConstructNonStgd = New wBDRS_IRC2010_SteelUCompConstructibilityNonStgd(Me.ObjInner.SteelUCompConstructNonStgd)
        m_SteelUCompRebar = New wBDRS_IRC2010_SteelUCompRebar(Me.ObjInner.SteelUCompRebar)
        m_SteelUCompService = New wBDRS_IRC2010_SteelUCompService(Me.ObjInner.SteelUCompService)
        m_SteelUCompStrength = New wBDRS_IRC2010_SteelUCompStrength(Me.ObjInner.SteelUCompStrength)
    End Sub
    ''' <summary>
    ''' Builds the tree from a channel name alone; no inner object is read here.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        ' Every child receives the identical channelName, so all nineteen share it with this
        ' wrapper; giving one child a different name means changing it here.
        m_ConcBoxFlexure = New wBDRS_IRC2011_CBoxFlex(channelName)
        m_ConcBoxShear = New wBDRS_IRC2011_CBoxShr(channelName)
        m_ConcBoxStress = New wBDRS_IRC2011_CBoxStr(channelName)
        m_ConcBox2Flexure = New wBDRS_IRC2011_CBox2Flex(channelName)
        m_ConcBox2Shear = New wBDRS_IRC2011_CBox2Shr(channelName)
        m_ConcBox2Stress = New wBDRS_IRC2011_CBox2Str(channelName)
        m_PrecastCompFlexure = New wBDRS_IRC2011_PCCompFlex(channelName)
        m_PrecastCompShear = New wBDRS_IRC2011_PCCompShr(channelName)
        m_PrecastCompStress = New wBDRS_IRC2011_PCCompStr(channelName)
        m_SteelICompConstruct = New wBDRS_IRC2010_SteelICompConstructibility(channelName)
        m_SteelICompConstructNonStgd = New wBDRS_IRC2010_SteelICompConstructibilityNonStgd(channelName)
        m_SteelICompRebar = New wBDRS_IRC2010_SteelICompRebar(channelName)
        m_SteelICompService = New wBDRS_IRC2010_SteelICompService(channelName)
        m_SteelICompStrength = New wBDRS_IRC2010_SteelICompStrength(channelName)
        m_SteelUCompConstruct = New wBDRS_IRC2010_SteelUCompConstructibility(channelName)
        m_SteelUCompConstructNonStgd = New wBDRS_IRC2010_SteelUCompConstructibilityNonStgd(channelName)
        m_SteelUCompRebar = New wBDRS_IRC2010_SteelUCompRebar(channelName)
        m_SteelUCompService = New wBDRS_IRC2010_SteelUCompService(channelName)
        m_SteelUCompStrength = New wBDRS_IRC2010_SteelUCompStrength(channelName)
    End Sub
End Class
