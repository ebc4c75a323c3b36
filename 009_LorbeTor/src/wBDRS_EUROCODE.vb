''' <summary>
''' Presents a cBDRS_EUROCODE object through that same interface. Its nested sub-objects fall into
''' ConcBox, ConcBox2, PrecastComp, SteelIComp, SteelUComp, ConcTBeam, ConcSlab and ConcSolid
''' groups. Each constructor builds one child wrapper per sub-object, either around the matching
''' member of ObjInner or from a shared channel name, and the Private read-only properties return
''' those stored children. GetCheckType, SetCheckType, GetLiveLoadDistrib and SetLiveLoadDistrib
''' forward straight to ObjInner and return its integer result. Because the members are Private and
''' bound with Implements, they are visible only through a cBDRS_EUROCODE reference.
''' </summary>
Friend Class wBDRS_EUROCODE
    Inherits cWrapper(Of cBDRS_EUROCODE)
    Implements cBDRS_EUROCODE

    ''' <summary>
    ''' Child wrappers for the ConcBox sub-objects, including a Crack wrapper besides Flexure, Shear
    ''' and Stress. Within this class they are set only in the constructors.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_EUROCODE_CBoxFlex
    Private m_ConcBoxShear As wBDRS_EUROCODE_CBoxShr
    Private m_ConcBoxStress As wBDRS_EUROCODE_CBoxStr
    Private m_ConcBoxCrack As wBDRS_EUROCODE_CBoxCrack
    ''' <summary>
    ''' The ConcBox2 group carries the same four wrappers as ConcBox. Each one needs its own line in
    ''' both constructors and its own property.
    ''' </summary>
    Private m_ConcBox2Flexure As wBDRS_EUROCODE_CBox2Flex
    Private m_ConcBox2Shear As wBDRS_EUROCODE_CBox2Shr
    Private m_ConcBox2Stress As wBDRS_EUROCODE_CBox2Str
    Private m_ConcBox2Crack As wBDRS_EUROCODE_CBox2Crack
    ''' <summary>
    ''' The PrecastComp group also has Flexure, Shear, Stress and Crack wrappers.
    ''' </summary>
    Private m_PrecastCompFlexure As wBDRS_EUROCODE_PCCompFlex
    Private m_PrecastCompShear As wBDRS_EUROCODE_PCCompShr
    Private m_PrecastCompStress As wBDRS_EUROCODE_PCCompStr
    Private m_PrecastCompCrack As wBDRS_EUROCODE_PCCompCrack
    ''' <summary>
    ''' SteelIComp wrappers. The Rebar and Strength fields hold types whose names end in SrvRb and
    ''' Ult, so match each field to its type by the member name, not by the type name.
    ''' </summary>
    Private m_SteelICompConstruct As wBDRS_EUROCODE_SICmpCnstr
    Private m_SteelICompConstructNonStgd As wBDRS_EUROCODE_SICmpCnstNS
    Private m_SteelICompRebar As wBDRS_EUROCODE_SICompSrvRb
    Private m_SteelICompService As wBDRS_EUROCODE_SICompServ
    Private m_SteelICompStrength As wBDRS_EUROCODE_SICompUlt
    ''' <summary>
    ''' The SteelUComp wrappers mirror SteelIComp, with long type names; Strength is again paired
    ''' with an Ultimate type.
    ''' </summary>
    Private m_SteelUCompConstruct As wBDRS_EUROCODE_SteelUCompConstructibility
    Private m_SteelUCompConstructNonStgd As wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd
    Private m_SteelUCompRebar As wBDRS_EUROCODE_SteelUCompServiceRebar
    Private m_SteelUCompService As wBDRS_EUROCODE_SteelUCompService
    Private m_SteelUCompStrength As wBDRS_EUROCODE_SteelUCompUltimate
    ''' <summary>
    ''' The ConcTBeam, ConcSlab and ConcSolid groups each hold Flexure, Shear, Stress and Crack
    ''' wrappers, using the same four-part layout as ConcBox.
    ''' </summary>
    Private m_ConcTBeamFlexure As wBDRS_EUROCODE_ConTBeamFlex
    Private m_ConcTBeamShear As wBDRS_EUROCODE_ConTBeamShr
    Private m_ConcTBeamStress As wBDRS_EUROCODE_ConTBeamStr
    Private m_ConcTBeamCrack As wBDRS_EUROCODE_ConTBeamCrack
    Private m_ConcSlabFlexure As wBDRS_EUROCODE_ConcSlabFlex
    Private m_ConcSlabShear As wBDRS_EUROCODE_ConcSlabShr
    Private m_ConcSlabStress As wBDRS_EUROCODE_ConcSlabStr
    Private m_ConcSlabCrack As wBDRS_EUROCODE_ConcSlabCrack
    Private m_ConcSolidFlexure As wBDRS_EUROCODE_ConcSolidFlex
    Private m_ConcSolidShear As wBDRS_EUROCODE_ConcSolidShr
    Private m_ConcSolidStress As wBDRS_EUROCODE_ConcSolidStr
    Private m_ConcSolidCrack As wBDRS_EUROCODE_ConcSolidCrack

    ''' <summary>
    ''' Returns the child built in the constructor instead of wrapping ObjInner.ConcBoxFlexure
    ''' again, so every read yields the same object.
    ''' </summary>
    Private ReadOnly Property ConcBoxFlexure() As cBDRS_EUROCODE_CBoxFlex Implements cBDRS_EUROCODE.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property

    Private ReadOnly Property ConcBoxShear() As cBDRS_EUROCODE_CBoxShr Implements cBDRS_EUROCODE.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property

    Private ReadOnly Property ConcBoxStress() As cBDRS_EUROCODE_CBoxStr Implements cBDRS_EUROCODE.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property

    ''' <summary>
    ''' The Crack properties work like the other three in each group and return the stored Crack
    ''' child.
    ''' </summary>
    Private ReadOnly Property ConcBoxCrack() As cBDRS_EUROCODE_CBoxCrack Implements cBDRS_EUROCODE.ConcBoxCrack
        Get
            Return m_ConcBoxCrack
        End Get
    End Property


    ''' <summary>
    ''' The ConcBox2 properties return their own stored children, separate from the ConcBox ones,
    ''' even though the shapes are the same.
    ''' </summary>
    Private ReadOnly Property ConcBox2Flexure() As cBDRS_EUROCODE_CBox2Flex Implements cBDRS_EUROCODE.ConcBox2Flexure
        Get
            Return m_ConcBox2Flexure
        End Get
    End Property

    Private ReadOnly Property ConcBox2Shear() As cBDRS_EUROCODE_CBox2Shr Implements cBDRS_EUROCODE.ConcBox2Shear
        Get
            Return m_ConcBox2Shear
        End Get
    End Property

    Private ReadOnly Property ConcBox2Stress() As cBDRS_EUROCODE_CBox2Str Implements cBDRS_EUROCODE.ConcBox2Stress
        Get
            Return m_ConcBox2Stress
        End Get
    End Property

    Private ReadOnly Property ConcBox2Crack() As cBDRS_EUROCODE_CBox2Crack Implements cBDRS_EUROCODE.ConcBox2Crack
        Get
            Return m_ConcBox2Crack
        End Get
    End Property


    ''' <summary>
    ''' CheckType is ByRef, so the value ObjInner writes goes back to the caller, along with the
    ''' inner integer result unchanged. RequestName is not checked here.
    ''' </summary>
    Private Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_EUROCODE.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Item and the ByRef Value go through untouched. Valid Item values and the meaning of the
    ''' return code come from ObjInner.GetLiveLoadDistrib.
    ''' </summary>
    Private Function GetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' The PrecastComp properties expose the stored PrecastComp children, including the Crack one.
    ''' </summary>
    Private ReadOnly Property PrecastCompFlexure() As cBDRS_EUROCODE_PCCompFlex Implements cBDRS_EUROCODE.PrecastCompFlexure
        Get
            Return m_PrecastCompFlexure
        End Get
    End Property

    Private ReadOnly Property PrecastCompShear() As cBDRS_EUROCODE_PCCompShr Implements cBDRS_EUROCODE.PrecastCompShear
        Get
            Return m_PrecastCompShear
        End Get
    End Property

    Private ReadOnly Property PrecastCompStress() As cBDRS_EUROCODE_PCCompStr Implements cBDRS_EUROCODE.PrecastCompStress
        Get
            Return m_PrecastCompStress
        End Get
    End Property

    Private ReadOnly Property PrecastCompCrack() As cBDRS_EUROCODE_PCCompCrack Implements cBDRS_EUROCODE.PrecastCompCrack
        Get
            Return m_PrecastCompCrack
        End Get
    End Property


    ''' <summary>
    ''' This wrapper keeps no copy of CheckType, so a later GetCheckType returns whatever ObjInner
    ''' reports, not a value cached here.
    ''' </summary>
    Private Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer Implements cBDRS_EUROCODE.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function

    ''' <summary>
    ''' Value is passed ByVal, so the caller's variable is left as it was. The inner return code is
    ''' passed back unchanged.
    ''' </summary>
    Private Function SetLiveLoadDistrib(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' The SteelIComp properties return the children built in the constructors. The interface types
    ''' they expose match the field types name for name, with the leading w dropped.
    ''' </summary>
    Private ReadOnly Property SteelICompConstruct() As cBDRS_EUROCODE_SICmpCnstr Implements cBDRS_EUROCODE.SteelICompConstruct
        Get
            Return m_SteelICompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelICompConstructNonStgd() As cBDRS_EUROCODE_SICmpCnstNS Implements cBDRS_EUROCODE.SteelICompConstructNonStgd
        Get
            Return m_SteelICompConstructNonStgd
        End Get
    End Property

    ''' <summary>
    ''' Exposes the Rebar child, whose type name ends in SrvRb. The interface member name, not the
    ''' type name, is what callers use.
    ''' </summary>
    Private ReadOnly Property SteelICompRebar() As cBDRS_EUROCODE_SICompSrvRb Implements cBDRS_EUROCODE.SteelICompRebar
        Get
            Return m_SteelICompRebar
        End Get
    End Property

    Private ReadOnly Property SteelICompService() As cBDRS_EUROCODE_SICompServ Implements cBDRS_EUROCODE.SteelICompService
        Get
            Return m_SteelICompService
        End Get
    End Property

    ''' <summary>
    ''' The interface member is named SteelICompStrength, but its type is the SICompUlt wrapper. A
    ''' rename on either side must keep the Implements clause and the field type matched.
    ''' </summary>
    Private ReadOnly Property SteelICompStrength() As cBDRS_EUROCODE_SICompUlt Implements cBDRS_EUROCODE.SteelICompStrength
        Get
            Return m_SteelICompStrength
        End Get
    End Property

    ''' <summary>
    ''' The SteelUComp properties follow the SteelIComp pattern and return their stored children.
    ''' </summary>
    Private ReadOnly Property SteelUCompConstruct() As cBDRS_EUROCODE_SteelUCompConstructibility Implements cBDRS_EUROCODE.SteelUCompConstruct
        Get
            Return m_SteelUCompConstruct
        End Get
    End Property

    Private ReadOnly Property SteelUCompConstructNonStgd() As cBDRS_EUROCODE_SteelUCompConstructibilityNonStgd Implements cBDRS_EUROCODE.SteelUCompConstructNonStgd
        Get
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property

    ''' <summary>
    ''' Exposes the SteelUComp Rebar child, whose type carries the ServiceRebar name.
    ''' </summary>
    Private ReadOnly Property SteelUCompRebar() As cBDRS_EUROCODE_SteelUCompServiceRebar Implements cBDRS_EUROCODE.SteelUCompRebar
        Get
            Return m_SteelUCompRebar
        End Get
    End Property

    Private ReadOnly Property SteelUCompService() As cBDRS_EUROCODE_SteelUCompService Implements cBDRS_EUROCODE.SteelUCompService
        Get
            Return m_SteelUCompService
        End Get
    End Property

    ''' <summary>
    ''' The member is named SteelUCompStrength, but it returns the Ultimate type, just as
    ''' SteelICompStrength does.
    ''' </summary>
    Private ReadOnly Property SteelUCompStrength() As cBDRS_EUROCODE_SteelUCompUltimate Implements cBDRS_EUROCODE.SteelUCompStrength
        Get
            Return m_SteelUCompStrength
        End Get
    End Property


    ''' <summary>
    ''' The ConcTBeam properties return their four stored children and never rebuild them.
    ''' </summary>
    Private ReadOnly Property ConcTBeamFlexure() As cBDRS_EUROCODE_ConTBeamFlex Implements cBDRS_EUROCODE.ConcTBeamFlexure
        Get
            Return m_ConcTBeamFlexure
        End Get
    End Property

    Private ReadOnly Property ConcTBeamShear() As cBDRS_EUROCODE_ConTBeamShr Implements cBDRS_EUROCODE.ConcTBeamShear
        Get
            Return m_ConcTBeamShear
        End Get
    End Property

    Private ReadOnly Property ConcTBeamStress() As cBDRS_EUROCODE_ConTBeamStr Implements cBDRS_EUROCODE.ConcTBeamStress
        Get
            Return m_ConcTBeamStress
        End Get
    End Property

    Private ReadOnly Property ConcTBeamCrack() As cBDRS_EUROCODE_ConTBeamCrack Implements cBDRS_EUROCODE.ConcTBeamCrack
        Get
            Return m_ConcTBeamCrack
        End Get
    End Property


    ''' <summary>
    ''' The ConcSlab properties work like the ConcTBeam ones, each returning the child set up in the
    ''' active constructor.
    ''' </summary>
    Private ReadOnly Property ConcSlabFlexure() As cBDRS_EUROCODE_ConcSlabFlex Implements cBDRS_EUROCODE.ConcSlabFlexure
        Get
            Return m_ConcSlabFlexure
        End Get
    End Property

    Private ReadOnly Property ConcSlabShear() As cBDRS_EUROCODE_ConcSlabShr Implements cBDRS_EUROCODE.ConcSlabShear
        Get
            Return m_ConcSlabShear
        End Get
    End Property

    Private ReadOnly Property ConcSlabStress() As cBDRS_EUROCODE_ConcSlabStr Implements cBDRS_EUROCODE.ConcSlabStress
        Get
            Return m_ConcSlabStress
        End Get
    End Property

    Private ReadOnly Property ConcSlabCrack() As cBDRS_EUROCODE_ConcSlabCrack Implements cBDRS_EUROCODE.ConcSlabCrack
        Get
            Return m_ConcSlabCrack
        End Get
    End Property


    ''' <summary>
    ''' The ConcSolid properties close out the groups with the same four-wrapper pattern.
    ''' </summary>
    Private ReadOnly Property ConcSolidFlexure() As cBDRS_EUROCODE_ConcSolidFlex Implements cBDRS_EUROCODE.ConcSolidFlexure
        Get
            Return m_ConcSolidFlexure
        End Get
    End Property

    Private ReadOnly Property ConcSolidShear() As cBDRS_EUROCODE_ConcSolidShr Implements cBDRS_EUROCODE.ConcSolidShear
        Get
            Return m_ConcSolidShear
        End Get
    End Property

    Private ReadOnly Property ConcSolidStress() As cBDRS_EUROCODE_ConcSolidStr Implements cBDRS_EUROCODE.ConcSolidStress
        Get
            Return m_ConcSolidStress
        End Get
    End Property

    Private ReadOnly Property ConcSolidCrack() As cBDRS_EUROCODE_ConcSolidCrack Implements cBDRS_EUROCODE.ConcSolidCrack
        Get
            Return m_ConcSolidCrack
        End Get
    End Property


    ''' <summary>
    ''' Wraps an existing object. MyBase.New(inner) must run first, because each following line
    ''' reads a sub-object from ObjInner. Each member's result goes straight into its child
    ''' constructor with no Nothing check, so a missing sub-object becomes a child wrapper around
    ''' Nothing rather than an error here.
    ''' </summary>
    Public Sub New(ByVal inner As Object)
        MyBase.New(inner)
        ' Children are built in field order, group by group. Any new field also needs a line here
        ' and in the channel constructor, or its property returns Nothing.
        m_ConcBoxFlexure = New wBDRS_EUROCODE_CBoxFlex(ObjInner.ConcBoxFlexure)
        m_ConcBoxShear = New wBDRS_EUROCODE_CBoxShr(ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_EUROCODE_CBoxStr(ObjInner.ConcBoxStress)
        m_ConcBoxCrack = New wBDRS_EUROCODE_CBoxCrack(ObjInner.ConcBoxCrack)
        m_ConcBox2Flexure = New wBDRS_EUROCODE_CBox2Flex(ObjInner.ConcBox2Flexure)
        m_ConcBox2Shear = New wBDRS_EUROCODE_CBox2Shr(ObjInner.ConcBox2Shear)
        m_ConcBox2Stress = New wBDRS_EUROCODE_CBox2Str(ObjInner.ConcBox2Stress)
        m_ConcBox2Crack = New wBDRS_EUROCODE_CBox2Crack(ObjInner.ConcBox2Crack)
        m_PrecastCompFlexure = New wBDRS_EUROCODE_PCCompFlex(ObjInner.PrecastCompFlexure)
        m_PrecastCompShear = New wBDRS_EUROCODE_PCCompShr(ObjInner.PrecastCompShear)
        m_PrecastCompStress = New wBDRS_EUROCODE_PCCompStr(ObjInner.PrecastCompStress)
        m_PrecastCompCrack = New wBDRS_EUROCODE_PCCompCrack(ObjInner.PrecastCompCrack)
        m_SteelICompConstruct = New wBDRS_EUROCODE_SICmpCnstr(ObjInner.SteelICompConstruct)
        m_SteelICompConstructNonStgd = New wBDRS_EUROCODE_SICmpCnstNS(ObjInner.SteelICompConstructNonStgd)
        m_SteelICompRebar = New wBDRS_EUROCODE_SICompSrvRb(ObjInner.SteelICompRebar)
        m_SteelICompService = New wBDRS_EUROCODE_SICompServ(ObjInner.SteelICompService)
        m_SteelICompStrength = New wBDRS_EUROCODE_SICompUlt(ObjInner.SteelICompStrength)
        m_SteelUCompConstruct = New wBDRS_EUROCODE_SteelUCompConstructibility(ObjInner.SteelUCompConstruct)
        m_SteelUCompConstructNonStgd = New wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd(ObjInner.SteelUCompConstructNonStgd)
        m_SteelUCompRebar = New wBDRS_EUROCODE_SteelUCompServiceRebar(ObjInner.SteelUCompRebar)
        m_SteelUCompService = New wBDRS_EUROCODE_SteelUCompService(ObjInner.SteelUCompService)
        m_SteelUCompStrength = New wBDRS_EUROCODE_SteelUCompUltimate(ObjInner.SteelUCompStrength)
        ' The ConcTBeam, ConcSlab and ConcSolid children are built the same way, each from the
        ' ObjInner member of the same name.
        m_ConcTBeamFlexure = New wBDRS_EUROCODE_ConTBeamFlex(ObjInner.ConcTBeamFlexure)
        m_ConcTBeamShear = New wBDRS_EUROCODE_ConTBeamShr(ObjInner.ConcTBeamShear)
        m_ConcTBeamStress = New wBDRS_EUROCODE_ConTBeamStr(ObjInner.ConcTBeamStress)
        m_ConcTBeamCrack = New wBDRS_EUROCODE_ConTBeamCrack(ObjInner.ConcTBeamCrack)
        m_ConcSlabFlexure = New wBDRS_EUROCODE_ConcSlabFlex(ObjInner.ConcSlabFlexure)
        m_ConcSlabShear = New wBDRS_EUROCODE_ConcSlabShr(ObjInner.ConcSlabShear)
        m_ConcSlabStress = New wBDRS_EUROCODE_ConcSlabStr(ObjInner.ConcSlabStress)
        m_ConcSlabCrack = New wBDRS_EUROCODE_ConcSlabCrack(ObjInner.ConcSlabCrack)
        m_ConcSolidFlexure = New wBDRS_EUROCODE_ConcSolidFlex(ObjInner.ConcSolidFlexure)
        m_ConcSolidShear = New wBDRS_EUROCODE_ConcSolidShr(ObjInner.ConcSolidShear)
        m_ConcSolidStress = New wBDRS_EUROCODE_ConcSolidStr(ObjInner.ConcSolidStress)
        m_ConcSolidCrack = New wBDRS_EUROCODE_ConcSolidCrack(ObjInner.ConcSolidCrack)
    End Sub

    ''' <summary>
    ''' Builds the wrapper from a channel name instead of an object. The same channelName goes to
    ''' the base and to every child, so the whole tree is set up against one channel, and ObjInner
    ''' is not read in this path.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_ConcBoxFlexure = New wBDRS_EUROCODE_CBoxFlex(channelName)
        m_ConcBoxShear = New wBDRS_EUROCODE_CBoxShr(channelName)
        m_ConcBoxStress = New wBDRS_EUROCODE_CBoxStr(channelName)
        m_ConcBoxCrack = New wBDRS_EUROCODE_CBoxCrack(channelName)
        m_ConcBox2Flexure = New wBDRS_EUROCODE_CBox2Flex(channelName)
        m_ConcBox2Shear = New wBDRS_EUROCODE_CBox2Shr(channelName)
        m_ConcBox2Stress = New wBDRS_EUROCODE_CBox2Str(channelName)
        m_ConcBox2Crack = New wBDRS_EUROCODE_CBox2Crack(channelName)
        m_PrecastCompFlexure = New wBDRS_EUROCODE_PCCompFlex(channelName)
        m_PrecastCompShear = New wBDRS_EUROCODE_PCCompShr(channelName)
        m_PrecastCompStress = New wBDRS_EUROCODE_PCCompStr(channelName)
        m_PrecastCompCrack = New wBDRS_EUROCODE_PCCompCrack(channelName)
        m_SteelICompConstruct = New wBDRS_EUROCODE_SICmpCnstr(channelName)
        m_SteelICompConstructNonStgd = New wBDRS_EUROCODE_SICmpCnstNS(channelName)
        m_SteelICompRebar = New wBDRS_EUROCODE_SICompSrvRb(channelName)
        m_SteelICompService = New wBDRS_EUROCODE_SICompServ(channelName)
        m_SteelICompStrength = New wBDRS_EUROCODE_SICompUlt(channelName)
        ' The SteelUComp children are built with the same channelName as all the others. No child
        ' gets a derived or different channel.
        m_SteelUCompConstruct = New wBDRS_EUROCODE_SteelUCompConstructibility(channelName)
        m_SteelUCompConstructNonStgd = New wBDRS_EUROCODE_SteelUCompConstructibilityNonStgd(channelName)
        m_SteelUCompRebar = New wBDRS_EUROCODE_SteelUCompServiceRebar(channelName)
        m_SteelUCompService = New wBDRS_EUROCODE_SteelUCompService(channelName)
        m_SteelUCompStrength = New wBDRS_EUROCODE_SteelUCompUltimate(channelName)
        m_ConcTBeamFlexure = New wBDRS_EUROCODE_ConTBeamFlex(channelName)
        m_ConcTBeamShear = New wBDRS_EUROCODE_ConTBeamShr(channelName)
        m_ConcTBeamStress = New wBDRS_EUROCODE_ConTBeamStr(channelName)
        m_ConcTBeamCrack = New wBDRS_EUROCODE_ConTBeamCrack(channelName)
        m_ConcSlabFlexure = New wBDRS_EUROCODE_ConcSlabFlex(channelName)
        m_ConcSlabShear = New wBDRS_EUROCODE_ConcSlabShr(channelName)
        m_ConcSlabStress = New wBDRS_EUROCODE_ConcSlabStr(channelName)
        m_ConcSlabCrack = New wBDRS_EUROCODE_ConcSlabCrack(channelName)
        m_ConcSolidFlexure = New wBDRS_EUROCODE_ConcSolidFlex(channelName)
        m_ConcSolidShear = New wBDRS_EUROCODE_ConcSolidShr(channelName)
        m_ConcSolidStress = New wBDRS_EUROCODE_ConcSolidStr(channelName)
        ' This list must name the same children as the object constructor. A field left out here
        ' stays Nothing only when the wrapper is built from a channel name.
        m_ConcSolidCrack = New wBDRS_EUROCODE_ConcSolidCrack(channelName)
    End Sub

End Class
