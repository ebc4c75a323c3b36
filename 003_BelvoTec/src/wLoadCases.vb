''' <summary>
''' Presents the cLoadCases interface over an inner object. The plain methods forward their
''' arguments in order to the same-named member of ObjInner and return its Integer result unchanged,
''' and their ByRef parameters carry the inner outputs back. Each case-type property instead returns
''' a wrapper object. On first read it passes SafeProp a lambda that selects the matching child of
''' cLoadCases, wraps what SafeProp returns and stores it in a private field. Later reads return
''' that stored wrapper. These cached fields are the only state the class adds to its base.
''' </summary>
Friend Class wLoadCases
    Inherits cWrapper(Of cLoadCases)
    Implements cLoadCases

    ''' <summary>
    ''' ObjInner and OAPIVersionNumberGUI, used throughout the class, both come from the cWrapper
    ''' base that this constructor fills.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
    ''' <summary>
    ''' Stays Nothing until Buckling is first read. After that it holds the single wrapper returned
    ''' for the rest of this object's life, because nothing here resets it.
    ''' </summary>
    Private m_Buckling As wCaseBuckling
    Private ReadOnly Property cLoadCases_Buckling As cCaseBuckling Implements cLoadCases.Buckling
        Get
            ' Trace: the first read finds the field Nothing, calls SafeProp once and builds a
            ' wCaseBuckling. A second read skips both steps and returns the same instance, so the
            ' inner Buckling is not fetched again.
            If m_Buckling Is Nothing Then
                ' SafeProp receives a selector rather than the child itself. Its result becomes
                ' the new wrapper's inner object, and this wrapper's version number is passed
                ' along with it.
                m_Buckling = New wCaseBuckling(SafeProp(Function(t As cLoadCases) t.Buckling), Me.OAPIVersionNumberGUI)
            End If
            Return m_Buckling
        End Get
    End Property
    ''' <summary>
    ''' Only the inner object renames anything, so whether a clash with an existing name fails is
    ''' decided by its return code.
    ''' </summary>
    Private Function cLoadCases_ChangeName(Name As String, NewName As String) As Integer Implements cLoadCases.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    ''' <summary>
    ''' The member is Private and reachable only through cLoadCases, so the optional default that
    ''' applies to callers is the one declared on the interface. The enum value 0 given here is just
    ''' passed through as CaseType.
    ''' </summary>
    Private Function cLoadCases_Count(Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer Implements cLoadCases.Count
        Return ObjInner.Count(CaseType)
    End Function
    Private Function cLoadCases_Delete(Name As String) As Integer Implements cLoadCases.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' Same lazy, cached pattern as the Buckling wrapper: one wCaseDirectHistoryLinear per
    ''' wLoadCases, created on first access.
    ''' </summary>
    Private m_DirHistLinear As wCaseDirectHistoryLinear
    Private ReadOnly Property cLoadCases_DirHistLinear As cCaseDirectHistoryLinear Implements cLoadCases.DirHistLinear
        Get
            If m_DirHistLinear Is Nothing Then
                m_DirHistLinear = New wCaseDirectHistoryLinear(SafeProp(Function(t As cLoadCases) t.DirHistLinear), Me.OAPIVersionNumberGUI)
            End If
            Return m_DirHistLinear
        End Get
    End Property
    Private m_DirHistNonlinear As wCaseDirectHistoryNonlinear
    Private ReadOnly Property cLoadCases_DirHistNonlinear As cCaseDirectHistoryNonlinear Implements cLoadCases.DirHistNonlinear
        Get
            If m_DirHistNonlinear Is Nothing Then
                m_DirHistNonlinear = New wCaseDirectHistoryNonlinear(SafeProp(Function(t As cLoadCases) t.DirHistNonlinear), Me.OAPIVersionNumberGUI)
            End If
            Return m_DirHistNonlinear
        End Get
    End Property
    ''' <summary>
    ''' NumberNames and MyName are ByRef, so the count and array the inner GetNameList produces
    ''' reach the caller; CaseType filters as the inner member defines.
    ''' </summary>
    Private Function cLoadCases_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer Implements cLoadCases.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, CaseType)
    End Function
    ''' <summary>
    ''' Returns five values through ByRef parameters. GetTypeOAPI further down returns only CaseType
    ''' and SubType, and GetTypeOAPI_2 has this same signature but calls the inner GetTypeOAPI_2.
    ''' </summary>
    Private Function cLoadCases_GetTypeOAPI_1(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer Implements cLoadCases.GetTypeOAPI_1
        Return ObjInner.GetTypeOAPI_1(Name, CaseType, SubType, DesignType, DesignTypeOption, Auto)
    End Function
    ''' <summary>
    ''' Built with the version number, as are the wrappers for Buckling, both direct-history cases,
    ''' ModalEigen, ModalRitz, both modal-history cases and ExternalResults.
    ''' </summary>
    Private m_HyperStatic As wCaseHyperStatic
    Private ReadOnly Property cLoadCases_HyperStatic As cCaseHyperStatic Implements cLoadCases.HyperStatic
        Get
            If m_HyperStatic Is Nothing Then
                m_HyperStatic = New wCaseHyperStatic(SafeProp(Function(t As cLoadCases) t.HyperStatic), Me.OAPIVersionNumberGUI)
            End If
            Return m_HyperStatic
        End Get
    End Property
    Private m_ModalEigen As wCaseModalEigen
    Private ReadOnly Property cLoadCases_ModalEigen As cCaseModalEigen Implements cLoadCases.ModalEigen
        Get
            If m_ModalEigen Is Nothing Then
                m_ModalEigen = New wCaseModalEigen(SafeProp(Function(t As cLoadCases) t.ModalEigen), Me.OAPIVersionNumberGUI)
            End If
            Return m_ModalEigen
        End Get
    End Property
    Private m_ModalRitz As wCaseModalRitz
    Private ReadOnly Property cLoadCases_ModalRitz As cCaseModalRitz Implements cLoadCases.ModalRitz
        Get
            If m_ModalRitz Is Nothing Then
                m_ModalRitz = New wCaseModalRitz(SafeProp(Function(t As cLoadCases) t.ModalRitz), Me.OAPIVersionNumberGUI)
            End If
            Return m_ModalRitz
        End Get
    End Property
    Private m_ModHistLinear As wCaseModalHistoryLinear
    Private ReadOnly Property cLoadCases_ModHistLinear As cCaseModalHistoryLinear Implements cLoadCases.ModHistLinear
        Get
            If m_ModHistLinear Is Nothing Then
                m_ModHistLinear = New wCaseModalHistoryLinear(SafeProp(Function(t As cLoadCases) t.ModHistLinear), Me.OAPIVersionNumberGUI)
            End If
            Return m_ModHistLinear
        End Get
    End Property
    Private m_ModHistNonlinear As wCaseModalHistoryNonlinear
    Private ReadOnly Property cLoadCases_ModHistNonlinear As cCaseModalHistoryNonlinear Implements cLoadCases.ModHistNonlinear
        Get
            If m_ModHistNonlinear Is Nothing Then
                m_ModHistNonlinear = New wCaseModalHistoryNonlinear(SafeProp(Function(t As cLoadCases) t.ModHistNonlinear), Me.OAPIVersionNumberGUI)
            End If
            Return m_ModHistNonlinear
        End Get
    End Property
    ''' <summary>
    ''' From here on, the wrappers for ResponseSpectrum, StaticLinear, StaticNonlinear,
    ''' StaticNonlinearStaged, Moving, PSD, both multistep cases and SteadyState are constructed
    ''' from the SafeProp result alone, with no version argument.
    ''' </summary>
    Private m_ResponseSpectrum As wCaseResponseSpectrum
    Private ReadOnly Property cLoadCases_ResponseSpectrum As cCaseResponseSpectrum Implements cLoadCases.ResponseSpectrum
        Get
            If m_ResponseSpectrum Is Nothing Then
                ' The caching still holds for these wrappers: SafeProp runs only while the field
                ' is Nothing.
                m_ResponseSpectrum = New wCaseResponseSpectrum(SafeProp(Function(t As cLoadCases) t.ResponseSpectrum))
            End If
            Return m_ResponseSpectrum
        End Get
    End Property
    ''' <summary>
    ''' As with Count, callers come in through the interface, so the interface's default for
    ''' DesignType is the one that takes effect; eLoadPatternType.Dead here is only this
    ''' declaration's default.
    ''' </summary>
    Private Function cLoadCases_SetDesignType(Name As String, DesignTypeOption As Integer, Optional DesignType As eLoadPatternType = eLoadPatternType.Dead) As Integer Implements cLoadCases.SetDesignType
        Return ObjInner.SetDesignType(Name, DesignTypeOption, DesignType)
    End Function
    Private m_StaticLinear As wCaseStaticLinear
    Private ReadOnly Property cLoadCases_StaticLinear As cCaseStaticLinear Implements cLoadCases.StaticLinear
        Get
            If m_StaticLinear Is Nothing Then
                m_StaticLinear = New wCaseStaticLinear(SafeProp(Function(t As cLoadCases) t.StaticLinear))
            End If
            Return m_StaticLinear
        End Get
    End Property
    Private m_StaticNonlinear As wCaseStaticNonlinear
    Private ReadOnly Property cLoadCases_StaticNonlinear As cCaseStaticNonlinear Implements cLoadCases.StaticNonlinear
        Get
            If m_StaticNonlinear Is Nothing Then
                m_StaticNonlinear = New wCaseStaticNonlinear(SafeProp(Function(t As cLoadCases) t.StaticNonlinear))
            End If
            Return m_StaticNonlinear
        End Get
    End Property
    Private m_StaticNonlinearStaged As wCaseStaticNonlinearStaged
    Private ReadOnly Property cLoadCases_StaticNonlinearStaged As cCaseStaticNonlinearStaged Implements cLoadCases.StaticNonlinearStaged
        Get
            If m_StaticNonlinearStaged Is Nothing Then
                m_StaticNonlinearStaged = New wCaseStaticNonlinearStaged(SafeProp(Function(t As cLoadCases) t.StaticNonlinearStaged))
            End If
            Return m_StaticNonlinearStaged
        End Get
    End Property
    ''' <summary>
    ''' Narrower form of the type query, with two outputs instead of the five that GetTypeOAPI_1 and
    ''' GetTypeOAPI_2 return.
    ''' </summary>
    Private Function cLoadCases_GetTypeOAPI(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer) As Integer Implements cLoadCases.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, CaseType, SubType)
    End Function
    Private m_ExternalResults As wCaseExternalResults
    Private ReadOnly Property cLoadCases_ExternalResults As cCaseExternalResults Implements cLoadCases.ExternalResults
        Get
            If m_ExternalResults Is Nothing Then
                m_ExternalResults = New wCaseExternalResults(SafeProp(Function(t As cLoadCases) t.ExternalResults), Me.OAPIVersionNumberGUI)
            End If
            Return m_ExternalResults
        End Get
    End Property
    ''' <summary>
    ''' DesignActionOption and DesignAction are filled by the inner call through ByRef.
    ''' SetDesignAction further down takes the same pair by value.
    ''' </summary>
    Private Function cLoadCases_GetDesignAction(Name As String, ByRef DesignActionOption As Integer, ByRef DesignAction As eDesignActionType) As Integer Implements cLoadCases.GetDesignAction
        Return ObjInner.GetDesignAction(Name, DesignActionOption, DesignAction)
    End Function
    Private m_Moving As wCaseMovingLoad
    Private ReadOnly Property cLoadCases_Moving As cCaseMovingLoad Implements cLoadCases.Moving
        Get
            If m_Moving Is Nothing Then
                m_Moving = New wCaseMovingLoad(SafeProp(Function(t As cLoadCases) t.Moving))
            End If
            Return m_Moving
        End Get
    End Property
    Private m_PSD As wCasePowerSpectralDensity
    Private ReadOnly Property cLoadCases_PSD As cCasePowerSpectralDensity Implements cLoadCases.PSD
        Get
            If m_PSD Is Nothing Then
                m_PSD = New wCasePowerSpectralDensity(SafeProp(Function(t As cLoadCases) t.PSD))
            End If
            Return m_PSD
        End Get
    End Property
    ''' <summary>
    ''' The DesignAction default declared here is eDesignActionType.LongTermComposite, but callers
    ''' reaching this through cLoadCases get the interface's default.
    ''' </summary>
    Private Function cLoadCases_SetDesignAction(Name As String, DesignActionOption As Integer, Optional DesignAction As eDesignActionType = eDesignActionType.LongTermComposite) As Integer Implements cLoadCases.SetDesignAction
        Return ObjInner.SetDesignAction(Name, DesignActionOption, DesignAction)
    End Function
    Private m_StaticLinearMultistep As wCaseStaticLinearMultistep
    Private ReadOnly Property cLoadCases_StaticLinearMultistep As cCaseStaticLinearMultistep Implements cLoadCases.StaticLinearMultistep
        Get
            If m_StaticLinearMultistep Is Nothing Then
                m_StaticLinearMultistep = New wCaseStaticLinearMultistep(SafeProp(Function(t As cLoadCases) t.StaticLinearMultistep))
            End If
            Return m_StaticLinearMultistep
        End Get
    End Property
    Private m_StaticNonlinearMultistep As wCaseStaticNonlinearMultistep
    Private ReadOnly Property cLoadCases_StaticNonlinearMultistep As cCaseStaticNonlinearMultistep Implements cLoadCases.StaticNonlinearMultistep
        Get
            If m_StaticNonlinearMultistep Is Nothing Then
                m_StaticNonlinearMultistep = New wCaseStaticNonlinearMultistep(SafeProp(Function(t As cLoadCases) t.StaticNonlinearMultistep))
            End If
            Return m_StaticNonlinearMultistep
        End Get
    End Property
    Private m_SteadyState As wCaseSteadyState
    Private ReadOnly Property cLoadCases_SteadyState As cCaseSteadyState Implements cLoadCases.SteadyState
        Get
            If m_SteadyState Is Nothing Then
                m_SteadyState = New wCaseSteadyState(SafeProp(Function(t As cLoadCases) t.SteadyState))
            End If
            Return m_SteadyState
        End Get
    End Property
    ''' <summary>
    ''' Reads the schedule linked to the named case into ScheduleName through ByRef. SetScheduleName
    ''' below is its write-side counterpart with the same argument order.
    ''' </summary>
    Private Function cLoadCases_GetScheduleName(LoadName As String, ByRef ScheduleName As String) As Integer Implements cLoadCases.GetScheduleName
        Return ObjInner.GetScheduleName(LoadName, ScheduleName)
    End Function
    Private Function cLoadCases_SetScheduleName(LoadName As String, ScheduleName As String) As Integer Implements cLoadCases.SetScheduleName
        Return ObjInner.SetScheduleName(LoadName, ScheduleName)
    End Function
    Private Function cLoadCases_GetTypeOAPI_2(Name As String, ByRef CaseType As eLoadCaseType, ByRef SubType As Integer, ByRef DesignType As eLoadPatternType, ByRef DesignTypeOption As Integer, ByRef Auto As Integer) As Integer Implements cLoadCases.GetTypeOAPI_2
        Return ObjInner.GetTypeOAPI_2(Name, CaseType, SubType, DesignType, DesignTypeOption, Auto)
    End Function
    ''' <summary>
    ''' Same signature and default as GetNameList, but it calls the inner GetNameList_1, so the two
    ''' can return different lists only if the inner members differ.
    ''' </summary>
    Private Function cLoadCases_GetNameList_1(ByRef NumberNames As Integer, ByRef MyName() As String, Optional CaseType As eLoadCaseType = CType(0, eLoadCaseType)) As Integer Implements cLoadCases.GetNameList_1
        Return ObjInner.GetNameList_1(NumberNames, MyName, CaseType)
    End Function
End Class
