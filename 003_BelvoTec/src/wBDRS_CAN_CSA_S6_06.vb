''' <summary>
''' Wraps an inner object that implements cBDRS_CAN_CSA_S6_06 and exposes that same interface,
''' handing each member on to the inner object. The four Get/Set methods forward their arguments
''' straight to ObjInner and return its integer result unchanged, with any ByRef argument filled by
''' the inner call. Each read-only property builds a matching child wrapper the first time it is
''' read. To do so it passes SafeProp a lambda that selects the inner object's property of the same
''' name, then hands that result and OAPIVersionNumberGUI to the child's constructor. The child is
''' kept in a private field, so later reads return that same instance and SafeProp is not called
''' again for that property. The members are Private but reachable through the interface, because
''' each carries an Implements clause.
''' </summary>
Friend Class wBDRS_CAN_CSA_S6_06
    Inherits cWrapper(Of cBDRS_CAN_CSA_S6_06)
    Implements cBDRS_CAN_CSA_S6_06
    ''' <summary>
    ''' Hands objInner and version to the cWrapper base unchanged. No child wrapper is built here,
    ''' so every cache field below starts as Nothing and stays so until its property is first read.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub


    ''' <summary>
    ''' Cache for the ConcBoxFlexure child wrapper. This field and each m_ field below are assigned
    ''' only inside their own property getter, and only once, on the first read while still Nothing.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_CANCSAS606_CBoxFlex

    ''' <summary>
    ''' The fields are typed as the concrete wrapper classes, while the properties return the
    ''' interface types. This lets each getter fill its field directly with New and still return it
    ''' through the interface.
    ''' </summary>
    Private m_ConcBoxShear As wBDRS_CANCSAS606_CBoxShr

    Private m_ConcBoxStress As wBDRS_CANCSAS606_CBoxStr

    Private m_ConcBox2Flexure As wBDRS_CANCSAS606_CBox2Flex

    Private m_ConcBox2Shear As wBDRS_CANCSAS606_CBox2Shr

    Private m_ConcBox2Stress As wBDRS_CANCSAS606_CBox2Str

    Private m_PrecastCompFlexure As wBDRS_CANCSAS606_PCCompFlex

    Private m_PrecastCompShear As wBDRS_CANCSAS606_PCCompShr

    Private m_PrecastCompStress As wBDRS_CANCSAS606_PCCompStr

    Private m_SteelICompConstruct As wBDRS_CSAS606_SICompCnstr

    Private m_SteelICompConstructNonStgd As wBDRS_CSAS606_SICompCnstNS

    Private m_SteelICompService As wBDRS_CSAS606_SICompServ

    Private m_SteelICompStrength As wBDRS_CSAS606_SICompStr

    Private m_SteelUCompConstruct As wBDRS_CANCSA_S6_06_SteelUCompConstructibility

    Private m_SteelUCompConstructNonStgd As wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd

    Private m_SteelUCompService As wBDRS_CANCSA_S6_06_SteelUCompService

    Private m_SteelUCompStrength As wBDRS_CANCSA_S6_06_SteelUCompStrength

    ''' <summary>
    ''' The rating caches start here. They are separate from the matching non-rating caches, so
    ''' reading a design property never builds its rating wrapper, and the reverse.
    ''' </summary>
    Private m_ConcBoxFlexureRating As wBDRS_CANCSAS606_CBoxFlexRating

    Private m_ConcBoxShearRating As wBDRS_CANCSAS606_CBoxShrRating

    Private m_ConcBox2FlexureRating As wBDRS_CANCSAS606_CBox2FlexRating

    Private m_ConcBox2ShearRating As wBDRS_CANCSAS606_CBox2ShrRating

    Private m_PrecastCompFlexureRating As wBDRS_CANCSAS606_PCCompFlexRating

    Private m_PrecastCompShearRating As wBDRS_CANCSAS606_PCCompShrRating

    Private m_SteelICompServiceRating As wBDRS_CSAS606_SICompServRating

    Private m_SteelICompStrengthRating As wBDRS_CSAS606_SICompStrRating

    Private m_SteelUCompServiceRating As wBDRS_CANCSA_S6_06_SteelUCompServiceRating

    Private m_SteelUCompStrengthRating As wBDRS_CANCSA_S6_06_SteelUCompStrengthRating

    ''' <summary>
    ''' Returns the cached ConcBoxFlexure wrapper, building it on the first read. The Is Nothing
    ''' test is what makes the wrapper a single shared instance. Without it, every read would call
    ''' SafeProp and construct a fresh wrapper, and callers holding an earlier reference would have
    ''' a different object from later callers.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure As cBDRS_CANCSAS606_CBoxFlex Implements cBDRS_CAN_CSA_S6_06.ConcBoxFlexure
        Get
            If m_ConcBoxFlexure Is Nothing Then
                ' The lambda is a delegate typed on the interface, so SafeProp receives a selector
                ' for the inner object's ConcBoxFlexure rather than a value already read. The
                ' child gets OAPIVersionNumberGUI, not the version argument given to this class's
                ' constructor.
                m_ConcBoxFlexure = New wBDRS_CANCSAS606_CBoxFlex(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBoxFlexure), OAPIVersionNumberGUI)
            End If

            ' Returns the field itself, so the second and later calls yield the object built on
            ' the first call.
            Return m_ConcBoxFlexure
        End Get
    End Property

    ''' <summary>
    ''' Built from the inner object's ConcBoxShear on the first read and then reused. Its cache is
    ''' independent of the flexure and stress caches.
    ''' </summary>
    Private ReadOnly Property ConcBoxShear As cBDRS_CANCSAS606_CBoxShr Implements cBDRS_CAN_CSA_S6_06.ConcBoxShear
        Get
            If m_ConcBoxShear Is Nothing Then
                m_ConcBoxShear = New wBDRS_CANCSAS606_CBoxShr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBoxShear), OAPIVersionNumberGUI)
            End If

            Return m_ConcBoxShear
        End Get
    End Property

    ''' <summary>
    ''' Same first-read build. A caller that never reads ConcBoxStress never causes SafeProp to run
    ''' for it.
    ''' </summary>
    Private ReadOnly Property ConcBoxStress As cBDRS_CANCSAS606_CBoxStr Implements cBDRS_CAN_CSA_S6_06.ConcBoxStress
        Get
            If m_ConcBoxStress Is Nothing Then
                m_ConcBoxStress = New wBDRS_CANCSAS606_CBoxStr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBoxStress), OAPIVersionNumberGUI)
            End If

            Return m_ConcBoxStress
        End Get
    End Property

    ''' <summary>
    ''' The ConcBox2 properties have their own three fields, so the ConcBox and ConcBox2 wrappers
    ''' are built and held independently of each other.
    ''' </summary>
    Private ReadOnly Property ConcBox2Flexure As cBDRS_CANCSAS606_CBox2Flex Implements cBDRS_CAN_CSA_S6_06.ConcBox2Flexure
        Get
            If m_ConcBox2Flexure Is Nothing Then
                m_ConcBox2Flexure = New wBDRS_CANCSAS606_CBox2Flex(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBox2Flexure), OAPIVersionNumberGUI)
            End If

            Return m_ConcBox2Flexure
        End Get
    End Property

    Private ReadOnly Property ConcBox2Shear As cBDRS_CANCSAS606_CBox2Shr Implements cBDRS_CAN_CSA_S6_06.ConcBox2Shear
        Get
            If m_ConcBox2Shear Is Nothing Then
                m_ConcBox2Shear = New wBDRS_CANCSAS606_CBox2Shr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBox2Shear), OAPIVersionNumberGUI)
            End If

            Return m_ConcBox2Shear
        End Get
    End Property

    ''' <summary>
    ''' Last of the ConcBox2 group, following the same single-build rule.
    ''' </summary>
    Private ReadOnly Property ConcBox2Stress As cBDRS_CANCSAS606_CBox2Str Implements cBDRS_CAN_CSA_S6_06.ConcBox2Stress
        Get
            If m_ConcBox2Stress Is Nothing Then
                m_ConcBox2Stress = New wBDRS_CANCSAS606_CBox2Str(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBox2Stress), OAPIVersionNumberGUI)
            End If

            Return m_ConcBox2Stress
        End Get
    End Property

    ''' <summary>
    ''' Forwards RequestName and CheckType to the inner object. CheckType is ByRef here and is
    ''' passed straight through, so whatever the inner call writes reaches the caller, and the
    ''' integer return comes back untouched. No wrapper state is read or changed.
    ''' </summary>
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_CAN_CSA_S6_06.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Another pass-through, in which the inner call fills Value for the given RequestName and
    ''' Item. Neither argument is checked here, so any range rule on Item or any lookup failure for
    ''' RequestName is handled only by the inner object and shows up in its return value.
    ''' </summary>
    Private Function GetLiveLoadDistrib(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CAN_CSA_S6_06.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The PrecastComp properties sit among the pass-through methods but work exactly like the
    ''' ConcBox ones: one wrapper per property, built when first read.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure As cBDRS_CANCSAS606_PCCompFlex Implements cBDRS_CAN_CSA_S6_06.PrecastCompFlexure
        Get
            If m_PrecastCompFlexure Is Nothing Then
                m_PrecastCompFlexure = New wBDRS_CANCSAS606_PCCompFlex(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            End If

            Return m_PrecastCompFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastCompShear As cBDRS_CANCSAS606_PCCompShr Implements cBDRS_CAN_CSA_S6_06.PrecastCompShear
        Get
            If m_PrecastCompShear Is Nothing Then
                m_PrecastCompShear = New wBDRS_CANCSAS606_PCCompShr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.PrecastCompShear), OAPIVersionNumberGUI)
            End If

            Return m_PrecastCompShear
        End Get
    End Property

    Private ReadOnly Property PrecastCompStress As cBDRS_CANCSAS606_PCCompStr Implements cBDRS_CAN_CSA_S6_06.PrecastCompStress
        Get
            If m_PrecastCompStress Is Nothing Then
                m_PrecastCompStress = New wBDRS_CANCSAS606_PCCompStr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.PrecastCompStress), OAPIVersionNumberGUI)
            End If

            Return m_PrecastCompStress
        End Get
    End Property

    ''' <summary>
    ''' Counterpart to GetCheckType, taking CheckType by value. This wrapper keeps no copy of the
    ''' value, so a later GetCheckType asks the inner object again and sees whatever the inner
    ''' object now holds.
    ''' </summary>
    Private Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_CAN_CSA_S6_06.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Passes Value to the inner object unchanged and returns its integer result. A later
    ''' GetLiveLoadDistrib with the same RequestName and Item reads straight from the inner object,
    ''' not from anything stored here.
    ''' </summary>
    Private Function SetLiveLoadDistrib(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_CAN_CSA_S6_06.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The SteelIComp group pairs a construct wrapper with a NonStgd one. Each has its own field
    ''' and lambda, so reading one never fills the other.
    ''' </summary>
    Private ReadOnly Property SteelICompConstruct As cBDRS_CSAS606_SICompCnstr Implements cBDRS_CAN_CSA_S6_06.SteelICompConstruct
        Get
            If m_SteelICompConstruct Is Nothing Then
                m_SteelICompConstruct = New wBDRS_CSAS606_SICompCnstr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompConstruct), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelICompConstructNonStgd As cBDRS_CSAS606_SICompCnstNS Implements cBDRS_CAN_CSA_S6_06.SteelICompConstructNonStgd
        Get
            If m_SteelICompConstructNonStgd Is Nothing Then
                m_SteelICompConstructNonStgd = New wBDRS_CSAS606_SICompCnstNS(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompConstructNonStgd), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompConstructNonStgd
        End Get
    End Property

    ''' <summary>
    ''' Service and strength (below) are likewise cached one wrapper per property. Their rating
    ''' counterparts are built separately further down.
    ''' </summary>
    Private ReadOnly Property SteelICompService As cBDRS_CSAS606_SICompServ Implements cBDRS_CAN_CSA_S6_06.SteelICompService
        Get
            If m_SteelICompService Is Nothing Then
                m_SteelICompService = New wBDRS_CSAS606_SICompServ(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompService), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompService
        End Get
    End Property

    Private ReadOnly Property SteelICompStrength As cBDRS_CSAS606_SICompStr Implements cBDRS_CAN_CSA_S6_06.SteelICompStrength
        Get
            If m_SteelICompStrength Is Nothing Then
                m_SteelICompStrength = New wBDRS_CSAS606_SICompStr(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompStrength), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompStrength
        End Get
    End Property

    ''' <summary>
    ''' The SteelUComp properties use longer wrapper type names, but their creation and caching
    ''' match the SteelIComp group.
    ''' </summary>
    Private ReadOnly Property SteelUCompConstruct As cBDRS_CANCSA_S6_06_SteelUCompConstructibility Implements cBDRS_CAN_CSA_S6_06.SteelUCompConstruct
        Get
            If m_SteelUCompConstruct Is Nothing Then
                m_SteelUCompConstruct = New wBDRS_CANCSA_S6_06_SteelUCompConstructibility(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompConstruct), OAPIVersionNumberGUI)
            End If

            Return m_SteelUCompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelUCompConstructNonStgd As cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd Implements cBDRS_CAN_CSA_S6_06.SteelUCompConstructNonStgd
        Get
            If m_SteelUCompConstructNonStgd Is Nothing Then
                m_SteelUCompConstructNonStgd = New wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompConstructNonStgd), OAPIVersionNumberGUI)
            End If

            Return m_SteelUCompConstructNonStgd
        End Get
    End Property

    ''' <summary>
    ''' Built on the first read from the inner object's SteelUCompService and reused after that.
    ''' </summary>
    Private ReadOnly Property SteelUCompService As cBDRS_CANCSA_S6_06_SteelUCompService Implements cBDRS_CAN_CSA_S6_06.SteelUCompService
        Get
            If m_SteelUCompService Is Nothing Then
                m_SteelUCompService = New wBDRS_CANCSA_S6_06_SteelUCompService(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompService), OAPIVersionNumberGUI)
            End If

            Return m_SteelUCompService
        End Get
    End Property

    Private ReadOnly Property SteelUCompStrength As cBDRS_CANCSA_S6_06_SteelUCompStrength Implements cBDRS_CAN_CSA_S6_06.SteelUCompStrength
        Get
            If m_SteelUCompStrength Is Nothing Then
                m_SteelUCompStrength = New wBDRS_CANCSA_S6_06_SteelUCompStrength(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompStrength), OAPIVersionNumberGUI)
            End If

            Return m_SteelUCompStrength
        End Get
    End Property

    ''' <summary>
    ''' A rating property caches its wrapper in its own field, so ConcBoxFlexure and
    ''' ConcBoxFlexureRating yield two distinct wrappers.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexureRating As cBDRS_CANCSAS606_CBoxFlexRating Implements cBDRS_CAN_CSA_S6_06.ConcBoxFlexureRating
        Get
            If m_ConcBoxFlexureRating Is Nothing Then
                m_ConcBoxFlexureRating = New wBDRS_CANCSAS606_CBoxFlexRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBoxFlexureRating), OAPIVersionNumberGUI)
            End If

            Return m_ConcBoxFlexureRating
        End Get
    End Property

    Private ReadOnly Property ConcBoxShearRating As cBDRS_CANCSAS606_CBoxShrRating Implements cBDRS_CAN_CSA_S6_06.ConcBoxShearRating
        Get
            If m_ConcBoxShearRating Is Nothing Then
                m_ConcBoxShearRating = New wBDRS_CANCSAS606_CBoxShrRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBoxShearRating), OAPIVersionNumberGUI)
            End If

            Return m_ConcBoxShearRating
        End Get
    End Property

    ''' <summary>
    ''' Built and cached just like ConcBoxFlexureRating, but from the inner object's
    ''' ConcBox2FlexureRating.
    ''' </summary>
    Private ReadOnly Property ConcBox2FlexureRating As cBDRS_CANCSAS606_CBox2FlexRating Implements cBDRS_CAN_CSA_S6_06.ConcBox2FlexureRating
        Get
            If m_ConcBox2FlexureRating Is Nothing Then
                m_ConcBox2FlexureRating = New wBDRS_CANCSAS606_CBox2FlexRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBox2FlexureRating), OAPIVersionNumberGUI)
            End If

            Return m_ConcBox2FlexureRating
        End Get
    End Property

    Private ReadOnly Property ConcBox2ShearRating As cBDRS_CANCSAS606_CBox2ShrRating Implements cBDRS_CAN_CSA_S6_06.ConcBox2ShearRating
        Get
            If m_ConcBox2ShearRating Is Nothing Then
                m_ConcBox2ShearRating = New wBDRS_CANCSAS606_CBox2ShrRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.ConcBox2ShearRating), OAPIVersionNumberGUI)
            End If

            Return m_ConcBox2ShearRating
        End Get
    End Property

    ''' <summary>
    ''' The PrecastComp rating wrappers cover flexure and shear only. There is no stress rating
    ''' property in this class.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexureRating As cBDRS_CANCSAS606_PCCompFlexRating Implements cBDRS_CAN_CSA_S6_06.PrecastCompFlexureRating
        Get
            If m_PrecastCompFlexureRating Is Nothing Then
                m_PrecastCompFlexureRating = New wBDRS_CANCSAS606_PCCompFlexRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.PrecastCompFlexureRating), OAPIVersionNumberGUI)
            End If

            Return m_PrecastCompFlexureRating
        End Get
    End Property

    Private ReadOnly Property PrecastCompShearRating As cBDRS_CANCSAS606_PCCompShrRating Implements cBDRS_CAN_CSA_S6_06.PrecastCompShearRating
        Get
            If m_PrecastCompShearRating Is Nothing Then
                m_PrecastCompShearRating = New wBDRS_CANCSAS606_PCCompShrRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.PrecastCompShearRating), OAPIVersionNumberGUI)
            End If

            Return m_PrecastCompShearRating
        End Get
    End Property

    ''' <summary>
    ''' In both steel groups, only service and strength have rating properties here. The construct
    ''' properties have no rating counterpart.
    ''' </summary>
    Private ReadOnly Property SteelICompServiceRating As cBDRS_CSAS606_SICompServRating Implements cBDRS_CAN_CSA_S6_06.SteelICompServiceRating
        Get
            If m_SteelICompServiceRating Is Nothing Then
                m_SteelICompServiceRating = New wBDRS_CSAS606_SICompServRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompServiceRating), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompServiceRating
        End Get
    End Property

    Private ReadOnly Property SteelICompStrengthRating As cBDRS_CSAS606_SICompStrRating Implements cBDRS_CAN_CSA_S6_06.SteelICompStrengthRating
        Get
            If m_SteelICompStrengthRating Is Nothing Then
                m_SteelICompStrengthRating = New wBDRS_CSAS606_SICompStrRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelICompStrengthRating), OAPIVersionNumberGUI)
            End If

            Return m_SteelICompStrengthRating
        End Get
    End Property

    Private ReadOnly Property SteelUCompServiceRating As cBDRS_CANCSA_S6_06_SteelUCompServiceRating Implements cBDRS_CAN_CSA_S6_06.SteelUCompServiceRating
        Get
            If m_SteelUCompServiceRating Is Nothing Then
                m_SteelUCompServiceRating = New wBDRS_CANCSA_S6_06_SteelUCompServiceRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompServiceRating), OAPIVersionNumberGUI)
            End If

            Return m_SteelUCompServiceRating
        End Get
    End Property

    ''' <summary>
    ''' Last lazily built wrapper, created from the inner object's SteelUCompStrengthRating on the
    ''' first read.
    ''' </summary>
    Private ReadOnly Property SteelUCompStrengthRating As cBDRS_CANCSA_S6_06_SteelUCompStrengthRating Implements cBDRS_CAN_CSA_S6_06.SteelUCompStrengthRating
        Get
            If m_SteelUCompStrengthRating Is Nothing Then
                m_SteelUCompStrengthRating = New wBDRS_CANCSA_S6_06_SteelUCompStrengthRating(SafeProp(Function(t As cBDRS_CAN_CSA_S6_06) t.SteelUCompStrengthRating), OAPIVersionNumberGUI)
            End If

            ' Like every getter here, this returns the cached field. No member clears or replaces
            ' a filled field, so the wrapper stays referenced by this object from its first read
            ' onward.
            Return m_SteelUCompStrengthRating
        End Get
    End Property
End Class
