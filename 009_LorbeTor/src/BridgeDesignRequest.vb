' Wraps the bridge design request API in a tree of thin adapter classes. Each class implements one
' interface and sends its calls to an inner object, ObjInner, built either from an existing object
' or from a channel name. wBridgeDesignRequest owns one superstructure wrapper, which owns one
' wrapper per design code. The AASHTO LRFD 2007 and Standard 2002 wrappers in turn own one wrapper
' per check, so constructing the top object builds every shown level at once. Calls pass their
' arguments straight through, return the inner integer result, and carry outputs back through
' ByRef parameters.
#If ZenleLixBridgeRemoting Then
''' <summary>
''' Adapter for the compressive stress settings of RussianSNiP precast composite girders. This file
''' is compiled only when the ZenleLixBridgeRemoting symbol is defined. Both members forward their
''' arguments unchanged and return the inner result as is.
''' </summary>
friend Class wBDRS_RussianSNiP_PCCompStress : Inherits wrapper.cWrapper(Of cBDRS_RussianSNiP_PCCompStress) : Implements cBDRS_RussianSNiP_PCCompStress
    ''' <summary>
    ''' No check is made on RequestName or Item here, so whatever the inner object does with them,
    ''' including the integer it returns, is exactly what the caller sees. Value is ByRef, so a
    ''' number written into it by the inner call comes back to the caller.
    ''' </summary>
    Private Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' Unlike the getter, Value is ByVal here, so only the integer result flows back. The wrapper
    ''' caches nothing, so a later GetCapacityParam asks the inner object again rather than reading
    ''' a stored copy.
    ''' </summary>
    Private Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_RussianSNiP_PCCompStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' This class has no child wrappers, so the base constructor call is the whole setup for the
    ''' object path.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.new(objInner)
    End Sub
    ''' <summary>
    ''' Builds the wrapper from a channel name alone and leaves it to the base class to use that
    ''' name; no inner object is read here.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.new(channelName)
    End Sub
End Class
''' <summary>
''' Forwards request management calls (add, rename, count, delete, notes, type, bridge object) and
''' exposes one superstructure wrapper that is created in either constructor and never replaced
''' afterwards.
''' </summary>
friend Class wBridgeDesignRequest : Inherits wrapper.cWrapper(Of cBridgeDesignRequest) : Implements cBridgeDesignRequest
    ''' <summary>
    ''' Members are Private yet still callable, because a Private method that Implements an
    ''' interface member is reachable through a cBridgeDesignRequest reference. Code that holds the
    ''' concrete class type cannot call them directly.
    ''' </summary>
    Private Function Add(RequestName As String, RequestType As Integer) As Integer Implements cBridgeDesignRequest.Add
        Return ObjInner.Add(RequestName, RequestType)
    End Function
    ''' <summary>
    ''' The rename happens only in the inner object. No wrapper in this tree stores request names,
    ''' so nothing here needs updating after a rename or a Delete.
    ''' </summary>
    Private Function ChangeName(RequestName As String, NewRequestName As String) As Integer Implements cBridgeDesignRequest.ChangeName
        Return ObjInner.ChangeName(RequestName, NewRequestName)
    End Function
    ''' <summary>
    ''' The wrapper's own default of 0 is what the inner object receives when the caller omits
    ''' RequestType. Count() sends Count(0), so a different default declared on the inner member
    ''' never applies through this path.
    ''' </summary>
    Private Function Count(Optional RequestType As Integer = 0) As Integer Implements cBridgeDesignRequest.Count
        Return ObjInner.Count(RequestType)
    End Function
    Private Function Delete(RequestName As String) As Integer Implements cBridgeDesignRequest.Delete
        Return ObjInner.Delete(RequestName)
    End Function
    ''' <summary>
    ''' ObjectName is ByRef and receives the name from the inner call; SetBridgeObject is the ByVal
    ''' counterpart taking the same RequestName.
    ''' </summary>
    Private Function GetBridgeObject(RequestName As String, ByRef ObjectName As String) As Integer Implements cBridgeDesignRequest.GetBridgeObject
        Return ObjInner.GetBridgeObject(RequestName, ObjectName)
    End Function
    ''' <summary>
    ''' NumberNames and RequestName are both ByRef, so the count and the array come back together.
    ''' Because the array is ByRef, the inner call can replace it rather than fill the caller's, so
    ''' read NumberNames and the returned array after the call. RequestType defaults to 0 here, as
    ''' in Count.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef RequestName() As String, Optional RequestType As Integer = 0) As Integer Implements cBridgeDesignRequest.GetNameList
        Return ObjInner.GetNameList(NumberNames, RequestName, RequestType)
    End Function
    ''' <summary>
    ''' Note is ByRef and carries the text back; SetNote below takes it ByVal with the same
    ''' RequestName.
    ''' </summary>
    Private Function GetNote(RequestName As String, ByRef Note As String) As Integer Implements cBridgeDesignRequest.GetNote
        Return ObjInner.GetNote(RequestName, Note)
    End Function
    ''' <summary>
    ''' RequestType comes back ByRef. It is the same integer kind that Add takes and that Count and
    ''' GetNameList filter on.
    ''' </summary>
    Private Function GetRequestType(RequestName As String, ByRef RequestType As Integer) As Integer Implements cBridgeDesignRequest.GetRequestType
        Return ObjInner.GetRequestType(RequestName, RequestType)
    End Function
    Private Function SetBridgeObject(RequestName As String, ObjectName As String) As Integer Implements cBridgeDesignRequest.SetBridgeObject
        Return ObjInner.SetBridgeObject(RequestName, ObjectName)
    End Function
    Private Function SetNote(RequestName As String, Note As String) As Integer Implements cBridgeDesignRequest.SetNote
        Return ObjInner.SetNote(RequestName, Note)
    End Function
    ''' <summary>
    ''' Assigned once in each constructor and only read afterwards, so every Superstructure access
    ''' returns the same wrapper instance.
    ''' </summary>
    Private m_Superstructure As wBridgeDesignRequestSuper
    Private ReadOnly Property Superstructure As cBridgeDesignRequestSuper Implements cBridgeDesignRequest.Superstructure
        Get
            Return m_Superstructure
        End Get
    End Property
    ''' <summary>
    ''' Visual Basic requires MyBase.New to be the first statement, so the base is set up before the
    ''' child wrapper is built.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.new(objInner)
        ' Inside this constructor, the parameter objInner hides the inherited ObjInner, because
        ' Visual Basic names are case-insensitive. ObjInner.Superstructure therefore reads from
        ' the raw argument through a late-bound call on Object, not from whatever the base class
        ' stored.
        m_Superstructure = New wBridgeDesignRequestSuper(ObjInner.Superstructure)
    End Sub
    ''' <summary>
    ''' On the channel path, the same channelName goes to the base and to the superstructure
    ''' wrapper. Both levels are given one name, and no inner object is read.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.new(channelName)
        m_Superstructure = New wBridgeDesignRequestSuper(channelName)
    End Sub
End Class
''' <summary>
''' Forwards the superstructure demand, station range, cut and staged output calls, and holds seven
''' design-code wrappers, each created in the constructor and returned through a ReadOnly
''' interface-typed property.
''' </summary>
friend Class wBridgeDesignRequestSuper : Inherits wrapper.cWrapper(Of cBridgeDesignRequestSuper) : Implements cBridgeDesignRequestSuper
    ''' <summary>
    ''' The seven code fields share one pattern: they are set only in a constructor and exposed
    ''' ReadOnly, so callers cannot swap them.
    ''' </summary>
    Private m_AASHTO_LRFD_2007 As wBDRS_AASHTO_LRFD_2007
    Private ReadOnly Property AASHTO_LRFD_2007 As cBDRS_AASHTO_LRFD_2007 Implements cBridgeDesignRequestSuper.AASHTO_LRFD_2007
        Get
            Return m_AASHTO_LRFD_2007
        End Get
    End Property
    Private m_AASHTO_STD_2002 As wBDRS_AASHTO_STD_2002
    Private ReadOnly Property AASHTO_STD_2002 As cBDRS_AASHTO_STD_2002 Implements cBridgeDesignRequestSuper.AASHTO_STD_2002
        Get
            Return m_AASHTO_STD_2002
        End Get
    End Property
    ''' <summary>
    ''' Demands are addressed by the pair RequestName and DemandName. AddDemand, ChangeDemandName,
    ''' DeleteDemand and the combo members forward that pair unchanged, with no existence or
    ''' duplicate check made in the wrapper.
    ''' </summary>
    Private Function AddDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSuper.AddDemand
        Return ObjInner.AddDemand(RequestName, DemandName)
    End Function
    Private m_CANCSAS606 As wBDRS_CAN_CSA_S6_06
    Private ReadOnly Property CANCSAS606 As cBDRS_CAN_CSA_S6_06 Implements cBridgeDesignRequestSuper.CANCSAS606
        Get
            Return m_CANCSAS606
        End Get
    End Property
    Private Function ChangeDemandName(RequestName As String, DemandName As String, NewDemandName As String) As Integer Implements cBridgeDesignRequestSuper.ChangeDemandName
        Return ObjInner.ChangeDemandName(RequestName, DemandName, NewDemandName)
    End Function
    ''' <summary>
    ''' Only RequestName is needed, since the count covers all demands of that request.
    ''' GetDemandNameList returns the same kind of count alongside the names.
    ''' </summary>
    Private Function CountDemand(RequestName As String) As Integer Implements cBridgeDesignRequestSuper.CountDemand
        Return ObjInner.CountDemand(RequestName)
    End Function
    Private Function DeleteDemand(RequestName As String, DemandName As String) As Integer Implements cBridgeDesignRequestSuper.DeleteDemand
        Return ObjInner.DeleteDemand(RequestName, DemandName)
    End Function
    Private m_EUROCODE As wBDRS_EUROCODE
    Private ReadOnly Property EUROCODE As cBDRS_EUROCODE Implements cBridgeDesignRequestSuper.EUROCODE
        Get
            Return m_EUROCODE
        End Get
    End Property
    ''' <summary>
    ''' DemandCombo is ByRef and is filled by the inner call; SetDemandCombo takes it ByVal with the
    ''' same name pair.
    ''' </summary>
    Private Function GetDemandCombo(RequestName As String, DemandName As String, ByRef DemandCombo As String) As Integer Implements cBridgeDesignRequestSuper.GetDemandCombo
        Return ObjInner.GetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    Private Function GetDemandNameList(RequestName As String, ByRef NumberDemandNames As Integer, ByRef DemandName() As String) As Integer Implements cBridgeDesignRequestSuper.GetDemandNameList
        Return ObjInner.GetDemandNameList(RequestName, NumberDemandNames, DemandName)
    End Function
    ''' <summary>
    ''' Count and OutputLabel are ByRef outputs. Count comes from the inner object rather than being
    ''' derived here from the array length.
    ''' </summary>
    Private Function GetStagedCaseOutput(RequestName As String, DemandName As String, ByRef Count As Integer, ByRef OutputLabel() As String) As Integer Implements cBridgeDesignRequestSuper.GetStagedCaseOutput
        Return ObjInner.GetStagedCaseOutput(RequestName, DemandName, Count, OutputLabel)
    End Function
    ''' <summary>
    ''' Unlike the other members, this one is keyed by LoadCase and OutputLabel instead of a request
    ''' name. IStep and JStep are ByRef Double outputs.
    ''' </summary>
    Private Function GetStagedCaseStep(LoadCase As String, OutputLabel As String, ByRef IStep As Double, ByRef JStep As Double) As Integer Implements cBridgeDesignRequestSuper.GetStagedCaseStep
        Return ObjInner.GetStagedCaseStep(LoadCase, OutputLabel, IStep, JStep)
    End Function
    ''' <summary>
    ''' Returns a count and four ByRef arrays. SetStationRanges takes a fifth array, LocationType,
    ''' which this getter does not hand back.
    ''' </summary>
    Private Function GetStationRanges(RequestName As String, ByRef NumberStationRanges As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer Implements cBridgeDesignRequestSuper.GetStationRanges
        Return ObjInner.GetStationRanges(RequestName, NumberStationRanges, UseStationStart, UseStationEnd, StationStart, StationEnd)
    End Function
    ''' <summary>
    ''' CutIndex is passed through with no range check; Requested is the ByRef Boolean answer from
    ''' the inner object.
    ''' </summary>
    Private Function GetSuperCutRequested(RequestName As String, CutIndex As Integer, ByRef Requested As Boolean) As Integer Implements cBridgeDesignRequestSuper.GetSuperCutRequested
        Return ObjInner.GetSuperCutRequested(RequestName, CutIndex, Requested)
    End Function
    Private m_IRC2011 As wBDRS_IRC2011
    Private ReadOnly Property IRC2011 As cBDRS_IRC2011 Implements cBridgeDesignRequestSuper.IRC2011
        Get
            Return m_IRC2011
        End Get
    End Property
    Private m_JTG_D62_2004 As wBDRS_JTG_D62_2004
    Private ReadOnly Property JTG_D62_2004 As cBDRS_JTG_D62_2004 Implements cBridgeDesignRequestSuper.JTG_D62_2004
        Get
            Return m_JTG_D62_2004
        End Get
    End Property
    Private Function SetDemandCombo(RequestName As String, DemandName As String, DemandCombo As String) As Integer Implements cBridgeDesignRequestSuper.SetDemandCombo
        Return ObjInner.SetDemandCombo(RequestName, DemandName, DemandCombo)
    End Function
    ''' <summary>
    ''' NumberStationRanges is ByVal but the five arrays are ByRef, so the inner call could write
    ''' into or replace the caller's arrays. The wrapper makes no check of array lengths against
    ''' NumberStationRanges.
    ''' </summary>
    Private Function SetStationRanges(RequestName As String, NumberStationRanges As Integer, ByRef LocationType() As Integer, ByRef UseStationStart() As Boolean, ByRef UseStationEnd() As Boolean, ByRef StationStart() As Double, ByRef StationEnd() As Double) As Integer Implements cBridgeDesignRequestSuper.SetStationRanges
        Return ObjInner.SetStationRanges(RequestName, NumberStationRanges, LocationType, UseStationStart, UseStationEnd, StationStart, StationEnd)
    End Function
    Private m_RussianSNiP As wBDRS_RussianSNiP
    Private ReadOnly Property RussianSNiP As cBDRS_RussianSNiP Implements cBridgeDesignRequestSuper.RussianSNiP
        Get
            Return m_RussianSNiP
        End Get
    End Property
    ''' <summary>
    ''' Makes seven late-bound property reads on the argument, one per code family, and wraps each
    ''' result immediately. If a read fails, the exception leaves the constructor before the later
    ''' wrappers are made.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.new(objInner)
        m_AASHTO_LRFD_2007 = New wBDRS_AASHTO_LRFD_2007(ObjInner.AASHTO_LRFD_2007)
        m_AASHTO_STD_2002 = New wBDRS_AASHTO_STD_2002(ObjInner.AASHTO_STD_2002)
        m_CANCSAS606 = New wBDRS_CAN_CSA_S6_06(ObjInner.CANCSAS606)
        m_EUROCODE = New wBDRS_EUROCODE(ObjInner.EUROCODE)
        m_IRC2011 = New wBDRS_IRC2011(ObjInner.IRC2011)
        m_JTG_D62_2004 = New wBDRS_JTG_D62_2004(ObjInner.JTG_D62_2004)
        m_RussianSNiP = New wBDRS_RussianSNiP(ObjInner.RussianSNiP)
    End Sub
    ''' <summary>
    ''' Each of the seven code wrappers is given the same channelName as this object.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.new(channelName)
        m_AASHTO_LRFD_2007 = New wBDRS_AASHTO_LRFD_2007(channelName)
        m_AASHTO_STD_2002 = New wBDRS_AASHTO_STD_2002(channelName)
        m_CANCSAS606 = New wBDRS_CAN_CSA_S6_06(channelName)
        m_EUROCODE = New wBDRS_EUROCODE(channelName)
        m_IRC2011 = New wBDRS_IRC2011(channelName)
        m_JTG_D62_2004 = New wBDRS_JTG_D62_2004(channelName)
        m_RussianSNiP = New wBDRS_RussianSNiP(channelName)
    End Sub
