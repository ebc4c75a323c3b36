' Backs a dialog that picks how plane-element stresses are shown: the load case or combination,
' which step, mode, time, frequency or RMS value to use, the stress component, the averaging
' method, the contour range and two display options. Case and multivalue selection comes from the
' base class, and this class adds the stress settings and maps the dialog's step fields to the
' single step number that DisplayPlaneStresses takes. Settings outlive each instance in Shared
' fields: DoNewActions restores them, SaveSharedData writes them during Apply, and Apply then
' sends only the saved copies. Both reset commands write backing fields directly and then call
' OnPropertyChangedForReset so the bindings reread everything.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports CSIMDIForm.cEnumerations
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class DisplayPlaneStressesViewModel

    Inherits ViewModelBaseDisplayWithCaseComboSelection

    ''' <summary>
    ''' Numeric values are not contiguous (7, 9 and 10 follow 4) and are passed unchanged to
    ''' DisplayPlaneStresses, so they must not be renumbered. The attribute text labels each member.
    ''' </summary>
    Public Enum eComponentStress
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("S11")> _
        S11 = 1
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("S22")> _
        S22 = 2
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("S33")> _
        S33 = 3
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("S12")> _
        S12 = 4
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("SMax")> _
        SMax = 7
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("SMin")> _
        SMin = 9
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("SVM")> _
        SVM = 10
    End Enum


    ''' <summary>
    ''' The value chosen here decides whether the Set Groups command is enabled, through
    ''' StressAveragingOverObjectsAndGroupsSelected.
    ''' </summary>
    Public Enum eStressAveraging
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("None")> _
      None = 1
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("At All Joints")> _
      AtAllJoints = 2
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("Over Objects and Groups")> _
      OverObjectsAndGroups = 3
    End Enum


    ''' <summary>
    ''' User is kept only if the saved minimum and maximum are not both zero; Apply switches a User
    ''' choice with a 0 to 0 range back to Auto.
    ''' </summary>
    Public Enum eContourRangeType
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("Auto")> _
     Auto = 1
        <DisplayPlaneStressesViewModel.cDescriptionAttribute("User")> _
       User = 2
    End Enum


    Private _ComponentStress As eComponentStress
    Private _StressAveraging As eStressAveraging
    Private _ContourRangeType As eContourRangeType
    ''' <summary>
    ''' Contour limits are held as cValueDouble so the unit conversion and validation attributes on
    ''' ContourMin and ContourMax can apply. DoNewActions does not restore them from the shared
    ''' values.
    ''' </summary>
    Private _ContourMin As cValueDouble
    Private _ContourMax As cValueDouble
    Private _ShowDeformedShape As Boolean
    Private _ShowContinuousContours As Boolean

    'Shared data used to start up the dialog
    Protected Shared SavedSelectedCaseComboName As String = ""
    Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
    Protected Shared SavedPhaseAngle As Double = 0
    Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps
    Protected Shared SavedStepNumber As Integer = 1
    Protected Shared SavedModeNumber As Integer = 1
    Protected Shared SavedTimeStep As Double = 0.0
    Protected Shared SavedFrequency As Double = 0.0
    Protected Shared SavedRMS As Double = 0.0
    ''' <summary>
    ''' These Private Shared values hold the stress-specific settings that persist between openings
    ''' of the dialog. The initializers match the values that ResetFormToDefaultValues writes.
    ''' </summary>
    Private Shared SavedComponentStress As eComponentStress = eComponentStress.S11
    Private Shared SavedStressAveraging As eStressAveraging = eStressAveraging.AtAllJoints
    Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
    Private Shared SavedContourMin As Double = 0
    Private Shared SavedContourMax As Double = 0
    Private Shared SavedShowDeformedShape As Boolean = False
    Private Shared SavedShowContinuousContours As Boolean = False
    Private _FormIsLoading As Boolean

    ''' <summary>
    ''' Set only by UpdateAreaSectionFlags and exposed read-only through PlaneSectionsExist.
    ''' </summary>
    Private m_PlaneSectionsExist As Boolean

    ''' <summary>
    ''' Passes NotSet as the view action and then runs the same startup steps as the other
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSet) 'Just until new is changed to take a viewAction

        _FormIsLoading = True
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Both constructors set the loading flag before DoNewActions, so the flag is already True
    ''' while shared values are copied in.
    ''' </summary>
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)

        _FormIsLoading = True
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Copies the shared saved settings into the backing fields without going through the property
    ''' setters, so no change notifications or command refreshes fire during construction.
    ''' </summary>
    Protected Overrides Sub DoNewActions()
        _SelectedCaseComboName = SavedSelectedCaseComboName
        _SteadyStateType = SavedSteadyStateType
        _MultiValueType = SavedMultiValueType
        _ComponentStress = SavedComponentStress
        _StressAveraging = SavedStressAveraging
        _ContourRangeType = SavedContourRangeType
        _ShowDeformedShape = SavedShowDeformedShape
        _ShowContinuousContours = SavedShowContinuousContours

        ' Subscribes so that any later change to area sections recomputes PlaneSectionsExist
        ' through PropertiesChanged.
        AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
        _FormIsLoading = True
        UpdateAreaSectionFlags()
        _FormIsLoading = False

        ' The base actions run last, after this class's fields already hold their restored values.
        MyBase.DoNewActions()
    End Sub


    ''' <summary>
    ''' Requests the plane-stresses view kind and passes Nothing as the second argument.
    ''' </summary>
    Protected Overrides Sub CreateViewNow()
        CreateView(ViewEnum.DisplayPlaneStresses, Nothing)
    End Sub

    ''' <summary>
    ''' Setter only stores and notifies. The value reaches the model only when Apply copies it into
    ''' SavedComponentStress.
    ''' </summary>
    Public Property ComponentStress As eComponentStress
        Get
            Return _ComponentStress
        End Get
        Set(ByVal value As eComponentStress)
            _ComponentStress = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ComponentStress))
        End Set
    End Property

    ''' <summary>
    ''' Changing the averaging mode also changes three derived radio-button flags and whether Set
    ''' Groups can run, so all of them are announced here.
    ''' </summary>
    Public Property StressAveraging As eStressAveraging
        Get
            Return _StressAveraging
        End Get
        Set(ByVal value As eStressAveraging)
            _StressAveraging = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveraging))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingNoneSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingAtAllJointsSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingOverObjectsAndGroupsSelected))
            ' The command getter builds a new instance each time. Raising the property change
            ' right after makes the binding fetch a new command whose CanExecute reflects the new
            ' mode.
            SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SetStressAveragingGroupsCommand))
        End Set
    End Property

    ''' <summary>
    ''' Derived flags such as this let each radio button bind to its own Boolean while the state
    ''' lives in one enum field.
    ''' </summary>
    Public ReadOnly Property StressAveragingNoneSelected As Boolean
        Get
            Return _StressAveraging = eStressAveraging.None
        End Get
    End Property

    Public ReadOnly Property StressAveragingAtAllJointsSelected As Boolean
        Get
            Return _StressAveraging = eStressAveraging.AtAllJoints

        End Get
    End Property

    Public ReadOnly Property StressAveragingOverObjectsAndGroupsSelected As Boolean
        Get
            Return _StressAveraging = eStressAveraging.OverObjectsAndGroups
        End Get
    End Property

    ''' <summary>
    ''' Like StressAveraging, the setter also announces the two derived Auto and User flags so both
    ''' radio buttons refresh.
    ''' </summary>
    Public Property ContourRangeType As eContourRangeType
        Get
            Return _ContourRangeType
        End Get
        Set(ByVal value As eContourRangeType)
            _ContourRangeType = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeTypeUserSelected))
        End Set
    End Property

    Public ReadOnly Property ContourRangeTypeAutoSelected As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.Auto
        End Get
    End Property

    Public ReadOnly Property ContourRangeTypeUserSelected As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User
        End Get
    End Property

    ''' <summary>
    ''' The attributes name the display unit type, the text box converter and two validation rules
    ''' (input required and number check) that the binding infrastructure applies to this value.
    ''' </summary>
    <UnitType(CType(43, cDisplayUnit.eType))> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), _
                GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property ContourMin As cValueDouble
        Get
            Return _ContourMin
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMin = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMin))
        End Set
    End Property

    <UnitType(CType(43, cDisplayUnit.eType))> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), _
                GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property ContourMax As cValueDouble
        Get
            Return _ContourMax
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMax = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMax))
        End Set
    End Property

    ''' <summary>
    ''' Plain stored option. It is sent to the model only after Apply saves it as
    ''' SavedShowDeformedShape.
    ''' </summary>
    Public Property ShowDeformedShape As Boolean
        Get
            Return _ShowDeformedShape
        End Get
        Set(ByVal value As Boolean)
            _ShowDeformedShape = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowDeformedShape))
        End Set
    End Property

    Public Property ShowContinuousContours As Boolean
        Get
            Return _ShowContinuousContours
        End Get
        Set(ByVal value As Boolean)
            _ShowContinuousContours = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowContinuousContours))
        End Set
    End Property

    ''' <summary>
    ''' Bound by the view to reflect whether any live area object uses a live plane-type shell
    ''' section.
    ''' </summary>
    Public ReadOnly Property PlaneSectionsExist As Boolean
        Get
            Return m_PlaneSectionsExist
        End Get
    End Property

    ''' <summary>
    ''' A new command is built on every read, capturing whether Over Objects and Groups is currently
    ''' selected. The captured flag becomes its CanExecute result and does not change afterwards.
    ''' </summary>
    Public ReadOnly Property SetStressAveragingGroupsCommand As SetStressAveragingGroupsCommandDelegate
        Get
            Return New SetStressAveragingGroupsCommandDelegate(AddressOf SetStressAveragingGroups, StressAveragingOverObjectsAndGroupsSelected)
        End Get
    End Property

    ''' <summary>
    ''' Always executable, because the base DelegateCommand's CanExecute is not overridden here.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Uses a command subclass whose CanExecute always returns True.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property

    ''' <summary>
    ''' Key under which this dialog's strings are looked up. The txt properties below each pass
    ''' their English text to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayPlaneStresses"
        End Get
    End Property

    Public ReadOnly Property txtDisplayPlaneStresses As String
        Get
            Return GetTranslation("Display Plane Stresses")
        End Get
    End Property
    Public ReadOnly Property txtContourRange As String
        Get
            Return GetTranslation("Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtAutomaticContourRange As String
        Get
            Return GetTranslation("Automatic Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtUserDefinedContourRange As String
        Get
            Return GetTranslation("User Defined Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtMinimumValueforUserContourRange As String
        Get
            Return GetTranslation("Minimum Value for User Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtMaximumValueforUserContourRange As String
        Get
            Return GetTranslation("Maximum Value for User Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtStressAveraging As String
        Get
            Return GetTranslation("Stress Averaging")
        End Get
    End Property
    Public ReadOnly Property txtAtAllJoints As String
        Get
            Return GetTranslation("At All Joints")
        End Get
    End Property
    Public ReadOnly Property txtOverObjectsAndGroups As String
        Get
            Return GetTranslation("Over Objects and Groups")
        End Get
    End Property
    Public ReadOnly Property txtSetGroups As String
        Get
            Return GetTranslation("Set Groups...")
        End Get
    End Property
    Public ReadOnly Property txtMiscellaneousOptions As String
        Get
            Return GetTranslation("Miscellaneous Options")
        End Get
    End Property
    Public ReadOnly Property txtShowDeformedShape As String
        Get
            Return GetTranslation("Show Deformed Shape")
        End Get
    End Property
    Public ReadOnly Property txtShowContinuousContours As String
        Get
            Return GetTranslation("Show Continuous Contours (Enhanced Graphics)")
        End Get
    End Property
    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtS11 As String
        Get
            Return GetTranslation("S11")
        End Get
    End Property
    Public ReadOnly Property txtS22 As String
        Get
            Return GetTranslation("S22")
        End Get
    End Property
    Public ReadOnly Property txtS33 As String
        Get
            Return GetTranslation("S33")
        End Get
    End Property
    Public ReadOnly Property txtS12 As String
        Get
            Return GetTranslation("S12")
        End Get
    End Property
    Public ReadOnly Property txtSMax As String
        Get
            Return GetTranslation("SMax")
        End Get
    End Property
    Public ReadOnly Property txtSMin As String
        Get
            Return GetTranslation("SMin")
        End Get
    End Property
    Public ReadOnly Property txtSVM As String
        Get
            Return GetTranslation("SVM")
        End Get
    End Property

    ''' <summary>
    ''' Help topic identifiers that the base class uses for this dialog.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayPlaneStresses
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayPlaneStresses
        End Get
    End Property

    ''' <summary>
    ''' Answers True to the base class's query, so envelope maximum and minimum are included for
    ''' this dialog.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Shared fields belong to this class only, so these overrides are how the base class reads
    ''' this dialog's remembered case name and step values.
    ''' </summary>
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
    ''' Asks whether the current window's display matches this dialog's kind, and assigns through
    ''' the property only when the answer differs from the stored field, so an unchanged value never
    ''' re-runs the setter.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim tempCurrentPWDataIsForForm As Boolean = IsCurrentDisplayPlaneStresses()

        If tempCurrentPWDataIsForForm = _CurrentPWDataIsForForm Then
            'No need to do anything
        Else
            CurrentPWDataIsForForm = tempCurrentPWDataIsForForm
        End If
    End Sub

    ''' <summary>
    ''' Order matters: validate, normalise the step, save to shared fields, then send only the saved
    ''' values. A validation failure returns before anything is saved or sent.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' Without a view there is nothing to validate, so the saved settings are applied directly.
        If Not _View Is Nothing Then
            If Not ValidateView(_View) Then
                Return
            End If
        End If

        ' SaveSharedData runs after CheckStepNumber, so the saved step values reflect any
        ' adjustment it makes.
        CheckStepNumber()
        SaveSharedData()
        ' A Nothing or empty case name means nothing is selected, so no display is requested and
        ' CheckCurrentPWDataIsForForm is not called.
        If Not SavedSelectedCaseComboName Is Nothing Then
            If SavedSelectedCaseComboName <> "" Then
                ' The model takes a Boolean that is True only for the phase-angle steady-state
                ' choice. Magnitude or any other choice sends False.
                Dim steadyStateGroup As Boolean = SavedSteadyStateType = eSteadyStateType.PhaseAngle
                ' Stays 1 unless the Steps branch below replaces it, for example when envelopes
                ' are chosen or when the case type is not listed.
                Dim stepNumber As Integer = 1
                Dim isCase As Integer
                Dim caseOrCombo As Integer
                ' If the name cannot be resolved to a case or combination, the whole display
                ' request is skipped.
                If GetCaseOrCombo(SavedSelectedCaseComboName, isCase, caseOrCombo) Then
                    ' Only the Steps multivalue type needs a step index. Any other type sends the
                    ' default of 1.
                    If SavedMultiValueType = eMultiValueType.Steps Then
                        If caseOrCombo = eCaseOrCombo.IsCase Then
                            ' The case type decides which dialog field carries the user's choice.
                            ' Step and mode numbers are used as they are, while time, frequency
                            ' and RMS values are converted to a step index by
                            ' ConvertCaseXToStepNumber.
                            Select Case AnalysisCase(isCase).casetype
                                Case CType(1, eLoadCaseType), CType(2, eLoadCaseType), _
                                          CType(4, eLoadCaseType), CType(9, eLoadCaseType), _
                                          CType(13, eLoadCaseType), CType(16, eLoadCaseType), CType(17, eLoadCaseType) 'Multivalued cases where stepnumber used
                                    stepNumber = SavedStepNumber
                                Case CType(3, eLoadCaseType), CType(10, eLoadCaseType)  'Multivalued cases where modenumber used
                                    stepNumber = SavedModeNumber
                                Case CType(5, eLoadCaseType), CType(6, eLoadCaseType), _
                                          CType(7, eLoadCaseType), CType(8, eLoadCaseType)  'Multivalue cases where TimeStep is used
                                    'Coding that calculates timestep where TimeStep is used.
                                    stepNumber = ConvertCaseXToStepNumber(caseOrCombo, isCase, SavedTimeStep)
                                ' Same conversion as the time-step branch but fed the saved
                                ' frequency, for example a frequency the user typed is turned into
                                ' the step index that the model expects.
                                Case CType(11, eLoadCaseType)  'Multivalue case where stepnumber is used.
                                    stepNumber = ConvertCaseXToStepNumber(caseOrCombo, isCase, SavedFrequency)
                                    'Frequency
                                Case CType(12, eLoadCaseType)  'Multivalue case where stepnumber is used
                                    stepNumber = ConvertCaseXToStepNumber(caseOrCombo, isCase, SavedRMS)
                                    'RMS
                                Case Else 'Else statement needed for cases where multivalued not needed but uses stepnumber
                            End Select
                        Else
                            ' For a combination the saved step number is used only when the
                            ' combination is multi-step; otherwise the default of 1 is sent.
                            If Combo(isCase).multiStep Then
                                stepNumber = SavedStepNumber
                            End If
                        End If
                    End If
                    'Send Data
                    If _ContourRangeType = eContourRangeType.User Then
                        ' Example: the user picks User but leaves minimum and maximum at 0. Apply
                        ' switches to Auto through the property, so the radio buttons update, and
                        ' also overwrites the shared range type saved moments earlier.
                        If SavedContourMin = 0 And SavedContourMax = 0 Then
                            ContourRangeType = eContourRangeType.Auto
                            SavedContourRangeType = _ContourRangeType
                        End If
                    End If
                    ' Computed after the fallback above, so a 0 to 0 user range is sent as
                    ' automatic.
                    Dim automaticContourRange As Boolean = _ContourRangeType = eContourRangeType.Auto

                    ' Every argument except stepNumber and the range flag comes from the Shared
                    ' fields just written, which keeps the model call consistent with what the
                    ' next dialog instance will restore.
                    DisplayPlaneStresses(SavedSelectedCaseComboName, steadyStateGroup, SavedPhaseAngle, _
        SavedMultiValueType, stepNumber, automaticContourRange, SavedContourMin, SavedContourMax, _
        SavedStressAveraging, SavedShowDeformedShape, SavedShowContinuousContours, SavedComponentStress)
                    ' Rechecked after sending, because the display just requested may now match
                    ' this dialog's kind.
                    CheckCurrentPWDataIsForForm()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every current dialog value into the Shared fields. Apply calls it only after
    ''' validation passes, and these fields are what the next instance and the model call read.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCaseComboName = _SelectedCaseComboName
        SavedSteadyStateType = _SteadyStateType
        ' Step-related values are read through their cValueDouble or property wrappers and stored
        ' as plain numbers.
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType
        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value
        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value
        SavedComponentStress = _ComponentStress
        SavedStressAveraging = _StressAveraging
        SavedContourRangeType = _ContourRangeType
        SavedContourMin = _ContourMin.Value
        SavedContourMax = _ContourMax.Value
        SavedShowDeformedShape = _ShowDeformedShape
        SavedShowContinuousContours = _ShowContinuousContours
    End Sub

    ''' <summary>
    ''' Refreshes the command's enabled state and re-announces the property so bindings pick up the
    ''' change.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("ApplyCommand")
    End Sub

    Protected Overrides Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("OKCommand")
    End Sub

    ''' <summary>
    ''' Announces each unit-bearing value so its text is redrawn in the new units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.PhaseAngle))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.TimeStep))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.Frequency))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMin))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMax))
        ' Assigning each Value to itself runs the cValueDouble setter again, so whatever that
        ' setter does on assignment happens again under the new units.
        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
        ContourMin.Value = ContourMin.Value
        ContourMax.Value = ContourMax.Value
    End Sub

    ''' <summary>
    ''' Handler for the AreaSectionsChanged event subscribed in DoNewActions.
    ''' </summary>
    Protected Sub PropertiesChanged()
        UpdateAreaSectionFlags()
    End Sub

    ''' <summary>
    ''' Recomputes PlaneSectionsExist from scratch on each call, so removed or added sections are
    ''' seen.
    ''' </summary>
    Private Sub UpdateAreaSectionFlags()
        'The area objects need to be refreshed each time
        GetAreaObjects(NumberAreaObjects, AreaObjects)
        'The area sections need to be refreshed
        GetShellSections(NumberShellSections, ShellSection)

        ' Starts from False so that a model with no qualifying area objects, including zero area
        ' objects, reports no plane sections.
        m_PlaneSectionsExist = False
        ' Area objects are indexed from 1 to NumberAreaObjects. The loop stops at the first match,
        ' because one plane element is enough to set the flag.
        For i As Integer = 1 To NumberAreaObjects
            If AreaObjects(i).alive Then
                Dim propnum As Integer = AreaObjects(i).prop
                ' The area object's prop value indexes ShellSection, and both the area object and
                ' its section must be alive for the match to count.
                If ShellSection(propnum).alive And ShellSection(propnum).ElementType = eShellType.Plane Then
                    'At least one plane element exists
                    m_PlaneSectionsExist = True
                    Exit For
                End If
            End If
        Next i
        ' Announced on every call, even if the value did not change.
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.PlaneSectionsExist))
    End Sub


    ''' <summary>
    ''' Opens group selection through SelectGroupNames. The command that calls it is enabled only
    ''' under Over Objects and Groups averaging.
    ''' </summary>
    Private Sub SetStressAveragingGroups()
        SelectGroupNames()
    End Sub

    ''' <summary>
    ''' Restores the same defaults as the Shared field initializers, writing backing fields
    ''' directly, and then notifies all bindings at once.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()

        'Save SelectedCaseComboName and set to "" so following function call will reset value
        Dim tempComboName As String = SavedSelectedCaseComboName
        ' Blanking the saved name makes UpdateCaseComboNameList choose a default selection, and
        ' the saved name is restored afterwards so a default reset alone does not change what the
        ' next dialog instance remembers.
        SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("")
        SavedSelectedCaseComboName = tempComboName

        ' Step-related defaults: magnitude, Steps, step and mode 1, and zero for phase angle,
        ' time, frequency and RMS.
        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0
        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0

        ' Stress defaults: S11, averaging at all joints, automatic range, both display options
        ' off. The contour limit values are not changed here.
        _ComponentStress = eComponentStress.S11
        _StressAveraging = eStressAveraging.AtAllJoints
        _ContourRangeType = eContourRangeType.Auto
        _ShowDeformedShape = False
        _ShowContinuousContours = False
        ' Recomputed as well, so the plane-section flag reflects the model at the time of reset.
        UpdateAreaSectionFlags()

        ' Needed because the setters were bypassed above, so no notifications have fired yet.
        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Raises change notifications for every property the dialog binds to, including base-class
    ''' case and multivalue properties, after fields were written without their setters. Both reset
    ''' paths depend on it.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.CaseComboNameList))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.CaseOrComboExists))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.NoCaseOrComboExists))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))

        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SteadyStateCaseSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SteadyStatePhaseAngleSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.CaseWithStepLabelHasStepsSelected))

        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsMultivalued))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsEnvelopes))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsStepNumber))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsModeNumber))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsTimeStep))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsFrequency))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsRMS))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MultiValueType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowStepNumberTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowModeNumberTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowTimeStepTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowFrequencyTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowRMSTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowUpDownButton))

        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StepText))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StepUnitsText))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.GetOneStepLabel))

        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsNotModalCase))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.IsNotModalOrBucklingCase))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MultivaluedGroupBoxEnabled))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MultiValueTypeIsSteps))

        ' Command states are re-queried before SetMultiValueTypeWhenNewCaseComboSelected runs, so
        ' it sees refreshed move-up and move-down commands.
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.MoveDownCommand))
        ' Lets the base class adjust the multivalue type for the case or combination that is now
        ' selected.
        SetMultiValueTypeWhenNewCaseComboSelected()

        ' Stress, averaging, contour and display options, including derived flags and the Set
        ' Groups command, mirror what their own setters would have announced.
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ComponentStress))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveraging))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingNoneSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingAtAllJointsSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.StressAveragingOverObjectsAndGroupsSelected))
        SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.SetStressAveragingGroupsCommand))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeTypeAutoSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourRangeTypeUserSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMax))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMin))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowDeformedShape))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ShowContinuousContours))

        ' OK and Apply are refreshed last, after every other value the dialog depends on has been
        ' announced.
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Loads the settings currently shown in the window into the dialog. It is the reverse of
    ''' Apply: the single step number is mapped back onto whichever dialog field the case type uses.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()

        Dim steadyStateGroup As Boolean
        Dim currentPhaseAngle As Double
        Dim currentMultiValueType As eMultiValueType
        Dim stepNumber As Integer
        Dim automaticContourRange As Boolean
        Dim minValue As Double
        Dim maxValue As Double
        Dim currentStressAveraging As eStressAveraging
        Dim currentShowDeformedShape As Boolean
        Dim showContinuousAbove As Boolean
        Dim currentComponentStress As eComponentStress


        Dim currentCaseOrCombinationName As String = ""
        ' Fills every local by reference with the current window's display settings, including a
        ' single step number.
        GetCurrentDisplayPlaneStresses(currentCaseOrCombinationName, steadyStateGroup, currentPhaseAngle, currentMultiValueType, _
            stepNumber, automaticContourRange, minValue, maxValue, currentStressAveraging, currentShowDeformedShape, _
            showContinuousAbove, currentComponentStress)

        ' A True steady-state flag maps to PhaseAngle, and anything else leaves Magnitude set just
        ' above.
        _SelectedCaseComboName = currentCaseOrCombinationName
        _SteadyStateType = eSteadyStateType.Magnitude
        If steadyStateGroup Then
            _SteadyStateType = eSteadyStateType.PhaseAngle
        End If
        _PhaseAngle.Value = currentPhaseAngle
        _MultiValueType = currentMultiValueType
        ' All step fields are cleared first so that only the one matching the case type carries
        ' the current value.
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0

        'Establish the correct values
        Dim outCaseOrComboNumber As Integer
        Dim outIsCase As Integer
        ' A name that does not resolve leaves every step field at its cleared default.
        If GetCaseOrCombo(_SelectedCaseComboName, outCaseOrComboNumber, outIsCase) Then
            If outIsCase = eCaseOrCombo.IsCase Then
                ' Example: for a case type listed as using mode number, a current step number of 3
                ' sets the mode number to 3 and the step number stays 1. Time, frequency and RMS
                ' cases convert the step back with ConvertCaseStepNumberToX.
                Select Case AnalysisCase(outCaseOrComboNumber).casetype
                    Case CType(1, eLoadCaseType), CType(2, eLoadCaseType), _
                              CType(4, eLoadCaseType), CType(9, eLoadCaseType), _
                              CType(13, eLoadCaseType), CType(16, eLoadCaseType), CType(17, eLoadCaseType) 'Multivalued cases where stepnumber used
                        _StepNumber.Value = stepNumber
                    Case CType(3, eLoadCaseType), CType(10, eLoadCaseType) 'Multivalued cases where modenumber used
                        _ModeNumber.Value = stepNumber
                    Case CType(5, eLoadCaseType), CType(6, eLoadCaseType), _
                              CType(7, eLoadCaseType), CType(8, eLoadCaseType) 'Multivalue cases where TimeStep is used
                        'Coding that calculates timestep where TimeStep is used.
                        _TimeStep.Value = ConvertCaseStepNumberToX(outIsCase, outCaseOrComboNumber, stepNumber)
                    Case CType(11, eLoadCaseType) 'Multivalue case where stepnumber is used.
                        _Frequency.Value = ConvertCaseStepNumberToX(outIsCase, outCaseOrComboNumber, stepNumber)
                    Case CType(12, eLoadCaseType) 'Multivalue case where stepnumber is used
                        _RMS.Value = ConvertCaseStepNumberToX(outIsCase, outCaseOrComboNumber, stepNumber)
                    Case Else 'Else statement needed for cases where multivalued not needed but uses stepnumber
                End Select
            Else
                ' As in Apply, a combination uses the step number only when it is multi-step.
                If Combo(outCaseOrComboNumber).multiStep Then
                    _StepNumber.Value = stepNumber
                End If
            End If
        End If

        ' The model reports the range as a Boolean, and it is mapped onto the two-value enum here.
        ' The limits are copied whichever mode is set.
        If automaticContourRange Then
            _ContourRangeType = eContourRangeType.Auto
        Else
            _ContourRangeType = eContourRangeType.User
        End If
        _ContourMin.Value = minValue
        _ContourMax.Value = maxValue
        _StressAveraging = currentStressAveraging
        _ShowDeformedShape = currentShowDeformedShape
        _ShowContinuousContours = showContinuousAbove
        _ComponentStress = currentComponentStress

        ' All fields were set directly, so one full notification pass updates the view.
        Me.OnPropertyChangedForReset()

    End Sub

    ''' <summary>
    ''' Description attribute tied to this class through MyType, so the base attribute can resolve
    ''' the enum descriptions declared inside it.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplayPlaneStressesViewModel)
            End Get
        End Property
    End Class 'cDescriptionAttribute

    ''' <summary>
    ''' Command whose enabled state is fixed when it is constructed, which is why the
    ''' SetStressAveragingGroupsCommand property builds a new one on every read.
    ''' </summary>
    Public Class SetStressAveragingGroupsCommandDelegate

        Inherits DelegateCommand

        Private _stressAveragingOverObjectsAndGroupsSelected As Boolean

        Public Sub New(action As Action, stressAveragingOverObjectsAndGroupsSelected As Boolean)
            MyBase.New(action)
            _stressAveragingOverObjectsAndGroupsSelected = stressAveragingOverObjectsAndGroupsSelected
        End Sub

        ''' <summary>
        ''' Returns the flag captured at construction and ignores the parameter.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _stressAveragingOverObjectsAndGroupsSelected
        End Function
    End Class

    ''' <summary>
    ''' Command that overrides CanExecute only to return True.
    ''' </summary>
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate

        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Handles the two contour limit text boxes here and sends every other property name to the
    ''' base class. A Nothing box returns False without any setup.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean

        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim tempType As Type = GetType(DisplayPlaneStressesViewModel)

        Select Case propertyName
            Case "ContourMin"
                Dim tempPropertyName As String = GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMin)
                ' Hands the saved shared limit and the backing cValueDouble to SetTextBoxDouble
                ' together with this type and the resolved property name.
                Call SetTextBoxDouble(oneTextBox, propertyName, tempType, tempPropertyName, SavedContourMin, _ContourMin)
                Return True
            Case "ContourMax"
                Dim tempPropertyName As String = GetPropertyName(Function(obj As DisplayPlaneStressesViewModel) obj.ContourMax)
                Call SetTextBoxDouble(oneTextBox, propertyName, tempType, tempPropertyName, SavedContourMax, _ContourMax)
                Return True
            ' Returns whatever the base class returns for names this class does not handle.
            Case Else
                Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Select
    End Function

End Class
End Namespace
