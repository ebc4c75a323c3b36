Option Strict Off
Option Explicit On


''' <summary>
''' Implements cBDRS_EUROCODE by forwarding to the inner object held by cWrapper. Every member is
''' Private, so callers can reach them only through a cBDRS_EUROCODE reference, never through this
''' class type.
''' </summary>
Friend Class wBDRS_EUROCODE
	Inherits cWrapper(Of cBDRS_EUROCODE)
	Implements cBDRS_EUROCODE
	
	#Region "Parent"
	
	
	#End Region
	
	#Region "Wrapped Properties"
	
	''' <summary>
	''' Concrete box group. Flexure, shear, stress and crack each have their own cached field, so
	''' reading one never creates the others.
	''' </summary>
	Private m_ConcBoxFlexure As wBDRS_EUROCODE_CBoxFlex
    ''' <summary>
    ''' ReadOnly with no setter, and the field is assigned only inside this getter, so once created
    ''' the cached wrapper is never replaced.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure As cBDRS_EUROCODE_CBoxFlex Implements cBDRS_EUROCODE.ConcBoxFlexure
        Get
            ' The sub-check wrapper is built on the first read and kept in m_ConcBoxFlexure. The
            ' inner ConcBoxFlexure is read only that once; every later read returns the same
            ' wrapper instance without going back to the inner object. Every sub-check property in
            ' this region follows this pattern.
            If m_ConcBoxFlexure Is Nothing Then
                ' The sub-wrapper gets whatever SafeProp returns for the inner member, together
                ' with OAPIVersionNumberGUI as its version.
                m_ConcBoxFlexure = New wBDRS_EUROCODE_CBoxFlex(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBoxFlexure), OAPIVersionNumberGUI)
            End If
            ' The field is typed as the concrete wrapper, so the New result is stored without a
            ' cast. It widens to the interface type cBDRS_EUROCODE_CBoxFlex only at this return.
            Return m_ConcBoxFlexure
        End Get
    End Property
	''' <summary>
	''' Starts as Nothing and stays Nothing until ConcBoxShear is first read through a
	''' cBDRS_EUROCODE reference. The constructor does not fill it.
	''' </summary>
	Private m_ConcBoxShear As wBDRS_EUROCODE_CBoxShr
    ''' <summary>
    ''' Being Private does not block interface callers. Implements binds this getter to
    ''' cBDRS_EUROCODE.ConcBoxShear, and the property's own name plays no part in that binding.
    ''' </summary>
    Private ReadOnly Property ConcBoxShear As cBDRS_EUROCODE_CBoxShr Implements cBDRS_EUROCODE.ConcBoxShear
        Get
            ' Nothing in this class sets the field back to Nothing, so this branch runs at most
            ' once per instance unless building the wrapper fails.
            If m_ConcBoxShear Is Nothing Then
                ' The lambda parameter is declared As cBDRS_EUROCODE, so t.ConcBoxShear is bound
                ' against the interface at compile time even under Option Strict Off. Renaming
                ' that interface member breaks the build here rather than failing at run time.
                m_ConcBoxShear = New wBDRS_EUROCODE_CBoxShr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBoxShear), OAPIVersionNumberGUI)
            End If
            ' Callers comparing results by reference see one object on every read, because the
            ' stored field is returned rather than a new wrapper.
            Return m_ConcBoxShear
        End Get
    End Property
	''' <summary>
	''' The stress wrapper of the ConcBox set. It fills independently of the flexure, shear and
	''' crack fields, so any mix of the four may still be Nothing at a given moment.
	''' </summary>
	Private m_ConcBoxStress As wBDRS_EUROCODE_CBoxStr
    Private ReadOnly Property ConcBoxStress As cBDRS_EUROCODE_CBoxStr Implements cBDRS_EUROCODE.ConcBoxStress
        Get
            ' If the SafeProp call or the wrapper constructor throws, the assignment never happens
            ' and the field stays Nothing. The next read then tries again from the start.
            If m_ConcBoxStress Is Nothing Then
                m_ConcBoxStress = New wBDRS_EUROCODE_CBoxStr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBoxStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxStress
        End Get
    End Property
	''' <summary>
	''' Crack check of the ConcBox set. Each of the four ConcBox fields is filled only by its own
	''' getter.
	''' </summary>
	Private m_ConcBoxCrack As wBDRS_EUROCODE_CBoxCrack
    Private ReadOnly Property ConcBoxCrack As cBDRS_EUROCODE_CBoxCrack Implements cBDRS_EUROCODE.ConcBoxCrack
        Get
            If m_ConcBoxCrack Is Nothing Then
                ' Adding a check means keeping four things aligned: the field type, the New type,
                ' the lambda member and the Implements target.
                m_ConcBoxCrack = New wBDRS_EUROCODE_CBoxCrack(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBoxCrack), OAPIVersionNumberGUI)
            End If
            Return m_ConcBoxCrack
        End Get
    End Property
	''' <summary>
	''' The ConcBox2 set uses its own fields and wrapper types, separate from the ConcBox set.
	''' Reading a ConcBox2 property never creates or reuses a ConcBox wrapper, and the reverse also
	''' holds.
	''' </summary>
	Private m_ConcBox2Flexure As wBDRS_EUROCODE_CBox2Flex
    ''' <summary>
    ''' This getter reads t.ConcBox2Flexure on the inner object, never t.ConcBoxFlexure. The two
    ''' sets differ only in the member and wrapper type each one names.
    ''' </summary>
    Private ReadOnly Property ConcBox2Flexure As cBDRS_EUROCODE_CBox2Flex Implements cBDRS_EUROCODE.ConcBox2Flexure
        Get
            If m_ConcBox2Flexure Is Nothing Then
                ' Reading this property the first time touches only the inner ConcBox2Flexure
                ' member. The ConcBox fields above are left as they are.
                m_ConcBox2Flexure = New wBDRS_EUROCODE_CBox2Flex(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBox2Flexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Flexure
        End Get
    End Property
	Private m_ConcBox2Shear As wBDRS_EUROCODE_CBox2Shr
    Private ReadOnly Property ConcBox2Shear As cBDRS_EUROCODE_CBox2Shr Implements cBDRS_EUROCODE.ConcBox2Shear
        Get
            ' The same lazy test as the other getters. A ConcBox2Shear wrapper made here is never
            ' shared with ConcBoxShear.
            If m_ConcBox2Shear Is Nothing Then
                m_ConcBox2Shear = New wBDRS_EUROCODE_CBox2Shr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBox2Shear), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Shear
        End Get
    End Property
	Private m_ConcBox2Stress As wBDRS_EUROCODE_CBox2Str
    Private ReadOnly Property ConcBox2Stress As cBDRS_EUROCODE_CBox2Str Implements cBDRS_EUROCODE.ConcBox2Stress
        Get
            If m_ConcBox2Stress Is Nothing Then
                m_ConcBox2Stress = New wBDRS_EUROCODE_CBox2Str(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBox2Stress), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Stress
        End Get
    End Property
	''' <summary>
	''' Last field of the ConcBox2 set. Like the rest, it is filled only on its own first read.
	''' </summary>
	Private m_ConcBox2Crack As wBDRS_EUROCODE_CBox2Crack
    Private ReadOnly Property ConcBox2Crack As cBDRS_EUROCODE_CBox2Crack Implements cBDRS_EUROCODE.ConcBox2Crack
        Get
            If m_ConcBox2Crack Is Nothing Then
                m_ConcBox2Crack = New wBDRS_EUROCODE_CBox2Crack(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcBox2Crack), OAPIVersionNumberGUI)
            End If
            Return m_ConcBox2Crack
        End Get
    End Property
    ''' <summary>
    ''' Passed straight through. The integer status comes back from the inner call unchanged, and
    ''' CheckType is filled by that same call because it is ByRef.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_EUROCODE.GetCheckType
        ' Unlike the sub-check properties, this call goes to ObjInner directly, without SafeProp
        ' and without caching. Every call reaches the inner object again.
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Item has no modifier, so Visual Basic passes it ByVal. Only Value is written back to the
    ''' caller, and the status code is returned unchanged.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE.GetLiveLoadDistrib
        ' The wrapper keeps no copy of Value. What the caller receives is only what the inner call
        ' wrote into it.
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function
	''' <summary>
	''' Precast composite group. It follows the same lazy pattern, with one field per check.
	''' </summary>
	Private m_PrecastCompFlexure As wBDRS_EUROCODE_PCCompFlex
    ''' <summary>
    ''' First of the four PrecastComp checks. Its wrapper type is wBDRS_EUROCODE_PCCompFlex, and the
    ''' other three follow the same naming.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure As cBDRS_EUROCODE_PCCompFlex Implements cBDRS_EUROCODE.PrecastCompFlexure
        Get
            If m_PrecastCompFlexure Is Nothing Then
                ' The lambda reads t.PrecastCompFlexure, the inner member whose name matches this
                ' property.
                m_PrecastCompFlexure = New wBDRS_EUROCODE_PCCompFlex(SafeProp(Function(t As cBDRS_EUROCODE) t.PrecastCompFlexure), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompFlexure
        End Get
    End Property
	''' <summary>
	''' Shear check of the PrecastComp set, using the PCCompShr wrapper type.
	''' </summary>
	Private m_PrecastCompShear As wBDRS_EUROCODE_PCCompShr
    Private ReadOnly Property PrecastCompShear As cBDRS_EUROCODE_PCCompShr Implements cBDRS_EUROCODE.PrecastCompShear
        Get
            If m_PrecastCompShear Is Nothing Then
                m_PrecastCompShear = New wBDRS_EUROCODE_PCCompShr(SafeProp(Function(t As cBDRS_EUROCODE) t.PrecastCompShear), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompShear
        End Get
    End Property
	''' <summary>
	''' Stress check of the PrecastComp set, using the PCCompStr wrapper type.
	''' </summary>
	Private m_PrecastCompStress As wBDRS_EUROCODE_PCCompStr
    Private ReadOnly Property PrecastCompStress As cBDRS_EUROCODE_PCCompStr Implements cBDRS_EUROCODE.PrecastCompStress
        Get
            If m_PrecastCompStress Is Nothing Then
                m_PrecastCompStress = New wBDRS_EUROCODE_PCCompStr(SafeProp(Function(t As cBDRS_EUROCODE) t.PrecastCompStress), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompStress
        End Get
    End Property
	''' <summary>
	''' Crack check of the PrecastComp set. It closes this group of four independent cached fields.
	''' </summary>
	Private m_PrecastCompCrack As wBDRS_EUROCODE_PCCompCrack
    Private ReadOnly Property PrecastCompCrack As cBDRS_EUROCODE_PCCompCrack Implements cBDRS_EUROCODE.PrecastCompCrack
        Get
            If m_PrecastCompCrack Is Nothing Then
                m_PrecastCompCrack = New wBDRS_EUROCODE_PCCompCrack(SafeProp(Function(t As cBDRS_EUROCODE) t.PrecastCompCrack), OAPIVersionNumberGUI)
            End If
            Return m_PrecastCompCrack
        End Get
    End Property
    ''' <summary>
    ''' RequestName and CheckType are not checked here. Any value reaches the inner object as given,
    ''' and its status code is returned without change.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_EUROCODE.SetCheckType
        ' The wrapper stores no check type. A later GetCheckType with the same RequestName is
        ' answered entirely by the inner object, so there is no cached value here to fall out of
        ' step.
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Item and Value go to the inner object unchanged. Any range checking and the meaning of the
    ''' returned status are left to the inner call.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE.SetLiveLoadDistrib
        ' Item is passed ByVal, so the inner call cannot change the caller's variable. Nothing is
        ' written back; only the status code returns.
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function
	''' <summary>
	''' The SteelI group uses short wrapper type names (SICmpCnstr, SICmpCnstNS, SICompSrvRb,
	''' SICompServ, SICompUlt) that do not match the property names word for word. The pairing is
	''' fixed by the types declared here, not by spelling.
	''' </summary>
	Private m_SteelICompConstruct As wBDRS_EUROCODE_SICmpCnstr
    Private ReadOnly Property SteelICompConstruct As cBDRS_EUROCODE_SICmpCnstr Implements cBDRS_EUROCODE.SteelICompConstruct
        Get
            If m_SteelICompConstruct Is Nothing Then
                m_SteelICompConstruct = New wBDRS_EUROCODE_SICmpCnstr(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelICompConstruct), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompConstruct
        End Get
    End Property
	''' <summary>
	''' The NonStgd construct check has its own field and wrapper type. Reading SteelICompConstruct
	''' never fills this field, and the reverse also holds.
	''' </summary>
	Private m_SteelICompConstructNonStgd As wBDRS_EUROCODE_SICmpCnstNS
    Private ReadOnly Property SteelICompConstructNonStgd As cBDRS_EUROCODE_SICmpCnstNS Implements cBDRS_EUROCODE.SteelICompConstructNonStgd
        Get
            If m_SteelICompConstructNonStgd Is Nothing Then
                m_SteelICompConstructNonStgd = New wBDRS_EUROCODE_SICmpCnstNS(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelICompConstructNonStgd), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompConstructNonStgd
        End Get
    End Property
	''' <summary>
	''' SteelICompRebar is served by wBDRS_EUROCODE_SICompSrvRb, whose name differs from the
	''' property name.
	''' </summary>
	Private m_SteelICompRebar As wBDRS_EUROCODE_SICompSrvRb
    Private ReadOnly Property SteelICompRebar As cBDRS_EUROCODE_SICompSrvRb Implements cBDRS_EUROCODE.SteelICompRebar
        Get
            If m_SteelICompRebar Is Nothing Then
                m_SteelICompRebar = New wBDRS_EUROCODE_SICompSrvRb(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelICompRebar), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompRebar
        End Get
    End Property
	Private m_SteelICompService As wBDRS_EUROCODE_SICompServ
    Private ReadOnly Property SteelICompService As cBDRS_EUROCODE_SICompServ Implements cBDRS_EUROCODE.SteelICompService
        Get
            If m_SteelICompService Is Nothing Then
                m_SteelICompService = New wBDRS_EUROCODE_SICompServ(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelICompService), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompService
        End Get
    End Property
	''' <summary>
	''' SteelICompStrength is served by the SICompUlt wrapper type, not a type named after Strength.
	''' </summary>
	Private m_SteelICompStrength As wBDRS_EUROCODE_SICompUlt
    Private ReadOnly Property SteelICompStrength As cBDRS_EUROCODE_SICompUlt Implements cBDRS_EUROCODE.SteelICompStrength
        Get
            If m_SteelICompStrength Is Nothing Then
                m_SteelICompStrength = New wBDRS_EUROCODE_SICompUlt(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelICompStrength), OAPIVersionNumberGUI)
            End If
            Return m_SteelICompStrength
        End Get
    End Property
	''' <summary>
	''' The SteelU group spells its wrapper types out in full. SteelUCompConstruct pairs with the
	''' Constructibility types, so search by the type name rather than the property name.
	''' </summary>
	Private m_SteelUCompConstruct As wBDRS_EUROCODE_SteelUCompConstructibility
    Private ReadOnly Property SteelUCompConstruct As cBDRS_EUROCODE_SteelUCompConstructibility Implements cBDRS_EUROCODE.SteelUCompConstruct
        Get
            If m_SteelUCompConstruct Is Nothing Then
                m_SteelUCompConstruct = New wBDRS_EUROCODE_SteelUCompConstructibility(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelUCompConstruct), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompConstruct
        End Get
    End Property
	''' <summary>
	''' The NonStgd variant for the SteelU group. It is cached separately from SteelUCompConstruct,
	''' just as in the SteelI group.
	''' </summary>
	Private m_SteelUCompConstructNonStgd As wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
    Private ReadOnly Property SteelUCompConstructNonStgd As cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd Implements cBDRS_EUROCODE.SteelUCompConstructNonStgd
        Get
            If m_SteelUCompConstructNonStgd Is Nothing Then
                m_SteelUCompConstructNonStgd = New wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelUCompConstructNonStgd), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property
	''' <summary>
	''' SteelUCompRebar pairs with the SteelUCompServiceRebar wrapper type.
	''' </summary>
	Private m_SteelUCompRebar As wBDRS_EUROCODE_SteelUCompServiceRebar
    Private ReadOnly Property SteelUCompRebar As cBDRS_EUROCODE_SteelUCompServiceRebar Implements cBDRS_EUROCODE.SteelUCompRebar
        Get
            If m_SteelUCompRebar Is Nothing Then
                m_SteelUCompRebar = New wBDRS_EUROCODE_SteelUCompServiceRebar(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelUCompRebar), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompRebar
        End Get
    End Property
	''' <summary>
	''' SteelUCompService has its own field, separate from SteelUCompRebar, even though both type
	''' names contain Service.
	''' </summary>
	Private m_SteelUCompService As wBDRS_EUROCODE_SteelUCompService
    Private ReadOnly Property SteelUCompService As cBDRS_EUROCODE_SteelUCompService Implements cBDRS_EUROCODE.SteelUCompService
        Get
            If m_SteelUCompService Is Nothing Then
                m_SteelUCompService = New wBDRS_EUROCODE_SteelUCompService(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelUCompService), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompService
        End Get
    End Property
	''' <summary>
	''' SteelUCompStrength pairs with the SteelUCompUltimate wrapper type.
	''' </summary>
	Private m_SteelUCompStrength As wBDRS_EUROCODE_SteelUCompUltimate
    Private ReadOnly Property SteelUCompStrength As cBDRS_EUROCODE_SteelUCompUltimate Implements cBDRS_EUROCODE.SteelUCompStrength
        Get
            If m_SteelUCompStrength Is Nothing Then
                m_SteelUCompStrength = New wBDRS_EUROCODE_SteelUCompUltimate(SafeProp(Function(t As cBDRS_EUROCODE) t.SteelUCompStrength), OAPIVersionNumberGUI)
            End If
            Return m_SteelUCompStrength
        End Get
    End Property
	''' <summary>
	''' Concrete T-beam group, one cached field per check.
	''' </summary>
	Private m_ConcTBeamFlexure As wBDRS_EUROCODE_ConTBeamFlex
    ''' <summary>
    ''' First T-beam check. Its wrapper type uses the ConTBeam prefix, without the c in Conc.
    ''' </summary>
    Private ReadOnly Property ConcTBeamFlexure As cBDRS_EUROCODE_ConTBeamFlex Implements cBDRS_EUROCODE.ConcTBeamFlexure
        Get
            If m_ConcTBeamFlexure Is Nothing Then
                ' The lambda reads t.ConcTBeamFlexure while the wrapper type is spelled
                ' ConTBeamFlex. Both spellings appear together on this line.
                m_ConcTBeamFlexure = New wBDRS_EUROCODE_ConTBeamFlex(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcTBeamFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamFlexure
        End Get
    End Property
	Private m_ConcTBeamShear As wBDRS_EUROCODE_ConTBeamShr
    Private ReadOnly Property ConcTBeamShear As cBDRS_EUROCODE_ConTBeamShr Implements cBDRS_EUROCODE.ConcTBeamShear
        Get
            If m_ConcTBeamShear Is Nothing Then
                m_ConcTBeamShear = New wBDRS_EUROCODE_ConTBeamShr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcTBeamShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamShear
        End Get
    End Property
	Private m_ConcTBeamStress As wBDRS_EUROCODE_ConTBeamStr
    Private ReadOnly Property ConcTBeamStress As cBDRS_EUROCODE_ConTBeamStr Implements cBDRS_EUROCODE.ConcTBeamStress
        Get
            If m_ConcTBeamStress Is Nothing Then
                m_ConcTBeamStress = New wBDRS_EUROCODE_ConTBeamStr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcTBeamStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamStress
        End Get
    End Property
	''' <summary>
	''' Crack check of the T-beam set, cached independently like the other three.
	''' </summary>
	Private m_ConcTBeamCrack As wBDRS_EUROCODE_ConTBeamCrack
    Private ReadOnly Property ConcTBeamCrack As cBDRS_EUROCODE_ConTBeamCrack Implements cBDRS_EUROCODE.ConcTBeamCrack
        Get
            If m_ConcTBeamCrack Is Nothing Then
                m_ConcTBeamCrack = New wBDRS_EUROCODE_ConTBeamCrack(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcTBeamCrack), OAPIVersionNumberGUI)
            End If
            Return m_ConcTBeamCrack
        End Get
    End Property
	''' <summary>
	''' Concrete slab group, one cached field per check.
	''' </summary>
	Private m_ConcSlabFlexure As wBDRS_EUROCODE_ConcSlabFlex
    ''' <summary>
    ''' First slab check. Its wrapper types keep the full ConcSlab prefix.
    ''' </summary>
    Private ReadOnly Property ConcSlabFlexure As cBDRS_EUROCODE_ConcSlabFlex Implements cBDRS_EUROCODE.ConcSlabFlexure
        Get
            If m_ConcSlabFlexure Is Nothing Then
                m_ConcSlabFlexure = New wBDRS_EUROCODE_ConcSlabFlex(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSlabFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabFlexure
        End Get
    End Property
	''' <summary>
	''' Shear check of the slab set, using the ConcSlabShr wrapper type.
	''' </summary>
	Private m_ConcSlabShear As wBDRS_EUROCODE_ConcSlabShr
    Private ReadOnly Property ConcSlabShear As cBDRS_EUROCODE_ConcSlabShr Implements cBDRS_EUROCODE.ConcSlabShear
        Get
            If m_ConcSlabShear Is Nothing Then
                m_ConcSlabShear = New wBDRS_EUROCODE_ConcSlabShr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSlabShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabShear
        End Get
    End Property
	Private m_ConcSlabStress As wBDRS_EUROCODE_ConcSlabStr
    Private ReadOnly Property ConcSlabStress As cBDRS_EUROCODE_ConcSlabStr Implements cBDRS_EUROCODE.ConcSlabStress
        Get
            If m_ConcSlabStress Is Nothing Then
                m_ConcSlabStress = New wBDRS_EUROCODE_ConcSlabStr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSlabStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabStress
        End Get
    End Property
	''' <summary>
	''' Crack check of the slab set. Reading it never creates the slab flexure, shear or stress
	''' wrappers.
	''' </summary>
	Private m_ConcSlabCrack As wBDRS_EUROCODE_ConcSlabCrack
    Private ReadOnly Property ConcSlabCrack As cBDRS_EUROCODE_ConcSlabCrack Implements cBDRS_EUROCODE.ConcSlabCrack
        Get
            If m_ConcSlabCrack Is Nothing Then
                m_ConcSlabCrack = New wBDRS_EUROCODE_ConcSlabCrack(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSlabCrack), OAPIVersionNumberGUI)
            End If
            Return m_ConcSlabCrack
        End Get
    End Property
	''' <summary>
	''' Concrete solid group, one cached field per check.
	''' </summary>
	Private m_ConcSolidFlexure As wBDRS_EUROCODE_ConcSolidFlex
    ''' <summary>
    ''' First solid check, using the same ConcSolid prefix for both the property and the wrapper
    ''' type.
    ''' </summary>
    Private ReadOnly Property ConcSolidFlexure As cBDRS_EUROCODE_ConcSolidFlex Implements cBDRS_EUROCODE.ConcSolidFlexure
        Get
            If m_ConcSolidFlexure Is Nothing Then
                m_ConcSolidFlexure = New wBDRS_EUROCODE_ConcSolidFlex(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSolidFlexure), OAPIVersionNumberGUI)
            End If
            Return m_ConcSolidFlexure
        End Get
    End Property
	Private m_ConcSolidShear As wBDRS_EUROCODE_ConcSolidShr
    Private ReadOnly Property ConcSolidShear As cBDRS_EUROCODE_ConcSolidShr Implements cBDRS_EUROCODE.ConcSolidShear
        Get
            If m_ConcSolidShear Is Nothing Then
                m_ConcSolidShear = New wBDRS_EUROCODE_ConcSolidShr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSolidShear), OAPIVersionNumberGUI)
            End If
            Return m_ConcSolidShear
        End Get
    End Property
	''' <summary>
	''' Stress check of the solid set, using the ConcSolidStr wrapper type.
	''' </summary>
	Private m_ConcSolidStress As wBDRS_EUROCODE_ConcSolidStr
    Private ReadOnly Property ConcSolidStress As cBDRS_EUROCODE_ConcSolidStr Implements cBDRS_EUROCODE.ConcSolidStress
        Get
            If m_ConcSolidStress Is Nothing Then
                m_ConcSolidStress = New wBDRS_EUROCODE_ConcSolidStr(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSolidStress), OAPIVersionNumberGUI)
            End If
            Return m_ConcSolidStress
        End Get
    End Property
	''' <summary>
	''' The final cached field in this class. Like every other one, it is filled only by its own
	''' getter.
	''' </summary>
	Private m_ConcSolidCrack As wBDRS_EUROCODE_ConcSolidCrack
    Private ReadOnly Property ConcSolidCrack As cBDRS_EUROCODE_ConcSolidCrack Implements cBDRS_EUROCODE.ConcSolidCrack
        Get
            If m_ConcSolidCrack Is Nothing Then
                m_ConcSolidCrack = New wBDRS_EUROCODE_ConcSolidCrack(SafeProp(Function(t As cBDRS_EUROCODE) t.ConcSolidCrack), OAPIVersionNumberGUI)
            End If
            Return m_ConcSolidCrack
        End Get
    End Property
	#End Region

    ''' <summary>
    ''' objInner is typed Object, so no type check happens here. It is handed to the base
    ''' constructor as is, along with version.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        ' The constructor builds none of the sub-check wrappers. Every m_ field starts as Nothing,
        ' so building this object reads no inner sub-check member; each one is read later, through
        ' SafeProp, by its own getter.
        MyBase.New(objInner, version)
    End Sub

End Class