End Class
''' <summary>
''' Holds 32 check wrappers (ConcBox, ConcBox2, PrecastComp, SteelI and SteelU groups) plus the
''' check type and live load distribution calls. All of them are built in either constructor.
''' </summary>
friend Class wBDRS_AASHTO_LRFD_2007 : Inherits wrapper.cWrapper(Of cBDRS_AASHTO_LRFD_2007) : Implements cBDRS_AASHTO_LRFD_2007
    ''' <summary>
    ''' The 32 check fields follow the superstructure pattern: set only in a constructor and exposed
    ''' through ReadOnly interface-typed properties.
    ''' </summary>
    Private m_ConcBoxFlexure As wBDRS_AA_L_07_CBoxFlex
    Private ReadOnly Property ConcBoxFlexure As cBDRS_AA_L_07_CBoxFlex Implements cBDRS_AASHTO_LRFD_2007.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private m_ConcBoxFlexureRating As wBDRS_AA_L_07_CBoxFlexRt
    Private ReadOnly Property ConcBoxFlexureRating As cBDRS_AA_L_07_CBoxFlexRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxFlexureRating
        Get
            Return m_ConcBoxFlexureRating
        End Get
    End Property
    Private m_ConcBoxMinBarRating As wBDRS_AA_L_07_CBoxMinBarRt
    Private ReadOnly Property ConcBoxMinBarRating As cBDRS_AA_L_07_CBoxMinBarRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxMinBarRating
        Get
            Return m_ConcBoxMinBarRating
        End Get
    End Property
    Private m_ConcBoxPrincipal As wBDRS_AA_L_07_CBoxPrin
    Private ReadOnly Property ConcBoxPrincipal As cBDRS_AA_L_07_CBoxPrin Implements cBDRS_AASHTO_LRFD_2007.ConcBoxPrincipal
        Get
            Return m_ConcBoxPrincipal
        End Get
    End Property
    Private m_ConcBoxShear As wBDRS_AA_L_07_CBoxShear
    Private ReadOnly Property ConcBoxShear As cBDRS_AA_L_07_CBoxShear Implements cBDRS_AASHTO_LRFD_2007.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property
    Private m_ConcBoxShearRating As wBDRS_AA_L_07_CBoxShearRt
    Private ReadOnly Property ConcBoxShearRating As cBDRS_AA_L_07_CBoxShearRt Implements cBDRS_AASHTO_LRFD_2007.ConcBoxShearRating
        Get
            Return m_ConcBoxShearRating
        End Get
    End Property
    Private m_ConcBoxStress As wBDRS_AA_L_07_CBoxStress
    Private ReadOnly Property ConcBoxStress As cBDRS_AA_L_07_CBoxStress Implements cBDRS_AASHTO_LRFD_2007.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property
    Private m_ConcBox2Flexure As wBDRS_AA_L_07_CBox2Flex
    Private ReadOnly Property ConcBox2Flexure As cBDRS_AA_L_07_CBox2Flex Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Flexure
        Get
            Return m_ConcBox2Flexure
        End Get
    End Property
    Private m_ConcBox2FlexureRating As wBDRS_AA_L_07_CBox2FlexRt
    Private ReadOnly Property ConcBox2FlexureRating As cBDRS_AA_L_07_CBox2FlexRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2FlexureRating
        Get
            Return m_ConcBox2FlexureRating
        End Get
    End Property
    Private m_ConcBox2MinBarRating As wBDRS_AA_L_07_CBox2MinBarRt
    Private ReadOnly Property ConcBox2MinBarRating As cBDRS_AA_L_07_CBox2MinBarRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2MinBarRating
        Get
            Return m_ConcBox2MinBarRating
        End Get
    End Property
    Private m_ConcBox2Shear As wBDRS_AA_L_07_CBox2Shear
    Private ReadOnly Property ConcBox2Shear As cBDRS_AA_L_07_CBox2Shear Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Shear
        Get
            Return m_ConcBox2Shear
        End Get
    End Property
    Private m_ConcBox2ShearRating As wBDRS_AA_L_07_CBox2ShearRt
    Private ReadOnly Property ConcBox2ShearRating As cBDRS_AA_L_07_CBox2ShearRt Implements cBDRS_AASHTO_LRFD_2007.ConcBox2ShearRating
        Get
            Return m_ConcBox2ShearRating
        End Get
    End Property
    Private m_ConcBox2Stress As wBDRS_AA_L_07_CBox2Stress
    Private ReadOnly Property ConcBox2Stress As cBDRS_AA_L_07_CBox2Stress Implements cBDRS_AASHTO_LRFD_2007.ConcBox2Stress
        Get
            Return m_ConcBox2Stress
        End Get
    End Property
    ''' <summary>
    ''' CheckType is a ByRef output filled by the inner object; SetCheckType is the ByVal
    ''' counterpart with the same RequestName.
    ''' </summary>
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_AASHTO_LRFD_2007.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Item is forwarded unchecked, and Value comes back ByRef. SetLiveLoadDistrib takes the same
    ''' RequestName and Item with Value ByVal.
    ''' </summary>
    Private Function GetLiveLoadDistrib(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AASHTO_LRFD_2007.GetLiveLoadDistrib
        Return ObjInner.GetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    Private m_PrecastCompFlexure As wBDRS_AA_L_07_PCCompFlex
    Private ReadOnly Property PrecastCompFlexure As cBDRS_AA_L_07_PCCompFlex Implements cBDRS_AASHTO_LRFD_2007.PrecastCompFlexure
        Get
            Return m_PrecastCompFlexure
        End Get
    End Property
    Private m_PrecastCompFlexureRating As wBDRS_AA_L_07_PCCFlexRt
    Private ReadOnly Property PrecastCompFlexureRating As cBDRS_AA_L_07_PCCFlexRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompFlexureRating
        Get
            Return m_PrecastCompFlexureRating
        End Get
    End Property
    Private m_PrecastCompMinBarRating As wBDRS_AA_L_07_PCCMinBarRt
    Private ReadOnly Property PrecastCompMinBarRating As cBDRS_AA_L_07_PCCMinBarRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompMinBarRating
        Get
            Return m_PrecastCompMinBarRating
        End Get
    End Property
    Private m_PrecastCompShear As wBDRS_AA_L_07_PCCompShear
    Private ReadOnly Property PrecastCompShear As cBDRS_AA_L_07_PCCompShear Implements cBDRS_AASHTO_LRFD_2007.PrecastCompShear
        Get
            Return m_PrecastCompShear
        End Get
    End Property
    Private m_PrecastCompShearRating As wBDRS_AA_L_07_PCCShearRt
    Private ReadOnly Property PrecastCompShearRating As cBDRS_AA_L_07_PCCShearRt Implements cBDRS_AASHTO_LRFD_2007.PrecastCompShearRating
        Get
            Return m_PrecastCompShearRating
        End Get
    End Property
    Private m_PrecastCompStress As wBDRS_AA_L_07_PCCompStress
    Private ReadOnly Property PrecastCompStress As cBDRS_AA_L_07_PCCompStress Implements cBDRS_AASHTO_LRFD_2007.PrecastCompStress
        Get
            Return m_PrecastCompStress
        End Get
    End Property
    Private Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_AASHTO_LRFD_2007.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    Private Function SetLiveLoadDistrib(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AASHTO_LRFD_2007.SetLiveLoadDistrib
        Return ObjInner.SetLiveLoadDistrib(RequestName, Item, Value)
    End Function
    Private m_SteelICompConstruct As wBDRS_AA_L_07_SICompConstr
    Private ReadOnly Property SteelICompConstruct As cBDRS_AA_L_07_SICompConstr Implements cBDRS_AASHTO_LRFD_2007.SteelICompConstruct
        Get
            Return m_SteelICompConstruct
        End Get
    End Property
    Private m_SteelICompConstructNonStgd As wBDRS_AA_L_07_SICompConstNS
    Private ReadOnly Property SteelICompConstructNonStgd As cBDRS_AA_L_07_SICompConstNS Implements cBDRS_AASHTO_LRFD_2007.SteelICompConstructNonStgd
        Get
            Return m_SteelICompConstructNonStgd
        End Get
    End Property
    Private m_SteelICompService As wBDRS_AA_L_07_SICompServ
    Private ReadOnly Property SteelICompService As cBDRS_AA_L_07_SICompServ Implements cBDRS_AASHTO_LRFD_2007.SteelICompService
        Get
            Return m_SteelICompService
        End Get
    End Property
    Private m_SteelICompFatigue As wBDRS_AA_L_07_SICompFatig
    Private ReadOnly Property SteelICompFatigue As cBDRS_AA_L_07_SICompFatig Implements cBDRS_AASHTO_LRFD_2007.SteelICompFatigue
        Get
            Return m_SteelICompFatigue
        End Get
    End Property
    Private m_SteelICompServiceRating As wBDRS_AA_L_07_SICompServRt
    Private ReadOnly Property SteelICompServiceRating As cBDRS_AA_L_07_SICompServRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompServiceRating
        Get
            Return m_SteelICompServiceRating
        End Get
    End Property
    Private m_SteelICompStrength As wBDRS_AA_L_07_SICompStr
    Private ReadOnly Property SteelICompStrength As cBDRS_AA_L_07_SICompStr Implements cBDRS_AASHTO_LRFD_2007.SteelICompStrength
        Get
            Return m_SteelICompStrength
        End Get
    End Property
    Private m_SteelICompStrengthRating As wBDRS_AA_L_07_SICompStrRt
    Private ReadOnly Property SteelICompStrengthRating As cBDRS_AA_L_07_SICompStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelICompStrengthRating
        Get
            Return m_SteelICompStrengthRating
        End Get
    End Property
    Private m_SteelINonCompServiceRating As wBDRS_AA_L_07_SINCompServRt
    Private ReadOnly Property SteelINonCompServiceRating As cBDRS_AA_L_07_SINCompServRt Implements cBDRS_AASHTO_LRFD_2007.SteelINonCompServiceRating
        Get
            Return m_SteelINonCompServiceRating
        End Get
    End Property
    Private m_SteelINonCompStrengthRating As wBDRS_AA_L_07_SINCompStrRt
    Private ReadOnly Property SteelINonCompStrengthRating As cBDRS_AA_L_07_SINCompStrRt Implements cBDRS_AASHTO_LRFD_2007.SteelINonCompStrengthRating
        Get
            Return m_SteelINonCompStrengthRating
        End Get
    End Property
    Private m_SteelUCompConstruct As wBDRS_AA_L_07_SUCompConstr
    Private ReadOnly Property SteelUCompConstruct As cBDRS_AA_L_07_SUCompConstr Implements cBDRS_AASHTO_LRFD_2007.SteelUCompConstruct
        Get
            Return m_SteelUCompConstruct
        End Get
    End Property
    Private m_SteelUCompConstructNonStgd As wBDRS_AA_L_07_SUCompConstNS
    Private ReadOnly Property SteelUCompConstructNonStgd As cBDRS_AA_L_07_SUCompConstNS Implements cBDRS_AASHTO_LRFD_2007.SteelUCompConstructNonStgd
        Get
            Return m_SteelUCompConstructNonStgd
        End Get
    End Property
    Private m_SteelUCompService As wBDRS_AA_L_07_SUCompServ
    Private ReadOnly Property SteelUCompService As cBDRS_AA_L_07_SUCompServ Implements cBDRS_AASHTO_LRFD_2007.SteelUCompService
        Get
            Return m_SteelUCompService
        End Get
    End Property
    Private m_SteelUCompStrength As wBDRS_AA_L_07_SUCompStr
    Private ReadOnly Property SteelUCompStrength As cBDRS_AA_L_07_SUCompStr Implements cBDRS_AASHTO_LRFD_2007.SteelUCompStrength
        Get
            Return m_SteelUCompStrength
        End Get
    End Property
    ''' <summary>
    ''' Makes 32 late-bound reads on the argument, in the order listed; as in the other
    ''' constructors, ObjInner here is the objInner parameter. Order matters only when a read fails,
    ''' because construction then stops with the earlier wrappers made and the later ones not.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.new(objInner)
        m_ConcBoxFlexure = New wBDRS_AA_L_07_CBoxFlex(ObjInner.ConcBoxFlexure)
        m_ConcBoxFlexureRating = New wBDRS_AA_L_07_CBoxFlexRt(ObjInner.ConcBoxFlexureRating)
        m_ConcBoxMinBarRating = New wBDRS_AA_L_07_CBoxMinBarRt(ObjInner.ConcBoxMinBarRating)
        m_ConcBoxPrincipal = New wBDRS_AA_L_07_CBoxPrin(ObjInner.ConcBoxPrincipal)
        m_ConcBoxShear = New wBDRS_AA_L_07_CBoxShear(ObjInner.ConcBoxShear)
        m_ConcBoxShearRating = New wBDRS_AA_L_07_CBoxShearRt(ObjInner.ConcBoxShearRating)
        m_ConcBoxStress = New wBDRS_AA_L_07_CBoxStress(ObjInner.ConcBoxStress)
        m_ConcBox2Flexure = New wBDRS_AA_L_07_CBox2Flex(ObjInner.ConcBox2Flexure)
        m_ConcBox2FlexureRating = New wBDRS_AA_L_07_CBox2FlexRt(ObjInner.ConcBox2FlexureRating)
        m_ConcBox2MinBarRating = New wBDRS_AA_L_07_CBox2MinBarRt(ObjInner.ConcBox2MinBarRating)
        m_ConcBox2Shear = New wBDRS_AA_L_07_CBox2Shear(ObjInner.ConcBox2Shear)
        m_ConcBox2ShearRating = New wBDRS_AA_L_07_CBox2ShearRt(ObjInner.ConcBox2ShearRating)
        m_ConcBox2Stress = New wBDRS_AA_L_07_CBox2Stress(ObjInner.ConcBox2Stress)
        m_PrecastCompFlexure = New wBDRS_AA_L_07_PCCompFlex(ObjInner.PrecastCompFlexure)
        m_PrecastCompFlexureRating = New wBDRS_AA_L_07_PCCFlexRt(ObjInner.PrecastCompFlexureRating)
        m_PrecastCompMinBarRating = New wBDRS_AA_L_07_PCCMinBarRt(ObjInner.PrecastCompMinBarRating)
        m_PrecastCompShear = New wBDRS_AA_L_07_PCCompShear(ObjInner.PrecastCompShear)
        m_PrecastCompShearRating = New wBDRS_AA_L_07_PCCShearRt(ObjInner.PrecastCompShearRating)
        m_PrecastCompStress = New wBDRS_AA_L_07_PCCompStress(ObjInner.PrecastCompStress)
        m_SteelICompConstruct = New wBDRS_AA_L_07_SICompConstr(ObjInner.SteelICompConstruct)
        m_SteelICompConstructNonStgd = New wBDRS_AA_L_07_SICompConstNS(ObjInner.SteelICompConstructNonStgd)
        m_SteelICompFatigue = New wBDRS_AA_L_07_SICompFatig(ObjInner.SteelICompFatigue)
        m_SteelICompService = New wBDRS_AA_L_07_SICompServ(ObjInner.SteelICompService)
        m_SteelICompServiceRating = New wBDRS_AA_L_07_SICompServRt(ObjInner.SteelICompServiceRating)
        m_SteelICompStrength = New wBDRS_AA_L_07_SICompStr(ObjInner.SteelICompStrength)
        m_SteelICompStrengthRating = New wBDRS_AA_L_07_SICompStrRt(ObjInner.SteelICompStrengthRating)
        m_SteelINonCompServiceRating = New wBDRS_AA_L_07_SINCompServRt(ObjInner.SteelINonCompServiceRating)
        m_SteelINonCompStrengthRating = New wBDRS_AA_L_07_SINCompStrRt(ObjInner.SteelINonCompStrengthRating)
        m_SteelUCompConstruct = New wBDRS_AA_L_07_SUCompConstr(ObjInner.SteelUCompConstruct)
        m_SteelUCompConstructNonStgd = New wBDRS_AA_L_07_SUCompConstNS(ObjInner.SteelUCompConstructNonStgd)
        m_SteelUCompService = New wBDRS_AA_L_07_SUCompServ(ObjInner.SteelUCompService)
        m_SteelUCompStrength = New wBDRS_AA_L_07_SUCompStr(ObjInner.SteelUCompStrength)
    End Sub
    ''' <summary>
    ''' Starting from New wBridgeDesignRequest("c"), the name reaches the base, the superstructure
    ''' wrapper, its seven code wrappers and, through this constructor, 32 check wrappers more, all
    ''' given the same string.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.new(channelName)
        m_ConcBoxFlexure = New wBDRS_AA_L_07_CBoxFlex(channelName)
        m_ConcBoxFlexureRating = New wBDRS_AA_L_07_CBoxFlexRt(channelName)
        m_ConcBoxMinBarRating = New wBDRS_AA_L_07_CBoxMinBarRt(channelName)
        m_ConcBoxPrincipal = New wBDRS_AA_L_07_CBoxPrin(channelName)
        m_ConcBoxShear = New wBDRS_AA_L_07_CBoxShear(channelName)
        m_ConcBoxShearRating = New wBDRS_AA_L_07_CBoxShearRt(channelName)
        m_ConcBoxStress = New wBDRS_AA_L_07_CBoxStress(channelName)
        m_ConcBox2Flexure = New wBDRS_AA_L_07_CBox2Flex(channelName)
        m_ConcBox2FlexureRating = New wBDRS_AA_L_07_CBox2FlexRt(channelName)
        m_ConcBox2MinBarRating = New wBDRS_AA_L_07_CBox2MinBarRt(channelName)
        m_ConcBox2Shear = New wBDRS_AA_L_07_CBox2Shear(channelName)
        m_ConcBox2ShearRating = New wBDRS_AA_L_07_CBox2ShearRt(channelName)
        m_ConcBox2Stress = New wBDRS_AA_L_07_CBox2Stress(channelName)
        m_PrecastCompFlexure = New wBDRS_AA_L_07_PCCompFlex(channelName)
        m_PrecastCompFlexureRating = New wBDRS_AA_L_07_PCCFlexRt(channelName)
        m_PrecastCompMinBarRating = New wBDRS_AA_L_07_PCCMinBarRt(channelName)
        m_PrecastCompShear = New wBDRS_AA_L_07_PCCompShear(channelName)
        m_PrecastCompShearRating = New wBDRS_AA_L_07_PCCShearRt(channelName)
        m_PrecastCompStress = New wBDRS_AA_L_07_PCCompStress(channelName)
        m_SteelICompConstruct = New wBDRS_AA_L_07_SICompConstr(channelName)
        m_SteelICompConstructNonStgd = New wBDRS_AA_L_07_SICompConstNS(channelName)
        m_SteelICompFatigue = New wBDRS_AA_L_07_SICompFatig(channelName)
        m_SteelICompService = New wBDRS_AA_L_07_SICompServ(channelName)
        m_SteelICompServiceRating = New wBDRS_AA_L_07_SICompServRt(channelName)
        m_SteelICompStrength = New wBDRS_AA_L_07_SICompStr(channelName)
        m_SteelICompStrengthRating = New wBDRS_AA_L_07_SICompStrRt(channelName)
        m_SteelINonCompServiceRating = New wBDRS_AA_L_07_SINCompServRt(channelName)
        m_SteelINonCompStrengthRating = New wBDRS_AA_L_07_SINCompStrRt(channelName)
        m_SteelUCompConstruct = New wBDRS_AA_L_07_SUCompConstr(channelName)
        m_SteelUCompConstructNonStgd = New wBDRS_AA_L_07_SUCompConstNS(channelName)
        m_SteelUCompService = New wBDRS_AA_L_07_SUCompServ(channelName)
        m_SteelUCompStrength = New wBDRS_AA_L_07_SUCompStr(channelName)
    End Sub
End Class
''' <summary>
''' A smaller counterpart with four concrete box check wrappers and a check type pair. It has the
''' same two construction paths and the same ReadOnly exposure.
''' </summary>
friend Class wBDRS_AASHTO_STD_2002 : Inherits wrapper.cWrapper(Of cBDRS_AASHTO_STD_2002) : Implements cBDRS_AASHTO_STD_2002
    Private m_ConcBoxFlexure As wBDRS_AA_S_02_CBoxFlex
    Private ReadOnly Property ConcBoxFlexure As cBDRS_AA_S_02_CBoxFlex Implements cBDRS_AASHTO_STD_2002.ConcBoxFlexure
        Get
            Return m_ConcBoxFlexure
        End Get
    End Property
    Private m_ConcBoxPrincipal As wBDRS_AA_S_02_CBoxPrin
    Private ReadOnly Property ConcBoxPrincipal As cBDRS_AA_S_02_CBoxPrin Implements cBDRS_AASHTO_STD_2002.ConcBoxPrincipal
        Get
            Return m_ConcBoxPrincipal
        End Get
    End Property
    Private m_ConcBoxShear As wBDRS_AA_S_02_CBoxShear
    Private ReadOnly Property ConcBoxShear As cBDRS_AA_S_02_CBoxShear Implements cBDRS_AASHTO_STD_2002.ConcBoxShear
        Get
            Return m_ConcBoxShear
        End Get
    End Property
    Private m_ConcBoxStress As wBDRS_AA_S_02_CBoxStress
    Private ReadOnly Property ConcBoxStress As cBDRS_AA_S_02_CBoxStress Implements cBDRS_AASHTO_STD_2002.ConcBoxStress
        Get
            Return m_ConcBoxStress
        End Get
    End Property
    ''' <summary>
    ''' CheckType is a ByRef output; SetCheckType below takes it ByVal for the same RequestName.
    ''' </summary>
    Private Function GetCheckType(RequestName As String, ByRef CheckType As Integer) As Integer Implements cBDRS_AASHTO_STD_2002.GetCheckType
        Return ObjInner.GetCheckType(RequestName, CheckType)
    End Function
    Private Function SetCheckType(RequestName As String, CheckType As Integer) As Integer Implements cBDRS_AASHTO_STD_2002.SetCheckType
        Return ObjInner.SetCheckType(RequestName, CheckType)
    End Function
    ''' <summary>
    ''' Makes four late-bound reads here, again from the objInner parameter, each wrapped straight
    ''' away, so a failing read stops construction before the remaining wrappers exist.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.new(objInner)
        m_ConcBoxFlexure = New wBDRS_AA_S_02_CBoxFlex(ObjInner.ConcBoxFlexure)
        m_ConcBoxPrincipal = New wBDRS_AA_S_02_CBoxPrin(ObjInner.ConcBoxPrincipal)
        m_ConcBoxShear = New wBDRS_AA_S_02_CBoxShear(ObjInner.ConcBoxShear)
        m_ConcBoxStress = New wBDRS_AA_S_02_CBoxStress(ObjInner.ConcBoxStress)
    End Sub
    ''' <summary>
    ''' Each of the four check wrappers gets the same channelName as the base.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.new(channelName)
        m_ConcBoxFlexure = New wBDRS_AA_S_02_CBoxFlex(channelName)
        m_ConcBoxPrincipal = New wBDRS_AA_S_02_CBoxPrin(channelName)
        m_ConcBoxShear = New wBDRS_AA_S_02_CBoxShear(channelName)
        m_ConcBoxStress = New wBDRS_AA_S_02_CBoxStress(channelName)
    End Sub
End Class
#End If
