Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm

Namespace SAP2000UI
Public Class DisplayJointReactionsViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection

    ''' <summary>
    ''' MyType ties the description text on the enum members below to this view model type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplayJointReactionsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' No member has the value 0. These numbers go to and come back from CallBackDefinitions, so
    ''' they must not be renumbered.
    ''' </summary>
    Public Enum eDisplayType

        <DisplayJointReactionsViewModel.cDescription("Arrows")>
        Arrows = 1

        <DisplayJointReactionsViewModel.cDescription("Tabulated")>
        Tabulated = 2

    End Enum

    Private _DisplayType As eDisplayType

#Region "Remember Values"
    'Remember these values 
    '   Static so they can be shared among all instances

    Protected Shared SavedSelectedCaseComboName As String = ""
    ''' <summary>
    ''' These initial values must match the defaults written by ResetFormToDefaultValues; otherwise
    ''' a first open and a reset to defaults would show different settings.
    ''' </summary>
    Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
    Protected Shared SavedPhaseAngle As Double = 0
    Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps
    Protected Shared SavedStepNumber As Integer = 1
    Protected Shared SavedModeNumber As Integer = 1
    Protected Shared SavedTimeStep As Double = 0
    Protected Shared SavedFrequency As Double = 0
    Protected Shared SavedRMS As Double = 0

    ''' <summary>
    ''' Shared like the others, so every instance of this form opens with the last applied display
    ''' type. Only SaveSharedData writes it.
    ''' </summary>
    Private Shared SavedDisplayType As eDisplayType = eDisplayType.Arrows

#End Region 'Remember Values


#Region "Constructor"

    Public Sub New()
        MyBase.New()
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Only the case name, steady-state type, multi-value type and display type are copied into
    ''' fields here. The numeric values reach the base class through the GetSaved overrides below.
    ''' </summary>
    Protected Overrides Sub DoNewActions()
        'Initialize the form to the last saved state
        _SelectedCaseComboName = SavedSelectedCaseComboName
        _SteadyStateType = SavedSteadyStateType
        _MultiValueType = SavedMultiValueType
        _DisplayType = SavedDisplayType

        MyBase.DoNewActions()
    End Sub

#End Region 'Constructor

    Protected Overrides Sub CreateViewNow()
        CreateView(ViewEnum.DisplayJointReactions, Nothing)
    End Sub

    ''' <summary>
    ''' All three notifications are raised because DisplayType and the two radio button properties
    ''' read the same field; raising only one would leave the others out of date.
    ''' </summary>
    Public Property DisplayType As eDisplayType
        Get
            Return _DisplayType
        End Get
        Set(value As eDisplayType)
            _DisplayType = value
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayType))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeTabulatedSelected))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeArrowsSelected))
        End Set
    End Property

    ''' <summary>
    ''' Reads True only while the display type is Arrows; setting it makes Arrows the display type.
    ''' </summary>
    Public Property DisplayTypeArrowsSelected As Boolean
        Get
            Return _DisplayType = eDisplayType.Arrows
        End Get
        Set(value As Boolean)
            _DisplayType = eDisplayType.Arrows
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayType))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeTabulatedSelected))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeArrowsSelected))
        End Set
    End Property

    ''' <summary>
    ''' Reads True only while the display type is Tabulated; setting it makes Tabulated the display
    ''' type.
    ''' </summary>
    Public Property DisplayTypeTabulatedSelected As Boolean
        Get
            Return _DisplayType = eDisplayType.Tabulated
        End Get
        Set(value As Boolean)
            _DisplayType = eDisplayType.Tabulated
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayType))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeTabulatedSelected))
            OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeArrowsSelected))
        End Set
    End Property

#Region "Commands"

    'Restores the form to the current window settings
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Always True, so this command never disables the button itself;
        ''' ResetFormtoCurrentWindowSettingsIsEnabled is raised separately on reset.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Each read creates a new command object bound to this instance.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf Me.ResetFormToCurrentWindowSettings)
        End Get
    End Property


    ''' <summary>
    ''' Each read creates a new command object bound to this instance.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.ResetFormToDefaultValues)
        End Get
    End Property

