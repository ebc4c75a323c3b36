' Stands in for the main program's data types (CSIMDIForm): the load case and other types that its
' dialogs (017_SAP2000UI) name. The program knows each case type under several spellings; every
' spelling is one name of the same value (the CASE_ names are those of the copy that stood in
' 017's SAPData).
Public Class cEnumerations

    Public Enum eLoadCaseType
        LinearStatic = 1
        NonLinearStatic = 2
        [Modal] = 3
        ModalEigen = 4
        ModalRitz = 5
        Response_Spectrum = 6
        LinearModHistory = 7
        NLModHistory = 8
        LinearDirectHistory = 9
        NLDirectHistory = 10
        MovingLoad = 11
        Buckling = 12
        SteadyState = 13
        PowerSpectralDensity = 14
        LinearMultiStepStatic = 15
        NLMultiStepStatic = 16
        StagedConstruction = 17
        Hyperstatic = 18
        ExternalResults = 19
        Model_Initial_Conditions = 20
        Settlement = 21
        eCaseType_CABLE = 22
        eCaseType_EnergyCalculation = 23
        eCaseType_Watcher = 24
        graph = 25
        Send_To_Interactive_DB = 26
        LINEAR_STATIC = LinearStatic
        LinearStaticCaseType = LinearStatic
        [Static] = LinearStatic
        eCaseType_LinearStatic = LinearStatic
        LOAD_LINEAR = LinearStatic
        eCaseType_Linear = LinearStatic
        staticModel = LinearStatic
        eCaseType_StaticLinMod = LinearStatic
        NONLINEAR_STATIC = NonLinearStatic
        NonLinearStaticCaseType = NonLinearStatic
        NLStatic = NonLinearStatic
        eCaseType_NonLinearStatic = NonLinearStatic
        Pushover = NonLinearStatic
        eCaseType_NonLinearStaticMod = NonLinearStatic
        ModalCaseType = Modal
        LinearModal = Modal
        eCaseType_Modal = Modal
        Modal_Eigen = ModalEigen
        LINEAR_EIGEN = ModalEigen
        Modal_Ritz = ModalRitz
        RitzVector = ModalRitz
        LinearResponseSpectrum = Response_Spectrum
        LinearSpectralModal = Response_Spectrum
        Modal_Spectrum = Response_Spectrum
        SpectralResponseCaseType = Response_Spectrum
        eCaseType_Response_Spectrum = Response_Spectrum
        eCaseType_LinearGMRS = Response_Spectrum
        LinearModHistCaseType = LinearModHistory
        Modal_History = LinearModHistory
        LinearTimeHistory = LinearModHistory
        Time_History_Transient = LinearModHistory
        NonLinearModHistCaseType = NLModHistory
        NonLinearModalTimeHistory = NLModHistory
        NonLinear_Modal_History = NLModHistory
        FNA = NLModHistory
        Direct_Integration_History = LinearDirectHistory
        LINEAR_DIRECT_INTEGRATION_TIME_HISTORY = LinearDirectHistory
        DirectHistoryCaseType = LinearDirectHistory
        linearDynamic = LinearDirectHistory
        NonLinearDirectHistoryCaseType = NLDirectHistory
        NonLinearDirectIntegrationTimeHistory = NLDirectHistory
        NonLinear_Direct_Integration_History = NLDirectHistory
        NONLINEAR_DIRECT_INTEGRATION_TIME_HISTORY = NLDirectHistory
        NonlinearLinearTimeHistory = NLDirectHistory
        NonlinearTimeHistory = NLDirectHistory
        nonlinearDynamic = NLDirectHistory
        eCaseType_NonLinearGeneral = NLDirectHistory
        Moving = MovingLoad
        MovingLoadCaseType = MovingLoad
        Moving_Load = MovingLoad
        LinearMovingLoad = MovingLoad
        BridgeMovingLoad = MovingLoad
        BucklingCaseType = Buckling
        eCaseType_Buckling = Buckling
        NonLinearBuckling = Buckling
        NONLINEAR_EIGEN = Buckling
        SteadyStateCaseType = SteadyState
        Steady_State = SteadyState
        LinearSteadyState = SteadyState
        Modal_Steady_State = SteadyState
        Freq_Response = SteadyState
        harmonic = SteadyState
        Time_History_Periodic = SteadyState
        PowerSpectralDensityCaseType = PowerSpectralDensity
        Power_Spectral_Density = PowerSpectralDensity
        power = PowerSpectralDensity
        Random_Response = PowerSpectralDensity
        eCaseType_PSDRandomVibration = PowerSpectralDensity
        LinearMultiStepStaticCaseType = LinearMultiStepStatic
        LINEAR_STATIC_MULTISTEP = LinearMultiStepStatic
        Static_MultiStep = LinearMultiStepStatic
        LinearMultiValue = LinearMultiStepStatic
        NonLinearMultiStepStaticCaseType = NLMultiStepStatic
        NONLINEAR_STATIC_MULTISTEP = NLMultiStepStatic
        NONLINEAR_STATIC_MULTISTEP_OBSOLETE = NLMultiStepStatic
        StagedConstructionCaseType = StagedConstruction
        Staged_Construction = StagedConstruction
        Nonlinear_Staged_Construction = StagedConstruction
        NonLinearStaticStaged = StagedConstruction
        Linear_Staged_Construction = StagedConstruction
        eCaseType_Staged = StagedConstruction
        HYPERSTATIC_MULTISTEP = Hyperstatic
        hyperstaticNonlinear = Hyperstatic
        HYPERDYNAMIC = Hyperstatic
        HYPERDYNAMIC_MULTISTEP = Hyperstatic
        CASE_LINEAR_STATIC = LinearStatic
        CASE_NONLINEAR_STATIC = NonLinearStatic
        CASE_MODAL = Modal
        CASE_RESPONSE_SPECTRUM = Response_Spectrum
        CASE_LINEAR_HISTORY = LinearModHistory
        CASE_NONLINEAR_HISTORY = NLModHistory
        CASE_LINEAR_DYNAMIC = LinearDirectHistory
        CASE_NONLINEAR_DYNAMIC = NLDirectHistory
        CASE_MOVING_LOAD = MovingLoad
        CASE_BUCKLING = Buckling
        CASE_STEADY_STATE = SteadyState
        CASE_POWER_SPECTRAL_DENSITY = PowerSpectralDensity
        CASE_LINEAR_STATIC_MULTISTEP = LinearMultiStepStatic
        CASE_HYPERSTATIC = Hyperstatic
        CASE_EXTERNAL_RESULTS = ExternalResults
        CASE_NONLINEAR_STATIC_STAGED = StagedConstruction
        CASE_NONLINEAR_STATIC_MULTISTEP = NLMultiStepStatic
    End Enum

    Public Enum eLoadPatternType
        Prestress = 1
        eLPTYPE_PRESTRESS = Prestress
        TRANSFER_DL = 2
    End Enum

    ''' <summary>
    ''' Whether a response name is an analysis case or a combination.
    ''' </summary>
    Public Enum eCaseOrCombo
        IsCase = 0
    End Enum

    Public Enum eShellType
        Plane = 1
    End Enum

    Public Enum eSectionType
        PrecastBox = 1
    End Enum

    ''' <summary>
    ''' A design request whose results are all available.
    ''' </summary>
    Public Const Results_AllOK As Integer = 1
    ''' <summary>
    ''' The design request type of member rating.
    ''' </summary>
    Public Const design_CN_176_2003 As Integer = 1

End Class
