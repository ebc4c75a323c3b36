''' <summary>
''' Fronts the load-case API of an inner object. Name-keyed calls (count, list, rename, delete, type
''' queries, design type and action, schedule name) go straight to ObjInner and return its integer
''' result. Each analysis type is exposed as a read-only property that returns a sub-wrapper. The
''' seventeen sub-wrappers are built once in the constructor, either from the inner object's
''' matching members or from the same channel name, and the properties then hand out those same
''' instances on every read. Because every member is a Private interface implementation, callers use
''' them only through a cLoadCases reference.
''' </summary>
Friend Class wLoadCases
    Inherits cWrapper(Of cLoadCases)
    Implements cLoadCases

    ''' <summary>
    ''' One field per analysis type, each set in both constructors to a newly created wrapper, so
    ''' after construction each field holds an object.
    ''' </summary>
    Private m_Buckling As wCaseBuckling
    Private m_DirHistLinear As wCaseDirectHistoryLinear
    Private m_DirHistNonlinear As wCaseDirectHistoryNonlinear
    Private m_HyperStatic As wCaseHyperStatic
    Private m_ModalEigen As wCaseModalEigen
    Private m_ModalRitz As wCaseModalRitz
    Private m_ModHistLinear As wCaseModalHistoryLinear
    Private m_ModHistNonlinear As wCaseModalHistoryNonlinear
    Private m_ResponseSpectrum As wCaseResponseSpectrum
    Private m_StaticLinear As wCaseStaticLinear
    Private m_StaticNonlinear As wCaseStaticNonlinear
    Private m_StaticNonlinearStaged As wCaseStaticNonlinearStaged
    Private m_ExternalResults As wCaseExternalResults
    Private m_Moving As wCaseMovingLoad
    Private m_PSD As wCasePowerSpectralDensity
    Private m_StaticLinearMultistep As wCaseStaticLinearMultistep
    Private m_SteadyState As wCaseSteadyState

    ''' <summary>
    ''' Returns the stored wrapper rather than building a new one, so repeated reads give the same
    ''' instance.
    ''' </summary>
    Private ReadOnly Property Buckling As cCaseBuckling Implements cLoadCases.Buckling
        Get
            Return m_Buckling
        End Get
    End Property

    ''' <summary>
    ''' The rename itself is done by the inner object; the wrapper returns its result without
    ''' checking whether NewName is already taken.
    ''' </summary>
    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cLoadCases.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' The default is the enum value zero, passed on as-is; the wrapper gives it no meaning of its
    ''' own. Because this member is reached through cLoadCases, callers get the default declared on
    ''' that interface, since VB fills omitted optional arguments at the call site from the type
    ''' being called through.
    ''' </summary>
    Private Function Count(Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer Implements cLoadCases.Count
        Return ObjInner.Count(CaseType)
    End Function

    Private Function Delete(Name As String) As Integer Implements cLoadCases.Delete
        Return ObjInner.Delete(Name)
    End Function

    Private ReadOnly Property DirHistLinear As cCaseDirectHistoryLinear Implements cLoadCases.DirHistLinear
        Get
            Return m_DirHistLinear
        End Get
    End Property

    Private ReadOnly Property DirHistNonlinear As cCaseDirectHistoryNonlinear Implements cLoadCases.DirHistNonlinear
        Get
            Return m_DirHistNonlinear
        End Get
    End Property

    ''' <summary>
    ''' NumberNames and MyName are filled by the inner call; CaseType follows the same default rule
    ''' as in Count.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer Implements cLoadCases.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, CaseType)
    End Function

    ''' <summary>
    ''' Wider form of GetTypeOAPI: besides case type and subtype, it returns the design type, its
    ''' option and Auto, all written through ByRef.
    ''' </summary>
    Private Function GetTypeOAPI_1(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer Implements cLoadCases.GetTypeOAPI_1
        Return ObjInner.GetTypeOAPI_1(Name, CaseType, SubType, DesignType, DesignTypeOption, Auto)
    End Function

    Private ReadOnly Property HyperStatic As cCaseHyperStatic Implements cLoadCases.HyperStatic
        Get
            Return m_HyperStatic
        End Get
    End Property

    Private ReadOnly Property ModalEigen As cCaseModalEigen Implements cLoadCases.ModalEigen
        Get
            Return m_ModalEigen
        End Get
    End Property

    Private ReadOnly Property ModalRitz As cCaseModalRitz Implements cLoadCases.ModalRitz
        Get
            Return m_ModalRitz
        End Get
    End Property

    Private ReadOnly Property ModHistLinear As cCaseModalHistoryLinear Implements cLoadCases.ModHistLinear
        Get
            Return m_ModHistLinear
        End Get
    End Property

    Private ReadOnly Property ModHistNonlinear As cCaseModalHistoryNonlinear Implements cLoadCases.ModHistNonlinear
        Get
            Return m_ModHistNonlinear
        End Get
    End Property

    Private ReadOnly Property ResponseSpectrum As cCaseResponseSpectrum Implements cLoadCases.ResponseSpectrum
        Get
            Return m_ResponseSpectrum
        End Get
    End Property

    ''' <summary>
    ''' DesignType defaults to Dead here, but as with Count, callers who omit it get the interface's
    ''' own default, so keep the two declarations in step.
    ''' </summary>
    Private Function SetDesignType(Name As String, DesignTypeOption As Integer, Optional DesignType As eLoadPatternType = eLoadPatternType.Dead) As Integer Implements cLoadCases.SetDesignType
        Return ObjInner.SetDesignType(Name, DesignTypeOption, DesignType)
    End Function

    Private ReadOnly Property StaticLinear As cCaseStaticLinear Implements cLoadCases.StaticLinear
        Get
            Return m_StaticLinear
        End Get
    End Property

    Private ReadOnly Property StaticNonlinear As cCaseStaticNonlinear Implements cLoadCases.StaticNonlinear
        Get
            Return m_StaticNonlinear
        End Get
    End Property

    Private ReadOnly Property StaticNonlinearStaged As cCaseStaticNonlinearStaged Implements cLoadCases.StaticNonlinearStaged
        Get
            Return m_StaticNonlinearStaged
        End Get
    End Property

    ''' <summary>
    ''' Narrower form of GetTypeOAPI_1 that returns only the case type and subtype.
    ''' </summary>
    Private Function GetTypeOAPI(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer) As Integer Implements cLoadCases.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, CaseType, SubType)
    End Function

    Private ReadOnly Property ExternalResults As cCaseExternalResults Implements cLoadCases.ExternalResults
        Get
            Return m_ExternalResults
        End Get
    End Property

    ''' <summary>
    ''' DesignActionOption and DesignAction both come back through ByRef from the inner call.
    ''' </summary>
    Private Function GetDesignAction(Name As String, ByRef DesignActionOption As Integer, ByRef DesignAction As eDesignActionType) As Integer Implements cLoadCases.GetDesignAction
        Return ObjInner.GetDesignAction(Name, DesignActionOption, DesignAction)
    End Function

    Private ReadOnly Property Moving As cCaseMovingLoad Implements cLoadCases.Moving
        Get
            Return m_Moving
        End Get
    End Property

    Private ReadOnly Property PSD As cCasePowerSpectralDensity Implements cLoadCases.PSD
        Get
            Return m_PSD
        End Get
    End Property

    ''' <summary>
    ''' Follows the same default rule as SetDesignType, with LongTermComposite as the value declared
    ''' here.
    ''' </summary>
    Private Function SetDesignAction(Name As String, DesignActionOption As Integer, Optional DesignAction As eDesignActionType = eDesignActionType.LongTermComposite) As Integer Implements cLoadCases.SetDesignAction
        Return ObjInner.SetDesignAction(Name, DesignActionOption, DesignAction)
    End Function

    Private ReadOnly Property StaticLinearMultistep As cCaseStaticLinearMultistep Implements cLoadCases.StaticLinearMultistep
        Get
            Return m_StaticLinearMultistep
        End Get
    End Property

    Private ReadOnly Property SteadyState As cCaseSteadyState Implements cLoadCases.SteadyState
        Get
            Return m_SteadyState
        End Get
    End Property

    ''' <summary>
    ''' Reads the schedule name tied to a load case. It and SetScheduleName below are keyed by
    ''' LoadName rather than Name.
    ''' </summary>
    Private Function GetScheduleName(LoadName As String, ByRef ScheduleName As String) As Integer Implements cLoadCases.GetScheduleName
        Return ObjInner.GetScheduleName(LoadName, ScheduleName)
    End Function

    ''' <summary>
    ''' Setter counterpart of GetScheduleName; the wrapper checks neither name before forwarding.
    ''' </summary>
    Private Function SetScheduleName(LoadName As String, ScheduleName As String) As Integer Implements cLoadCases.SetScheduleName
        Return ObjInner.SetScheduleName(LoadName, ScheduleName)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
        ' Inside this constructor, ObjInner names the objInner parameter, because VB is
        ' case-insensitive and a parameter hides the inherited member. Each sub-object is
        ' therefore read late-bound from the raw Object passed in. Renaming the parameter would
        ' switch these reads to the base member.
        m_Buckling = New wCaseBuckling(ObjInner.Buckling)
        m_DirHistLinear = New wCaseDirectHistoryLinear(ObjInner.DirHistLinear)
        m_DirHistNonlinear = New wCaseDirectHistoryNonlinear(ObjInner.DirHistNonlinear)
        m_HyperStatic = New wCaseHyperStatic(ObjInner.HyperStatic)
        m_ModalEigen = New wCaseModalEigen(ObjInner.ModalEigen)
        m_ModalRitz = New wCaseModalRitz(ObjInner.ModalRitz)
        m_ModHistLinear = New wCaseModalHistoryLinear(ObjInner.ModHistLinear)
        m_ModHistNonlinear = New wCaseModalHistoryNonlinear(ObjInner.ModHistNonlinear)
        m_ResponseSpectrum = New wCaseResponseSpectrum(ObjInner.ResponseSpectrum)
        m_StaticLinear = New wCaseStaticLinear(ObjInner.StaticLinear)
        m_StaticNonlinear = New wCaseStaticNonlinear(ObjInner.StaticNonlinear)
        m_StaticNonlinearStaged = New wCaseStaticNonlinearStaged(ObjInner.StaticNonlinearStaged)
        m_ExternalResults = New wCaseExternalResults(ObjInner.ExternalResults)
        m_Moving = New wCaseMovingLoad(ObjInner.Moving)
        m_PSD = New wCasePowerSpectralDensity(ObjInner.PSD)
        m_StaticLinearMultistep = New wCaseStaticLinearMultistep(ObjInner.StaticLinearMultistep)
        ' SteadyState gets a wCaseSteadyState, which forwards its own calls in the same way.
        m_SteadyState = New wCaseSteadyState(ObjInner.SteadyState)
    End Sub

    ''' <summary>
    ''' Builds every sub-wrapper from the same channelName instead of from inner members, so all
    ''' seventeen share it.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
        m_Buckling = New wCaseBuckling(channelName)
        m_DirHistLinear = New wCaseDirectHistoryLinear(channelName)
        m_DirHistNonlinear = New wCaseDirectHistoryNonlinear(channelName)
        m_HyperStatic = New wCaseHyperStatic(channelName)
        m_ModalEigen = New wCaseModalEigen(channelName)
        m_ModalRitz = New wCaseModalRitz(channelName)
        m_ModHistLinear = New wCaseModalHistoryLinear(channelName)
        m_ModHistNonlinear = New wCaseModalHistoryNonlinear(channelName)
        m_ResponseSpectrum = New wCaseResponseSpectrum(channelName)
        m_StaticLinear = New wCaseStaticLinear(channelName)
        m_StaticNonlinear = New wCaseStaticNonlinear(channelName)
        m_StaticNonlinearStaged = New wCaseStaticNonlinearStaged(channelName)
        m_ExternalResults = New wCaseExternalResults(channelName)
        m_Moving = New wCaseMovingLoad(channelName)
        m_PSD = New wCasePowerSpectralDensity(channelName)
        m_StaticLinearMultistep = New wCaseStaticLinearMultistep(channelName)
        m_SteadyState = New wCaseSteadyState(channelName)
    End Sub
End Class
