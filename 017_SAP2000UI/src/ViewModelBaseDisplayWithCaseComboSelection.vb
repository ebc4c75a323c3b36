Imports System.Windows
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Base of the Display dialogs that show results of one load case or combination: the case/combo
''' list, the steady-state choice (magnitude or phase angle) and, for a multivalued case, whether an
''' envelope or one step (step, mode, time, frequency or RMS value) is shown. Apply hands the choice
''' to the program through the dialog's Display callback.
''' </summary>
Public MustInherit Class ViewModelBaseDisplayWithCaseComboSelection
    Inherits ViewModelBaseDisplay

    ''' <summary>
    ''' Steps is the starting value. EnvelopeMax and EnvelopeMin stay only in dialogs whose
    ''' IncludesEnvelopeMaxAndEnvelopeMin returns True; elsewhere they become Envelope when a case
    ''' is selected.
    ''' </summary>
    Public Enum eMultiValueType
        Envelope = 1
        Steps = 2
        EnvelopeMax = 3
        EnvelopeMin = 4
    End Enum

    ''' <summary>
    ''' The choice offered for steady-state and power spectral density cases, held in
    ''' _SteadyStateType.
    ''' </summary>
    Public Enum eSteadyStateType
        Magnitude = 1
        PhaseAngle = 2
    End Enum

    ''' <summary>
    ''' The cDescription text is what THDisplayTypeNameList lists and what
    ''' _SelectedTHDisplayTypeName holds.
    ''' </summary>
    Public Enum eTHDisplayType
        <cDescription("Relative Displacement")>
        RelativeDisplacement = 1
    End Enum

    ''' <summary>
    ''' Apply (and OK) are enabled while a case or combination is selected.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Private ReadOnly _Owner As ViewModelBaseDisplayWithCaseComboSelection

        Public Sub New(ByVal action As Action, ByVal owner As ViewModelBaseDisplayWithCaseComboSelection)
            MyBase.New(action)
            _Owner = owner
        End Sub

        ''' <summary>
        ''' Reads the owner's CaseOrComboExists each time it is asked, so Apply is disabled while
        ''' the selected name is Nothing or "".
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _Owner.CaseOrComboExists
        End Function
    End Class

    ''' <summary>
    ''' Moves the shown step (or mode) up or down by one within the steps of the selected case.
    ''' </summary>
    Public Class MoveUpDownCommandDelegate
        Inherits DelegateCommand

        Private ReadOnly _CanMove As Func(Of Boolean)

        Public Sub New(ByVal action As Action, ByVal canMove As Func(Of Boolean))
            MyBase.New(action)
            _CanMove = canMove
        End Sub

        ''' <summary>
        ''' Calls the stored function on every query, so the enabled state follows the current step
        ''' or mode number.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _CanMove.Invoke()
        End Function
    End Class