#End Region 'Commands

#Region "Properties"

    ''' <summary>
    ''' The key under which this form's text is translated; changing it changes every GetTranslation
    ''' lookup below.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayJointReactions"
        End Get
    End Property

    Public ReadOnly Property txtDisplayJointReactions As String
        Get
            Return GetTranslation("Display Joint Reactions")
        End Get
    End Property
    Public ReadOnly Property txtDisplayTypes As String
        Get
            Return GetTranslation("Display Types")
        End Get
    End Property

    Public ReadOnly Property txtArrows As String
        Get
            Return GetTranslation("Arrows")
        End Get
    End Property

    Public ReadOnly Property txtTabulated As String
        Get
            Return GetTranslation("Tabulated")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.kDisplayJointReactions
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.kDisplayJointReactions
        End Get
    End Property


#End Region 'Properties

#Region "Functions overriding ViewModelBaseDisplayWithCaseComboSelection Functions"

    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return False
    End Function

    Protected Overrides Function GetSavedSelectedCaseComboName() As String
        Return SavedSelectedCaseComboName
    End Function

    Protected Overrides Function GetSavedPhaseAngle() As Double
        Return SavedPhaseAngle
    End Function

    Protected Overrides Function GetSavedStepNumber() As Integer
        Return SavedStepNumber
    End Function

    Protected Overrides Function GetSavedModeNumber() As Integer
        Return SavedModeNumber
    End Function

    Protected Overrides Function GetSavedTimeStep() As Double
        Return SavedTimeStep
    End Function

    Protected Overrides Function GetSavedFrequency() As Double
        Return SavedFrequency
    End Function

    Protected Overrides Function GetSavedRMS() As Double
        Return SavedRMS
    End Function

    ''' <summary>
    ''' The property is assigned only when the value differs, so its setter runs only on a real
    ''' change.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim isCurrentForForm As Boolean = CallBackDefinitions.IsCurrentDisplayJointReactions()
        If isCurrentForForm <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = isCurrentForForm
        End If
    End Sub

    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view attached, validation is skipped and Apply goes ahead.
        If _View Is Nothing OrElse ValidateView(_View) Then

            'The results may only be saved if the form is able to pass all validation
            CheckStepNumber()

            ' Saving comes before the reads below because every value passed on is taken from the
            ' Saved fields, not from the form fields. The settings are stored even when the name
            ' is empty and nothing is displayed.
            SaveSharedData()

            Dim LoadCaseCombo As String
            Dim PhaseAngle As Boolean
            Dim MultiValueType As eMultiValueType

            Dim StepNumber As Integer

            LoadCaseCombo = SavedSelectedCaseComboName
            If LoadCaseCombo IsNot Nothing AndAlso LoadCaseCombo <> "" Then
                PhaseAngle = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)

                MultiValueType = SavedMultiValueType
                StepNumber = 1 'For nonmultivalued case

                'This branch is for multivalued case or 
                Dim lngCaseOrComboIndex As Integer
                Dim lngStepNumberOrEnvelopeFlag As Integer
                ' A zero flag is treated as an analysis case, so lngCaseOrComboIndex indexes
                ' SAPData.AnalysisCase; any other flag is treated as a combo and the index goes to
                ' SAPData.Combo. If the name does not resolve, nothing is displayed and the form
                ' state is not rechecked.
                If CallBackDefinitions.GetCaseOrCombo(LoadCaseCombo, lngCaseOrComboIndex, lngStepNumberOrEnvelopeFlag) Then

                    ' In any mode other than Steps, StepNumber stays at 1 whatever the case type.
                    If MultiValueType = eMultiValueType.Steps Then
                        If lngStepNumberOrEnvelopeFlag = 0 Then
                            'Set the StepNumber to be SavedStepNumber,
                            'SavedModeNumber, SavedTimeStep or SavedFrequency according to the analysis type of the load case
                            Select Case SAPData.AnalysisCase(lngCaseOrComboIndex).caseType
                                Case cEnumerations.eLoadCaseType.LinearStatic, cEnumerations.eLoadCaseType.NonlinearStatic, cEnumerations.eLoadCaseType.MovingLoad, cEnumerations.eLoadCaseType.BridgeMovingLoad, cEnumerations.eLoadCaseType.Pushover, cEnumerations.eLoadCaseType.Settlement, cEnumerations.eLoadCaseType.StagedConstruction
                                    StepNumber = SavedStepNumber
                                Case cEnumerations.eLoadCaseType.ModalEigen, cEnumerations.eLoadCaseType.ModalRitz
                                    StepNumber = SavedModeNumber
                                Case cEnumerations.eLoadCaseType.LinearTimeHistory, cEnumerations.eLoadCaseType.NonlinearModalTimeHistory, cEnumerations.eLoadCaseType.NonlinearLinearTimeHistory, cEnumerations.eLoadCaseType.NonlinearTimeHistory
                                    StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(lngStepNumberOrEnvelopeFlag, lngCaseOrComboIndex, SavedTimeStep)
                                Case cEnumerations.eLoadCaseType.SteadyState
                                    StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(lngStepNumberOrEnvelopeFlag, lngCaseOrComboIndex, SavedFrequency)
                                Case cEnumerations.eLoadCaseType.power
                                    StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(lngStepNumberOrEnvelopeFlag, lngCaseOrComboIndex, SavedRMS)
                            End Select
                        Else
                            'When combination is multi-valued, a combination must include only vibration modes to be a multi-valued combination so it must be a modal combination.
                            'When obtaining the analysis results for the combo, modal combination only calculates using the displacement and velocity output for the modes.
                            'This means when obtaining results for multi-step (eigen vector) function cases, we rely on displacement and velocity output, not on the acceleration and force output.
                            'Hence, having a combo including some static cases, which has the same parameter (for example, modal participation mass ratio) as the parameter of
                            'a multi-valued multi-step function case, can be used to review output values at every mode for function cases as well.
                            'This is the reason why we display the multi-step analysis results for any combo as long as the current mode has been determined valid for the combo because
                            'a combo is full of static cases when we run it. Therefore, we use modal combination instead of copying the results of all static cases.
                            'But when the calculation is based on the acceleration and force values (like the demand/capacity results on frame elements table), we do not (and shall not) display
                            'the analysis results for multi-step function cases at functions not participating the analysis of the combo.
                            'Due to the nature of the combo, CurrentModeNumberStaticIDs is used for the current selected mode.
                            If SAPData.Combo(lngCaseOrComboIndex).multiStep Then
                                StepNumber = SavedStepNumber
                            End If
                        End If
                    End If

                    ' The display type always comes from SavedDisplayType, which SaveSharedData
                    ' has just set from the form.
                    CallBackDefinitions.DisplayJointReactions(SavedSelectedCaseComboName, PhaseAngle, SavedPhaseAngle, SavedMultiValueType, StepNumber, SavedDisplayType)

                    ' Rechecked after displaying, so the form's flag follows the window now
                    ' showing these results.
                    CheckCurrentPWDataIsForForm()
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub SaveSharedData()

        'Save settings
        SavedSelectedCaseComboName = _SelectedCaseComboName
        SavedSteadyStateType = _SteadyStateType
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType
        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value
        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value

        SavedDisplayType = _DisplayType
    End Sub

    ''' <summary>
    ''' Both the CanExecuteChanged event and the property notification are raised, so bindings to
    ''' either one refresh.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("ApplyCommand")
    End Sub

    Protected Overrides Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("OKCommand")
    End Sub

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.PhaseAngle))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.TimeStep))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.Frequency))

        ' Assigning each value to itself runs its setter again, so whatever that setter does on
        ' assignment happens under the new units.
        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
    End Sub


#End Region 'Functions overriding ViewModelBaseDisplayWithCaseComboSelection Functions

#Region "Private Method for Reset Form To Default/Current Window Settings"

    'Reset the form to the default values
    Private Sub ResetFormToDefaultValues()
        'Temprarily saved the SavedSelectedCaseComboName because the value is cleared in UpdateCaseComboNameList()
        'The value is put back after UpdateCaseComboNameList() because SavedSelectedCaseComboName is used
        Dim Temp As String = SavedSelectedCaseComboName
        SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("")
        SavedSelectedCaseComboName = Temp
        ' Only the form fields are reset; the Saved values are untouched until Apply or OK runs
        ' SaveSharedData, so closing without applying keeps the remembered settings.
        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0
        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0
        ' Each value here must stay equal to its Saved field initializer above.
        _DisplayType = eDisplayType.Arrows

        ' The fields are written directly, bypassing the property setters, so every dependent
        ' property has to be raised by hand.
        OnPropertyChangedForReset()
    End Sub

    Private Sub OnPropertyChangedForReset()
        'SelectCaseComboNameComboBox
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.CaseComboNameList))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.CaseOrComboExists))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.NoCaseOrComboExists))

        'ResetFormToCurrentWindowSettingsButton
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))


        'SteadyStateGroupBox
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.SteadyStateCaseSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.SteadyStatePhaseAngleSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))


        'DisplayForMultivaluedCaseGroupBox
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsMultivalued))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsEnvelopes))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsStepNumber))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsModeNumber))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsTimeStep))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsFrequency))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsRMS))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MultiValueType))

        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowStepNumberTextBox))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowModeNumberTextBox))

        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowTimeStepTextBox))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowFrequencyTextBox))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowRMSTextBox))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.ShowUpDownButton))

        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.StepText))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.StepUnitsText))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.GetOneStepLabel))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsNotModalCase))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.IsNotModalOrBucklingCase))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MultivaluedGroupBoxEnabled))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MultiValueTypeIsSteps))
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.MoveDownCommand))


        ' Called after the case-dependent notifications above and before the display type ones.
        SetMultiValueTypeWhenNewCaseComboSelected()

        'DisplayTypeGroupBox
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayType))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeArrowsSelected))
        OnPropertyChanged(GetPropertyName(Of DisplayJointReactionsViewModel)(Function(obj) obj.DisplayTypeTabulatedSelected))


        'OK, Apply, Help Buttons
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection)(Function(obj) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection)(Function(obj) obj.ApplyCommand))

    End Sub


    'Set the form to the current values
    Private Sub ResetFormToCurrentWindowSettings()
        Dim Selected As String = ""
        Dim IsPhaseAngle As Boolean
        Dim Angle As Double
        Dim MultiValueType As eMultiValueType
        Dim SelectedStepNumberOrEnvelopeFlag As Integer
        Dim DisplayType As eDisplayType

        ' SelectedStepNumberOrEnvelopeFlag receives the window's step number; the case or combo
        ' decision is made from the second flag returned by GetCaseOrCombo below.
        CallBackDefinitions.GetCurrentDisplayJointReactions(Selected,
                                     IsPhaseAngle,
                                     Angle,
                                     MultiValueType,
                                     SelectedStepNumberOrEnvelopeFlag,
                                     DisplayType)

        _SelectedCaseComboName = Selected
        ' Every numeric field is first put back to its default, so only the field that matches the
        ' case type carries a value from the window.
        _SteadyStateType = eSteadyStateType.Magnitude
        If IsPhaseAngle Then
            _SteadyStateType = eSteadyStateType.PhaseAngle
        End If
        _PhaseAngle.Value = Angle
        _MultiValueType = MultiValueType
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0

        Dim SelectedCase As Integer
        Dim SelectedStepNumberOrEnvelopeFlag2 As Integer
        ' If the name does not resolve, the step fields keep their defaults but the case name,
        ' steady-state type and display type still come from the window.
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, SelectedCase, SelectedStepNumberOrEnvelopeFlag2) Then
            If SelectedStepNumberOrEnvelopeFlag2 = 0 Then
                Select Case SAPData.AnalysisCase(SelectedCase).caseType
                    Case cEnumerations.eLoadCaseType.LinearStatic, cEnumerations.eLoadCaseType.NonlinearStatic, cEnumerations.eLoadCaseType.MovingLoad, cEnumerations.eLoadCaseType.BridgeMovingLoad, cEnumerations.eLoadCaseType.Pushover, cEnumerations.eLoadCaseType.Settlement, cEnumerations.eLoadCaseType.StagedConstruction
                        _StepNumber.Value = SelectedStepNumberOrEnvelopeFlag
                    Case cEnumerations.eLoadCaseType.ModalEigen, cEnumerations.eLoadCaseType.ModalRitz
                        _ModeNumber.Value = SelectedStepNumberOrEnvelopeFlag
                    Case cEnumerations.eLoadCaseType.LinearTimeHistory, cEnumerations.eLoadCaseType.NonlinearModalTimeHistory, cEnumerations.eLoadCaseType.NonlinearLinearTimeHistory, cEnumerations.eLoadCaseType.NonlinearTimeHistory
                        ' For time history, steady-state and power cases the window's step number
                        ' is converted back into a time, frequency or RMS value, the reverse of
                        ' the conversion in Apply.
                        _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX(SelectedStepNumberOrEnvelopeFlag2, SelectedCase, SelectedStepNumberOrEnvelopeFlag)
                    Case cEnumerations.eLoadCaseType.SteadyState
                        _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX(SelectedStepNumberOrEnvelopeFlag2, SelectedCase, SelectedStepNumberOrEnvelopeFlag)
                    Case cEnumerations.eLoadCaseType.power
                        _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX(SelectedStepNumberOrEnvelopeFlag2, SelectedCase, SelectedStepNumberOrEnvelopeFlag)
                End Select
            Else
                'When combination is multi-valued, a combination must include only vibration modes to be a multi-valued combination so it must be a modal combination.
                'When obtaining the analysis results for the combo, modal combination only calculates using the displacement and velocity output for the modes.
                'This means when obtaining results for multi-step (eigen vector) function cases, we rely on displacement and velocity output, not on the acceleration and force output.
                'Hence, having a combo including some static cases, which has the same parameter (for example, modal participation mass ratio) as the parameter of
                'a multi-valued multi-step function case, can be used to review output values at every mode for function cases as well.
                'This is the reason why we display the multi-step analysis results for any combo as long as the current mode has been determined valid for the combo because
                'a combo is full of static cases when we run it. Therefore, we use modal combination instead of copying the results of all static cases.
                'But when the calculation is based on the acceleration and force values (like the demand/capacity results on frame elements table), we do not (and shall not) display
                'the analysis results for multi-step function cases at functions not participating the analysis of the combo.
                'Due to the nature of the combo, CurrentModeNumberStaticIDs is used for the current selected mode.
                If SAPData.Combo(SelectedCase).multiStep Then
                    _StepNumber.Value = SelectedStepNumberOrEnvelopeFlag
                End If
            End If
        End If

        'DisplayType
        _DisplayType = DisplayType

        OnPropertyChangedForReset()
    End Sub

#End Region 'Private Method for Reset Form To Default/Current Window Settings

#Region "Translation"
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If

        Return MyBase.SetTextBox(oneTextBox, propertyName)
    End Function
#End Region 'Translation

End Class
End Namespace
