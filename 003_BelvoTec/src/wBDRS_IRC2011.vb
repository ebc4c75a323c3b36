''' <summary>
''' Wraps an inner cBDRS_IRC2011 object, which the cWrapper base holds as ObjInner, and presents the
''' same interface to callers. The four Get/Set methods pass their arguments straight to ObjInner
''' and return its integer result unchanged. Each of the twenty-five sub-object properties builds a
''' matching child wrapper the first time it is read. It builds that wrapper from the inner member
''' selected through SafeProp and stores it in a private field, so later reads return the same
''' instance. No property depends on another, so callers may read them in any order.
''' </summary>
Friend Class wBDRS_IRC2011
    Inherits cWrapper(Of cBDRS_IRC2011)
    Implements cBDRS_IRC2011

    ''' <summary>
    ''' Cached child wrappers, one per sub-object property. Each stays Nothing until its property is
    ''' first read and is never reset afterwards, so one wrapper instance serves every later read of
    ''' that property for the life of this object.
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
    ''' The steel I-girder and U-girder composite caches use IRC2010 wrapper and interface types
    ''' even though they are reached through the IRC2011 interface, so any change to those IRC2010
    ''' wrapper classes also reaches this class.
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
    Private m_ConcSlabFlexure As wBDRS_IRC2011_ConcSlabFlex
    Private m_ConcSlabShear As wBDRS_IRC2011_ConcSlabShr
    Private m_ConcSlabStress As wBDRS_IRC2011_ConcSlabStr
    Private m_ConcTBeamFlexure As wBDRS_IRC2011_ConcTBeamFlex
    Private m_ConcTBeamShear As wBDRS_IRC2011_ConcTBeamShr
    Private m_ConcTBeamStress As wBDRS_IRC2011_ConcTBeamStr

    ''' <summary>
    ''' Hands the untyped inner object and the version to the cWrapper base, which is where ObjInner
    ''' comes from. No child wrapper is built here, so construction does not read any sub-object of
    ''' the inner object.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' This property is Private, but callers can still reach it through
    ''' cBDRS_IRC2011.ConcBoxFlexure because Implements binds the two; the same holds for every
    ''' property and method below.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure As cBDRS_IRC2011_CBoxFlex Implements cBDRS_IRC2011.ConcBoxFlexure
        Get
            ' On the first read the cache is empty, so the inner sub-object is selected and
            ' wrapped; every later read skips this block and returns the stored wrapper without
            ' touching the inner object.
            If m_ConcBoxFlexure Is Nothing Then
                ' The lambda reads the same-named member of a cBDRS_IRC2011 and is handed to
                ' SafeProp, whose result becomes the inner object of the new child wrapper. The
                ' child receives OAPIVersionNumberGUI as its version, not the version argument
                ' given to this class's constructor.
                m_ConcBoxFlexure = New wBDRS_IRC2011_CBoxFlex(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBoxFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxFlexure
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern as ConcBoxFlexure with its own cache, so reading flexure never creates the
    ''' shear or stress wrapper, and the reverse also holds.
    ''' </summary>
    Private ReadOnly Property ConcBoxShear As cBDRS_IRC2011_CBoxShr Implements cBDRS_IRC2011.ConcBoxShear
        Get
            If m_ConcBoxShear Is Nothing Then
                m_ConcBoxShear = New wBDRS_IRC2011_CBoxShr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBoxShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxShear
        End Get
    End Property

    Private ReadOnly Property ConcBoxStress As cBDRS_IRC2011_CBoxStr Implements cBDRS_IRC2011.ConcBoxStress
        Get
            If m_ConcBoxStress Is Nothing Then
                m_ConcBoxStress = New wBDRS_IRC2011_CBoxStr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBoxStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxStress
        End Get
    End Property

    ''' <summary>
    ''' The ConcBox2 group has caches and child wrapper types separate from the ConcBox group above,
    ''' so the two groups never share a wrapper instance.
    ''' </summary>
    Private ReadOnly Property ConcBox2Flexure As cBDRS_IRC2011_CBox2Flex Implements cBDRS_IRC2011.ConcBox2Flexure
        Get
            If m_ConcBox2Flexure Is Nothing Then
                m_ConcBox2Flexure = New wBDRS_IRC2011_CBox2Flex(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBox2Flexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Flexure
        End Get
    End Property

    Private ReadOnly Property ConcBox2Shear As cBDRS_IRC2011_CBox2Shr Implements cBDRS_IRC2011.ConcBox2Shear
        Get
            If m_ConcBox2Shear Is Nothing Then
                m_ConcBox2Shear = New wBDRS_IRC2011_CBox2Shr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBox2Shear), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Shear
        End Get
    End Property

    Private ReadOnly Property ConcBox2Stress As cBDRS_IRC2011_CBox2Str Implements cBDRS_IRC2011.ConcBox2Stress
        Get
            If m_ConcBox2Stress Is Nothing Then
                m_ConcBox2Stress = New wBDRS_IRC2011_CBox2Str(SafeProp(Function(t As cBDRS_IRC2011) t.ConcBox2Stress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Stress
        End Get
    End Property

    ''' <summary>
    ''' CheckType is passed ByRef, so the value the inner call writes lands in the caller's
    ''' variable; the integer returned by the inner object is passed back as is.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_IRC2011.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Same pass-through with an item index. Value is ByRef and receives the inner result, and
    ''' neither RequestName nor Item is checked here, so any range rule is the inner object's.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_IRC2011.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' Precast composite properties follow the same first-read creation; each of flexure, shear and
    ''' stress keeps its own wrapper.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure As cBDRS_IRC2011_PCCompFlex Implements cBDRS_IRC2011.PrecastCompFlexure
        Get
            If m_PrecastCompFlexure Is Nothing Then
                m_PrecastCompFlexure = New wBDRS_IRC2011_PCCompFlex(SafeProp(Function(t As cBDRS_IRC2011) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastCompShear As cBDRS_IRC2011_PCCompShr Implements cBDRS_IRC2011.PrecastCompShear
        Get
            If m_PrecastCompShear Is Nothing Then
                m_PrecastCompShear = New wBDRS_IRC2011_PCCompShr(SafeProp(Function(t As cBDRS_IRC2011) t.PrecastCompShear), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompShear
        End Get
    End Property

    Private ReadOnly Property PrecastCompStress As cBDRS_IRC2011_PCCompStr Implements cBDRS_IRC2011.PrecastCompStress
        Get
            If m_PrecastCompStress Is Nothing Then
                m_PrecastCompStress = New wBDRS_IRC2011_PCCompStr(SafeProp(Function(t As cBDRS_IRC2011) t.PrecastCompStress), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompStress
        End Get
    End Property

    ''' <summary>
    ''' Setter counterpart of GetCheckType. This class caches no check type, so a value set here
    ''' reaches a later GetCheckType only through the inner object.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_IRC2011.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Value goes ByVal to the inner setter, and the returned integer is the only indication this
    ''' class gives of how the call went.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_IRC2011.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The cache field and the returned interface are both IRC2010 types, while the selector lambda
    ''' still reads through cBDRS_IRC2011.
    ''' </summary>
    Private ReadOnly Property SteelICompConstruct As cBDRS_IRC2010_SteelICompConstructibility Implements cBDRS_IRC2011.SteelICompConstruct
        Get
            If m_SteelICompConstruct Is Nothing Then
                m_SteelICompConstruct = New wBDRS_IRC2010_SteelICompConstructibility(SafeProp(Function(t As cBDRS_IRC2011) t.SteelICompConstruct), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompConstruct
        End Get
    End Property

    ''' <summary>
    ''' The non-staged constructibility entry has a cache and wrapper distinct from
    ''' SteelICompConstruct, so the two are created and reused independently.
    ''' </summary>
    Private ReadOnly Property SteelICompConstructNonStgd As cBDRS_IRC2010_SteelICompConstructibilityNonStgd Implements cBDRS_IRC2011.SteelICompConstructNonStgd
        Get
            If m_SteelICompConstructNonStgd Is Nothing Then
                m_SteelICompConstructNonStgd = New wBDRS_IRC2010_SteelICompConstructibilityNonStgd(SafeProp(Function(t As cBDRS_IRC2011) t.SteelICompConstructNonStgd), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompConstructNonStgd
        End Get
    End Property

    ''' <summary>
    ''' The rebar wrapper is created on first read like the others and reused afterwards.
    ''' </summary>
    Private ReadOnly Property SteelICompRebar As cBDRS_IRC2010_SteelICompRebar Implements cBDRS_IRC2011.SteelICompRebar
        Get
            If m_SteelICompRebar Is Nothing Then
                m_SteelICompRebar = New wBDRS_IRC2010_SteelICompRebar(SafeProp(Function(t As cBDRS_IRC2011) t.SteelICompRebar), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompRebar
        End Get
    End Property

    Private ReadOnly Property SteelICompService As cBDRS_IRC2010_SteelICompService Implements cBDRS_IRC2011.SteelICompService
        Get
            If m_SteelICompService Is Nothing Then
                m_SteelICompService = New wBDRS_IRC2010_SteelICompService(SafeProp(Function(t As cBDRS_IRC2011) t.SteelICompService), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompService
        End Get
    End Property

    Private ReadOnly Property SteelICompStrength As cBDRS_IRC2010_SteelICompStrength Implements cBDRS_IRC2011.SteelICompStrength
        Get
            If m_SteelICompStrength Is Nothing Then
                m_SteelICompStrength = New wBDRS_IRC2010_SteelICompStrength(SafeProp(Function(t As cBDRS_IRC2011) t.SteelICompStrength), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompStrength
        End Get
    End Property

    Private ReadOnly Property SteelUCompConstruct As cBDRS_IRC2010_SteelUCompConstructibility Implements cBDRS_IRC2011.SteelUCompConstruct
        Get
            If m_SteelUCompConstruct Is Nothing Then
                m_SteelUCompConstruct = New wBDRS_IRC2010_SteelUCompConstructibility(SafeProp(Function(t As cBDRS_IRC2011) t.SteelUCompConstruct), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompConstruct
        End Get
    End Property

    ''' <summary>
    ''' Distinct from SteelUCompConstruct; each constructibility variant has its own wrapper
    ''' instance.
    ''' </summary>
    Private ReadOnly Property SteelUCompConstructNonStgd As cBDRS_IRC2010_SteelUCompConstructibilityNonStgd Implements cBDRS_IRC2011.SteelUCompConstructNonStgd
        Get
            If m_SteelUCompConstructNonStgd Is Nothing Then
                m_SteelUCompConstructNonStgd = New wBDRS_IRC2010_SteelUCompConstructibilityNonStgd(SafeProp(Function(t As cBDRS_IRC2011) t.SteelUCompConstructNonStgd), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property

    Private ReadOnly Property SteelUCompRebar As cBDRS_IRC2010_SteelUCompRebar Implements cBDRS_IRC2011.SteelUCompRebar
        Get
            If m_SteelUCompRebar Is Nothing Then
                m_SteelUCompRebar = New wBDRS_IRC2010_SteelUCompRebar(SafeProp(Function(t As cBDRS_IRC2011) t.SteelUCompRebar), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompRebar
        End Get
    End Property

    Private ReadOnly Property SteelUCompService As cBDRS_IRC2010_SteelUCompService Implements cBDRS_IRC2011.SteelUCompService
        Get
            If m_SteelUCompService Is Nothing Then
                m_SteelUCompService = New wBDRS_IRC2010_SteelUCompService(SafeProp(Function(t As cBDRS_IRC2011) t.SteelUCompService), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompService
        End Get
    End Property

    Private ReadOnly Property SteelUCompStrength As cBDRS_IRC2010_SteelUCompStrength Implements cBDRS_IRC2011.SteelUCompStrength
        Get
            If m_SteelUCompStrength Is Nothing Then
                m_SteelUCompStrength = New wBDRS_IRC2010_SteelUCompStrength(SafeProp(Function(t As cBDRS_IRC2011) t.SteelUCompStrength), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompStrength
        End Get
    End Property

    ''' <summary>
    ''' Slab properties use IRC2011 wrapper types like the box and precast groups, not the IRC2010
    ''' steel types.
    ''' </summary>
    Private ReadOnly Property ConcSlabFlexure As cBDRS_IRC2011_ConcSlabFlex Implements cBDRS_IRC2011.ConcSlabFlexure
        Get
            If m_ConcSlabFlexure Is Nothing Then
                m_ConcSlabFlexure = New wBDRS_IRC2011_ConcSlabFlex(SafeProp(Function(t As cBDRS_IRC2011) t.ConcSlabFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabFlexure
        End Get
    End Property

    Private ReadOnly Property ConcSlabShear As cBDRS_IRC2011_ConcSlabShr Implements cBDRS_IRC2011.ConcSlabShear
        Get
            If m_ConcSlabShear Is Nothing Then
                m_ConcSlabShear = New wBDRS_IRC2011_ConcSlabShr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcSlabShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabShear
        End Get
    End Property

    Private ReadOnly Property ConcSlabStress As cBDRS_IRC2011_ConcSlabStr Implements cBDRS_IRC2011.ConcSlabStress
        Get
            If m_ConcSlabStress Is Nothing Then
                m_ConcSlabStress = New wBDRS_IRC2011_ConcSlabStr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcSlabStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabStress
        End Get
    End Property

    ''' <summary>
    ''' T-beam properties complete the concrete groups with the same cache-then-return steps.
    ''' </summary>
    Private ReadOnly Property ConcTBeamFlexure As cBDRS_IRC2011_ConcTBeamFlex Implements cBDRS_IRC2011.ConcTBeamFlexure
        Get
            If m_ConcTBeamFlexure Is Nothing Then
                m_ConcTBeamFlexure = New wBDRS_IRC2011_ConcTBeamFlex(SafeProp(Function(t As cBDRS_IRC2011) t.ConcTBeamFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamFlexure
        End Get
    End Property

    Private ReadOnly Property ConcTBeamShear As cBDRS_IRC2011_ConcTBeamShr Implements cBDRS_IRC2011.ConcTBeamShear
        Get
            If m_ConcTBeamShear Is Nothing Then
                m_ConcTBeamShear = New wBDRS_IRC2011_ConcTBeamShr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcTBeamShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamShear
        End Get
    End Property

    Private ReadOnly Property ConcTBeamStress As cBDRS_IRC2011_ConcTBeamStr Implements cBDRS_IRC2011.ConcTBeamStress
        Get
            If m_ConcTBeamStress Is Nothing Then
                ' The wrapper is stored before the return, so repeated reads of ConcTBeamStress
                ' return the same instance, comparable by reference.
                m_ConcTBeamStress = New wBDRS_IRC2011_ConcTBeamStr(SafeProp(Function(t As cBDRS_IRC2011) t.ConcTBeamStress), OAPIVersionNumberGUI)
            End If
            ' Returns the cached wrapper whether it was just created or already existed.
            Return m_ConcTBeamStress
        End Get
    End Property

End Class