#Region " Member Variables "
    ''' <summary>
    ''' Nothing when the program has no live case or combination; "" is treated the same by
    ''' CaseOrComboExists.
    ''' </summary>
    Protected _SelectedCaseComboName As String
    Protected _CaseComboNameList As New List(Of String)
    Protected _SteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
    Protected _MultiValueType As eMultiValueType = eMultiValueType.Steps
    ''' <summary>
    ''' The value objects are created in DoNewActions and are Nothing before it runs;
    ''' CheckStepNumber guards against that.
    ''' </summary>
    Protected _PhaseAngle As cValueDouble
    Protected _StepNumber As cValueInteger
    Protected _ModeNumber As cValueInteger
    Protected _TimeStep As cValueDouble
    Protected _Frequency As cValueDouble
    Protected _RMS As cValueDouble
    ''' <summary>
    ''' Whether the window is currently showing this dialog's kind of results; derived dialogs set
    ''' it in CheckCurrentPWDataIsForForm.
    ''' </summary>
    Protected _CurrentPWDataIsForForm As Boolean
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Neither constructor calls DoNewActions; each derived dialog must call it once its saved
    ''' choices are restored.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Default)
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
    End Sub

    ''' <summary>
    ''' Runs once the derived dialog has restored its saved choices: builds the values, fills the
    ''' case/combo list, checks whether the window shows this dialog's results and creates the view.
    ''' </summary>
    Protected Overridable Sub DoNewActions()
        ' The values start from the saved ones. The list is filled next, so the selection a
        ' derived dialog put into _SelectedCaseComboName wins. The view comes last, after the
        ' handlers, so it binds to a complete state. A Nothing name compares equal to "" in VB, so
        ' it falls through to the saved name.
        _PhaseAngle = New cValueDouble(GetSavedPhaseAngle(), cDisplayUnit.eType.Angle)
        _StepNumber = New cValueInteger(GetSavedStepNumber(), cDisplayUnit.eType.UNITLESS)
        _ModeNumber = New cValueInteger(GetSavedModeNumber(), cDisplayUnit.eType.UNITLESS)
        _TimeStep = New cValueDouble(GetSavedTimeStep(), cDisplayUnit.eType.Time)
        _Frequency = New cValueDouble(GetSavedFrequency(), cDisplayUnit.eType.UNITLESS)
        _RMS = New cValueDouble(GetSavedRMS(), cDisplayUnit.eType.UNITLESS)
        UpdateCaseComboNameList(_SelectedCaseComboName)
        CheckCurrentPWDataIsForForm()
        AddHandler Events.AnalysisCasesChanged, AddressOf CasesOrCombosChanged
        AddHandler Events.CombosChanged, AddressOf CasesOrCombosChanged
        CreateViewNow()
    End Sub
#End Region

#Region " Members the dialogs give "
    ''' <summary>
    ''' The GetSaved functions give the last used values. They are read here at construction and
    ''' again in SetTextBox.
    ''' </summary>
    Protected MustOverride Sub CreateViewNow()
    Protected MustOverride Sub CheckCurrentPWDataIsForForm()
    Protected MustOverride Sub UpdateOK()
    Protected MustOverride Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
    Protected MustOverride Function GetSavedSelectedCaseComboName() As String
    Protected MustOverride Function GetSavedPhaseAngle() As Double
    Protected MustOverride Function GetSavedStepNumber() As Integer
    Protected MustOverride Function GetSavedModeNumber() As Integer
    Protected MustOverride Function GetSavedTimeStep() As Double
    Protected MustOverride Function GetSavedFrequency() As Double
    Protected MustOverride Function GetSavedRMS() As Double

    ''' <summary>
    ''' Called when another case or combination is selected; a dialog adds what depends on it.
    ''' </summary>
    Public Overridable Sub CaseComboWasChanged()
    End Sub
#End Region

#Region " Case and combination "
    ''' <summary>
    ''' Returns a new list on each read, so a bound control gets a fresh object when the change is
    ''' raised. Edits to the copy do not reach _CaseComboNameList.
    ''' </summary>
    Public ReadOnly Property CaseComboNameList As List(Of String)
        Get
            Return New List(Of String)(_CaseComboNameList)
        End Get
    End Property

    Public Property SelectedCaseComboName As String
        Get
            Return _SelectedCaseComboName
        End Get
        Set(value As String)
            ' The multi-value type is adjusted first so that CaseComboWasChanged sees it.
            ' Notification comes next, and Apply and OK are refreshed last.
            _SelectedCaseComboName = value
            SetMultiValueTypeWhenNewCaseComboSelected()
            CaseComboWasChanged()
            OnPropertyChanged()
            UpdateApply()
            UpdateOK()
        End Set
    End Property

    Public ReadOnly Property CaseOrComboExists As Boolean
        Get
            Return _SelectedCaseComboName IsNot Nothing AndAlso _SelectedCaseComboName <> ""
        End Get
    End Property

    Public ReadOnly Property NoCaseOrComboExists As Boolean
        Get
            Return Not CaseOrComboExists
        End Get
    End Property

    Public Property CurrentPWDataIsForForm As Boolean
        Get
            Return _CurrentPWDataIsForForm
        End Get
        Set(value As Boolean)
            _CurrentPWDataIsForForm = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, Boolean)(Function(obj) obj.CurrentPWDataIsForForm))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, Boolean)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        End Set
    End Property

    ''' <summary>
    ''' Resetting needs both a selected case or combination and a window that shows this dialog's
    ''' results.
    ''' </summary>
    Public ReadOnly Property ResetFormtoCurrentWindowSettingsIsEnabled As Boolean
        Get
            Return CaseOrComboExists AndAlso CurrentPWDataIsForForm
        End Get
    End Property

    ''' <summary>
    ''' The case type of the selected name, or Nothing for a combination or a name that does not
    ''' resolve.
    ''' </summary>
    Private Function SelectedCaseType() As cEnumerations.eLoadCaseType?
        Dim caseX As Integer
        Dim calc As Integer
        ' GetCaseOrCombo gives an index and a flag. A flag of 0 means an analysis case indexed
        ' into SAPData.AnalysisCase; a nonzero flag means a combination indexed into
        ' SAPData.Combo. Returning Nothing yields a nullable with no value.
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) AndAlso calc = 0 Then
            Return CType(SAPData.AnalysisCase(caseX).caseType, cEnumerations.eLoadCaseType)
        End If
        Return Nothing
    End Function

    Private Function SelectedCaseIs(ParamArray caseTypes As cEnumerations.eLoadCaseType()) As Boolean
        Dim caseType As cEnumerations.eLoadCaseType? = SelectedCaseType()
        ' Combinations and unresolved names never match. For a power spectral density case,
        ' SelectedCaseIs(SteadyState, PowerSpectralDensity) finds index 1 and returns True.
        Return caseType.HasValue AndAlso Array.IndexOf(caseTypes, caseType.Value) >= 0
    End Function

    ''' <summary>
    ''' Rebuilds the list of live cases and combinations and keeps the selection on the desired,
    ''' then the saved, then the first name.
    ''' </summary>
    Protected Sub UpdateCaseComboNameList(Optional ByVal desiredSelectedName As String = "")
        ' Cases and combinations are read from the program again before listing. Live cases come
        ' first, then live combinations.
        _CaseComboNameList.Clear()
        CallBackDefinitions.GetAnalysisCases.Invoke(SAPData.NumberAnalysisCases, SAPData.AnalysisCase)
        CallBackDefinitions.GetCombos.Invoke(SAPData.NumberCombos, SAPData.Combo)
        For i As Integer = 1 To SAPData.NumberAnalysisCases
            If SAPData.AnalysisCase(i).alive Then _CaseComboNameList.Add(SAPData.AnalysisCase(i).Name)
        Next
        For i As Integer = 1 To SAPData.NumberCombos
            If SAPData.Combo(i).alive Then _CaseComboNameList.Add(SAPData.Combo(i).Name)
        Next
        ' Order of choice: the desired name, then the saved name, then the first entry. Suppose
        ' the list is [DEAD, MODAL, COMB1], the desired name was deleted and the saved one is
        ' MODAL: MODAL is selected, and if MODAL were gone too, DEAD. The field is set directly,
        ' so the setter's steps do not run; only the two changes are raised.
        If _CaseComboNameList.Count = 0 Then
            _SelectedCaseComboName = Nothing
        ElseIf desiredSelectedName <> "" AndAlso _CaseComboNameList.Contains(desiredSelectedName) Then
            _SelectedCaseComboName = desiredSelectedName
        ElseIf GetSavedSelectedCaseComboName() <> "" AndAlso _CaseComboNameList.Contains(GetSavedSelectedCaseComboName()) Then
            _SelectedCaseComboName = GetSavedSelectedCaseComboName()
        Else
            _SelectedCaseComboName = _CaseComboNameList(0)
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, List(Of String))(Function(obj) obj.CaseComboNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, String)(Function(obj) obj.SelectedCaseComboName))
    End Sub

    ''' <summary>
    ''' Passes the current name so the selection survives when it is still live.
    ''' </summary>
    Private Sub CasesOrCombosChanged()
        UpdateCaseComboNameList(_SelectedCaseComboName)
    End Sub
#End Region

#Region " Steady state "
    Public ReadOnly Property SteadyStateCaseSelected As Boolean
        Get
            Return SelectedCaseIs(cEnumerations.eLoadCaseType.SteadyState, cEnumerations.eLoadCaseType.PowerSpectralDensity)
        End Get
    End Property

    ''' <summary>
    ''' Setting False changes nothing; only the radio button set to True picks the type.
    ''' </summary>
    Public Property SteadyStateMagnitudeSelected As Boolean
        Get
            Return _SteadyStateType = eSteadyStateType.Magnitude
        End Get
        Set(value As Boolean)
            If value Then _SteadyStateType = eSteadyStateType.Magnitude
            OnPropertyChanged()
        End Set
    End Property

    Public Property SteadyStatePhaseAngleSelected As Boolean
        Get
            Return _SteadyStateType = eSteadyStateType.PhaseAngle
        End Get
        Set(value As Boolean)
            If value Then _SteadyStateType = eSteadyStateType.PhaseAngle
            OnPropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Required, from -360 to 360 inclusive, in angle display units.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(BetweenMinusThreeSixtyAndThreeSixtyInclusive_ValidationRule))>
    Public ReadOnly Property PhaseAngle As cValueDouble
        Get
            Return _PhaseAngle
        End Get
    End Property
#End Region

#Region " Multivalued cases "
    ''' <summary>
    ''' A case run in several steps, modes, times or frequencies, or a combination of such cases.
    ''' </summary>
    Public Overridable ReadOnly Property IsMultivalued As Boolean
        Get
            Dim caseX As Integer
            Dim calc As Integer
            ' An unresolved name is not multivalued. A combination is multivalued when its
            ' doublevalue or multiStep flag is set.
            If Not CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) Then Return False
            If calc <> 0 Then Return SAPData.Combo(caseX).doublevalue OrElse SAPData.Combo(caseX).multiStep
            Select Case CType(SAPData.AnalysisCase(caseX).caseType, cEnumerations.eLoadCaseType)
                Case cEnumerations.eLoadCaseType.NLStatic, cEnumerations.eLoadCaseType.MovingLoad, cEnumerations.eLoadCaseType.LinearMultiStepStatic,
                     cEnumerations.eLoadCaseType.StagedConstruction, cEnumerations.eLoadCaseType.NLMultiStepStatic
                    ' These step-based cases are multivalued only when the first and last steps
                    ' differ. j1Step = j2Step = 1 gives a single result, so the answer is False.
                    Return SAPData.AnalysisCase(caseX).j1Step <> SAPData.AnalysisCase(caseX).j2Step
                Case cEnumerations.eLoadCaseType.Modal, cEnumerations.eLoadCaseType.ModalEigen, cEnumerations.eLoadCaseType.ModalRitz,
                     cEnumerations.eLoadCaseType.LinearModHistory, cEnumerations.eLoadCaseType.NLModHistory, cEnumerations.eLoadCaseType.LinearDirectHistory,
                     cEnumerations.eLoadCaseType.NLDirectHistory, cEnumerations.eLoadCaseType.Buckling, cEnumerations.eLoadCaseType.SteadyState,
                     cEnumerations.eLoadCaseType.PowerSpectralDensity
                    ' Modal, buckling, time history, steady-state and power spectral density cases
                    ' always have several values.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overridable ReadOnly Property MultivaluedGroupBoxEnabled As Boolean
        Get
            Return IsMultivalued AndAlso CaseOrComboExists
        End Get
    End Property

    ''' <summary>
    ''' Combinations also count as not modal or buckling, so a multivalued combination offers
    ''' envelopes and a step number.
    ''' </summary>
    Public ReadOnly Property IsEnvelopes As Boolean
        Get
            Return IsMultivalued AndAlso IsNotModalOrBucklingCase
        End Get
    End Property

    Public ReadOnly Property IsModeNumber As Boolean
        Get
            Return IsMultivalued AndAlso Not IsNotModalOrBucklingCase
        End Get
    End Property

    Public ReadOnly Property IsTimeStep As Boolean
        Get
            Return IsMultivalued AndAlso SelectedCaseIs(cEnumerations.eLoadCaseType.LinearModHistory, cEnumerations.eLoadCaseType.NLModHistory,
                                                        cEnumerations.eLoadCaseType.LinearDirectHistory, cEnumerations.eLoadCaseType.NLDirectHistory)
        End Get
    End Property

    Public ReadOnly Property IsFrequency As Boolean
        Get
            Return IsMultivalued AndAlso SelectedCaseIs(cEnumerations.eLoadCaseType.SteadyState)
        End Get
    End Property

    Public ReadOnly Property IsRMS As Boolean
        Get
            Return IsMultivalued AndAlso SelectedCaseIs(cEnumerations.eLoadCaseType.PowerSpectralDensity)
        End Get
    End Property

    ''' <summary>
    ''' Covers what is left once modal/buckling, history, steady-state and power spectral density
    ''' are excluded. Because those case sets do not overlap, exactly one of the five step kinds is
    ''' true for a multivalued selection, and none otherwise.
    ''' </summary>
    Public ReadOnly Property IsStepNumber As Boolean
        Get
            Return IsMultivalued AndAlso Not (IsModeNumber OrElse IsTimeStep OrElse IsFrequency OrElse IsRMS)
        End Get
    End Property

    ''' <summary>
    ''' Combinations and unresolved names count as not modal.
    ''' </summary>
    Public ReadOnly Property IsNotModalCase As Boolean
        Get
            Return Not SelectedCaseIs(cEnumerations.eLoadCaseType.Modal, cEnumerations.eLoadCaseType.ModalEigen, cEnumerations.eLoadCaseType.ModalRitz)
        End Get
    End Property

    Public ReadOnly Property IsNotModalOrBucklingCase As Boolean
        Get
            Return IsNotModalCase AndAlso Not SelectedCaseIs(cEnumerations.eLoadCaseType.Buckling)
        End Get
    End Property

    Public Property MultiValueType As eMultiValueType
        Get
            Return _MultiValueType
        End Get
        Set(value As eMultiValueType)
            _MultiValueType = value
            OnPropertyChanged()
        End Set
    End Property

    Public ReadOnly Property MultiValueTypeIsEnvelope As Boolean
        Get
            Return _MultiValueType = eMultiValueType.Envelope
        End Get
    End Property

    Public ReadOnly Property MultiValueTypeIsEnvelopeMax As Boolean
        Get
            Return _MultiValueType = eMultiValueType.EnvelopeMax
        End Get
    End Property

    Public ReadOnly Property MultiValueTypeIsEnvelopeMin As Boolean
        Get
            Return _MultiValueType = eMultiValueType.EnvelopeMin
        End Get
    End Property

    Public ReadOnly Property MultiValueTypeIsSteps As Boolean
        Get
            Return _MultiValueType = eMultiValueType.Steps
        End Get
    End Property

    ''' <summary>
    ''' A modal or buckling case has no envelope, so it always shows one mode; a dialog without the
    ''' max/min envelopes turns them into the plain envelope.
    ''' </summary>
    Protected Sub SetMultiValueTypeWhenNewCaseComboSelected()
        ' A modal or buckling case is always forced to Steps. Elsewhere, EnvelopeMax or
        ' EnvelopeMin becomes Envelope when the dialog lacks them. With no resolvable case,
        ' IsNotModalOrBucklingCase is True, so only the second rule applies.
        If Not IsNotModalOrBucklingCase Then
            _MultiValueType = eMultiValueType.Steps
        ElseIf Not IncludesEnvelopeMaxAndEnvelopeMin() AndAlso (_MultiValueType = eMultiValueType.EnvelopeMax OrElse _MultiValueType = eMultiValueType.EnvelopeMin) Then
            _MultiValueType = eMultiValueType.Envelope
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, eMultiValueType)(Function(obj) obj.MultiValueType))
    End Sub

    ''' <summary>
    ''' Step and mode numbers are required and must be 1 or more. Time, frequency and RMS must be 0
    ''' or more.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.UNITLESS)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(GreaterThanOrEqualToOne_ValidationRule))>
    Public ReadOnly Property StepNumber As cValueInteger
        Get
            Return _StepNumber
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(GreaterThanOrEqualToOne_ValidationRule))>
    Public ReadOnly Property ModeNumber As cValueInteger
        Get
            Return _ModeNumber
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.Time)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public ReadOnly Property TimeStep As cValueDouble
        Get
            Return _TimeStep
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public ReadOnly Property Frequency As cValueDouble
        Get
            Return _Frequency
        End Get
    End Property

    <UnitType(cDisplayUnit.eType.UNITLESS)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public ReadOnly Property RMS As cValueDouble
        Get
            Return _RMS
        End Get
    End Property

    ''' <summary>
    ''' Following IsStepNumber and its siblings, at most one of these five text boxes is shown.
    ''' </summary>
    Public ReadOnly Property ShowStepNumberTextBox As Boolean
        Get
            Return IsStepNumber
        End Get
    End Property

    Public ReadOnly Property ShowModeNumberTextBox As Boolean
        Get
            Return IsModeNumber
        End Get
    End Property

    Public ReadOnly Property ShowTimeStepTextBox As Boolean
        Get
            Return IsTimeStep
        End Get
    End Property

    Public ReadOnly Property ShowFrequencyTextBox As Boolean
        Get
            Return IsFrequency
        End Get
    End Property

    Public ReadOnly Property ShowRMSTextBox As Boolean
        Get
            Return IsRMS
        End Get
    End Property

    Public ReadOnly Property ShowUpDownButton As Boolean
        Get
            Return IsStepNumber OrElse IsModeNumber
        End Get
    End Property

    Public ReadOnly Property StepText As String
        Get
            ' Same precedence as the text boxes; a case that is not multivalued falls through to
            ' Step Number.
            If IsModeNumber Then Return GetTranslation("Mode Number", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
            If IsTimeStep Then Return GetTranslation("Time", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
            If IsFrequency Then Return GetTranslation("Frequency", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
            If IsRMS Then Return GetTranslation("RMS", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
            Return GetTranslation("Step Number", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
        End Get
    End Property

    Public ReadOnly Property StepUnitsText As String
        Get
            ' Time uses the current display units of _TimeStep, frequency a fixed Cyc/sec, and
            ' everything else no units.
            If IsTimeStep Then Return _TimeStep.UnitsText
            If IsFrequency Then Return GetTranslation("Cyc/sec", NameOf(ViewModelBaseDisplayWithCaseComboSelection))
            Return ""
        End Get
    End Property

    Public ReadOnly Property StepUnitsTextIsVisible As Boolean
        Get
            Return IsTimeStep OrElse IsFrequency
        End Get
    End Property

    ''' <summary>
    ''' The program's label of the shown step (or mode) of the selected case.
    ''' </summary>
    Public ReadOnly Property GetOneStepLabel As String
        Get
            If Not CaseOrComboExists Then Return ""
            ' The mode number is used for modal and buckling cases, the step number for every
            ' other case, time history included. The program is asked again on each read.
            Dim oneStep As Integer = If(IsModeNumber, _ModeNumber.Value, _StepNumber.Value)
            Return CallBackDefinitions.GetStepLabel(_SelectedCaseComboName, oneStep)
        End Get
    End Property

    ''' <summary>
    ''' Keeps the step and mode numbers at 1 or more.
    ''' </summary>
    Protected Sub CheckStepNumber()
        ' Raises values below 1 to 1, for example 0 becomes 1; the Nothing checks cover calls made
        ' before DoNewActions.
        If _StepNumber IsNot Nothing AndAlso _StepNumber.Value < 1 Then _StepNumber.Value = 1
        If _ModeNumber IsNot Nothing AndAlso _ModeNumber.Value < 1 Then _ModeNumber.Value = 1
    End Sub

    Public ReadOnly Property MoveUpCommand As MoveUpDownCommandDelegate
        Get
            ' Up has no upper bound here. Down is enabled only above 1.
            Return New MoveUpDownCommandDelegate(Sub() MoveStep(1), Function() IsStepNumber OrElse IsModeNumber)
        End Get
    End Property

    Public ReadOnly Property MoveDownCommand As MoveUpDownCommandDelegate
        Get
            Return New MoveUpDownCommandDelegate(Sub() MoveStep(-1), Function() (IsStepNumber AndAlso _StepNumber.Value > 1) OrElse (IsModeNumber AndAlso _ModeNumber.Value > 1))
        End Get
    End Property

    Private Sub MoveStep(ByVal change As Integer)
        If IsModeNumber Then
            ' Math.Max keeps the result at 1 or more: step 1 moved down gives Max(1, 0) = 1. The
            ' choice is then applied at once.
            _ModeNumber.Value = Math.Max(1, _ModeNumber.Value + change)
        Else
            _StepNumber.Value = Math.Max(1, _StepNumber.Value + change)
        End If
        Apply()
    End Sub
#End Region

#Region " Step labels, animation and time history "
    ''' <summary>
    ''' A multivalued case whose shown step has a label from the program.
    ''' </summary>
    Public ReadOnly Property CaseWithStepLabelSelected As Boolean
        Get
            ' Asks the program for the label on each read, through GetOneStepLabel.
            Return IsMultivalued AndAlso GetOneStepLabel <> ""
        End Get
    End Property

    Public ReadOnly Property CaseWithStepLabelHasEnvelopesSelected As Boolean
        Get
            Return CaseWithStepLabelSelected AndAlso Not MultiValueTypeIsSteps
        End Get
    End Property

    Public ReadOnly Property CaseWithStepLabelHasStepsSelected As Boolean
        Get
            Return CaseWithStepLabelSelected AndAlso MultiValueTypeIsSteps
        End Get
    End Property

    ''' <summary>
    ''' Whether the program can animate the results of the selected case or combination.
    ''' </summary>
    Public ReadOnly Property CaseComboCanBeAnimated As Boolean
        Get
            Dim caseComboIndex As Integer
            Dim responseCaseType As Integer
            Dim value As Boolean = False
            ' Stays False when the name does not resolve or the callback leaves the value unset.
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseComboIndex, responseCaseType) Then
                CallBackDefinitions.GetCaseComboCanBeAnimated(responseCaseType, caseComboIndex, value)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property IsTimeHistoryCase As Boolean
        Get
            Return SelectedCaseIs(cEnumerations.eLoadCaseType.LinearModHistory, cEnumerations.eLoadCaseType.NLModHistory,
                                  cEnumerations.eLoadCaseType.LinearDirectHistory, cEnumerations.eLoadCaseType.NLDirectHistory)
        End Get
    End Property

    ''' <summary>
    ''' Starts on the description of RelativeDisplacement, the only display type.
    ''' </summary>
    Protected _SelectedTHDisplayTypeName As String = cEnumTypeConverter.GetEnumDescription(eTHDisplayType.RelativeDisplacement, False)

    ''' <summary>
    ''' The descriptions of the time history display types.
    ''' </summary>
    Public ReadOnly Property THDisplayTypeNameList As List(Of String)
        Get
            Dim names As New List(Of String)
            ' Descriptions are listed in the enum's value order.
            For Each oneType As eTHDisplayType In [Enum].GetValues(GetType(eTHDisplayType))
                names.Add(cEnumTypeConverter.GetEnumDescription(oneType, False))
            Next
            Return names
        End Get
    End Property

    Public Property SelectedTHDisplayTypeName As String
        Get
            Return _SelectedTHDisplayTypeName
        End Get
        Set(value As String)
            _SelectedTHDisplayTypeName = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of ViewModelBaseDisplayWithCaseComboSelection, String)(Function(obj) obj.SelectedTHDisplayTypeName))
        End Set
    End Property
#End Region

    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' A new command is built on each read, bound to Apply with its defaults.
            Return New ApplyCommandDelegate(Sub() Apply(), Me)
        End Get
    End Property

    ''' <summary>
    ''' Binds the text boxes of the values every dialog of this kind has: phase angle, step, mode, time,
    ''' frequency and RMS.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        ' Passes this base type, the type that declares these properties and their unit and
        ' validation attributes, together with the saved value and the value object. A Nothing
        ' text box or a name not listed returns False.
        If oneTextBox Is Nothing Then Return False
        Dim thisType As Type = GetType(ViewModelBaseDisplayWithCaseComboSelection)
        Select Case propertyName
            Case NameOf(PhaseAngle) : Return SetTextBoxDouble(oneTextBox, propertyName, thisType, propertyName, GetSavedPhaseAngle(), _PhaseAngle)
            Case NameOf(StepNumber) : Return SetTextBoxInteger(oneTextBox, propertyName, thisType, propertyName, GetSavedStepNumber(), _StepNumber)
            Case NameOf(ModeNumber) : Return SetTextBoxInteger(oneTextBox, propertyName, thisType, propertyName, GetSavedModeNumber(), _ModeNumber)
            Case NameOf(TimeStep) : Return SetTextBoxDouble(oneTextBox, propertyName, thisType, propertyName, GetSavedTimeStep(), _TimeStep)
            Case NameOf(Frequency) : Return SetTextBoxDouble(oneTextBox, propertyName, thisType, propertyName, GetSavedFrequency(), _Frequency)
            Case NameOf(RMS) : Return SetTextBoxDouble(oneTextBox, propertyName, thisType, propertyName, GetSavedRMS(), _RMS)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Detaches the case and combination handlers attached in DoNewActions, after the base
    ''' handlers.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.AnalysisCasesChanged, AddressOf CasesOrCombosChanged
        RemoveHandler Events.CombosChanged, AddressOf CasesOrCombosChanged
    End Sub

End Class
End Namespace
