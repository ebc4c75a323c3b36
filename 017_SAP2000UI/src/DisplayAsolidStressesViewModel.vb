' Backs a dialog where the user picks a load case or combination and sets stress-contour options
' for asolid area sections, then passes those choices to a host callback that draws them. Dialog
' state lives in instance fields, and the last applied choices live in Shared Saved* fields, so
' each new instance starts from what was applied before. The constructor copies Saved* into the
' fields. Apply copies the fields back through SaveSharedData and then reads only the Saved*
' values when it calls the display callback. Depending on the analysis case type, Apply turns
' saved time, frequency or RMS values into a step number, and ResetFormToCurrentWindowSettings
' turns a step number back into those values. The flag for whether asolid sections exist is
' recomputed at construction, on reset to defaults, and whenever the area-sections-changed event
' fires.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.Windows.Controls
Imports CSIMDIForm.cEnumerations

Namespace SAP2000UI

''' <summary>
''' Case and combo selection, steady-state and multi-value handling, text box plumbing and the
''' OK/Apply commands come from the base class; this class adds the stress-specific options and
''' supplies the base class with its own saved values through the Get* overrides.
''' </summary>
Public Class DisplayAsolidStressesViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection
#Region "Private variables, etc"
    Private _ComponentStress As eComponentStress
    Private _StressAveraging As eStressAveraging
    Private _ContourRangeType As eContourRangeType
    ''' <summary>
    ''' Wrappers for the user contour limits, shown in stress units. SaveSharedData,
    ''' UnitsWereChanged and ResetFormToCurrentWindowSettings all read or write their Value, so both
    ''' must hold an object before any of those run.
    ''' </summary>
    Private _ContourMin, _ContourMax As cValueDouble
    Private _ShowDeformedShape, _ShowContinuousContours As Boolean

    ''' <summary>
    ''' Shared across every instance for the life of the process. The base class reads these through
    ''' the Get* overrides below, and SaveSharedData overwrites them on each Apply. The initial
    ''' values are what a first-ever dialog shows.
    ''' </summary>
    Protected Shared SavedSelectedCaseComboName As String = ""
    Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
    Protected Shared SavedPhaseAngle As Double = 0.0
    Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps
    Protected Shared SavedStepNumber As Integer = 1
    Protected Shared SavedModeNumber As Integer = 1
    Protected Shared SavedTimeStep As Double = 0.0
    Protected Shared SavedFrequency As Double = 0.0
    Protected Shared SavedRMS As Double = 0.0

    ''' <summary>
    ''' Saved copies of the stress-specific options. Their initial values match the defaults that
    ''' ResetFormToDefaultValues writes into the fields, so a reset gives the same result as a first
    ''' opening.
    ''' </summary>
    Private Shared SavedComponentStress As eComponentStress = eComponentStress.S11
    Private Shared SavedStressAveraging As eStressAveraging = eStressAveraging.AtAllJoints
    Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
    Private Shared SavedContourMin As Double = 0.0
    Private Shared SavedContourMax As Double = 0.0
    Private Shared SavedShowDeformedShape As Boolean = False
    Private Shared SavedShowContinuousContours As Boolean = False

    ''' <summary>
    ''' Set True while DoNewActions runs the first area-section scan, and False once that scan is
    ''' done.
    ''' </summary>
    Private _FormIsLoading As Boolean = True
    ''' <summary>
    ''' True when at least one live area object uses a live shell section whose ElementType is 2.
    ''' Computed only by UpdateAreaSectionFlags.
    ''' </summary>
    Private m_AsolidSectionsExist As Boolean
#End Region

#Region "Attribute classes"
    ''' <summary>
    ''' Description attribute whose MyType override ties each enum description below to this view
    ''' model's type; the base class does the work with the description string handed to the
    ''' constructor.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(DisplayAsolidStressesViewModel)
            End Get
        End Property
    End Class
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' The numeric values have gaps (1 to 4, then 7, 9, 10), and the chosen member is passed
    ''' unchanged to the DisplayAsolidStresses callback and read back from
    ''' GetCurrentDisplayAsolidStresses. Renumbering a member changes what the host receives.
    ''' </summary>
    Enum eComponentStress
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("S11")> S11 = 1
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("S22")> S22 = 2
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("S33")> S33 = 3
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("S12")> S12 = 4
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("SMax")> SMax = 7
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("SMin")> SMin = 9
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("SVM")> SVM = 10
    End Enum

    ''' <summary>
    ''' Passed as-is to the display callback. The three members back the three
    ''' StressAveraging*Selected flags that drive the radio buttons.
    ''' </summary>
    Enum eStressAveraging
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("None")> None = 1
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("At All Joints")> AtAllJoints = 2
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("Over Objects and Groups")> OverObjectsAndGroups = 3
    End Enum

    ''' <summary>
    ''' Apply maps this to a single Boolean for the callback, where True means Auto.
    ''' ResetFormToCurrentWindowSettings maps that Boolean back.
    ''' </summary>
    Enum eContourRangeType
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("Auto")> Auto = 1
        <DisplayAsolidStressesViewModel.cDescriptionAttribute("User")> User = 2
    End Enum
#End Region

#Region "Construction"
    ''' <summary>
    ''' Both constructors run the base constructor first and then DoNewActions, so the saved values
    ''' are restored after the base class is set up.
    ''' </summary>
    Public Sub New()
        'Used to keep Sub New in the Constructor Category in UML diagram.
        MyBase.New()
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        'Used to keep Sub New in the Constructor Category in UML diagram.
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Restores the case name, steady-state type, multi-value type and stress options from the
    ''' shared saved values. The contour limits are not copied here; SetTextBox seeds the limit text
    ''' boxes from SavedContourMin and SavedContourMax instead. The base DoNewActions runs last, so
    ''' it sees the restored fields.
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

        'Capture when areas properties are changed in case we have to update asolid section flag
        AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged

        ' The first scan fills AsolidSectionsExist before the view is built; the loading flag
        ' brackets only this call.
        _FormIsLoading = True
        UpdateAreaSectionFlags()
        _FormIsLoading = False
        MyBase.DoNewActions()
    End Sub
#End Region

#Region "Overriden Methods"
    Protected Overrides Sub CreateViewNow()
        CreateView(ViewEnum.DisplayAsolidStresses, Nothing)
    End Sub
#End Region

#Region "Public Properties & Methods"
    ''' <summary>
    ''' Each setter stores the value and then raises PropertyChanged. The name comes from a lambda
    ''' through cReflectionHelper, so renaming the property keeps the notification in step.
    ''' </summary>
    Public Property ComponentStress() As eComponentStress
        Get
            Return _ComponentStress
        End Get
        Set(ByVal value As eComponentStress)
            _ComponentStress = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eComponentStress)(Function(obj) obj.ComponentStress))
        End Set
    End Property

    ''' <summary>
    ''' Besides the property itself, the setter notifies the three radio-button flags and the group
    ''' command. The command captures the selection when it is created, so bound controls must fetch
    ''' a new instance to see the change.
    ''' </summary>
    Public Property StressAveraging() As eStressAveraging
        Get
            Return _StressAveraging
        End Get
        Set(ByVal value As eStressAveraging)
            _StressAveraging = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eStressAveraging)(Function(obj) obj.StressAveraging))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingNoneSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingAtAllJointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingOverObjectsAndGroupsSelected))
            SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
            ' Raising PropertyChanged for the command makes bindings read the getter again, which
            ' builds a command from the new selection. For example, switching to
            ' OverObjectsAndGroups enables the Set Groups button.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, SetStressAveragingGroupsCommandDelegate)(Function(obj) obj.SetStressAveragingGroupsCommand))
        End Set
    End Property
    ''' <summary>
    ''' One of three mutually exclusive flags computed from _StressAveraging for radio-button
    ''' binding; exactly one is True for any member of eStressAveraging.
    ''' </summary>
    Public ReadOnly Property StressAveragingNoneSelected() As Boolean
        Get
            Return _StressAveraging = eStressAveraging.None
        End Get
    End Property
    Public ReadOnly Property StressAveragingAtAllJointsSelected() As Boolean
        Get
            Return _StressAveraging = eStressAveraging.AtAllJoints
        End Get
    End Property
    Public ReadOnly Property StressAveragingOverObjectsAndGroupsSelected() As Boolean
        Get
            Return _StressAveraging = eStressAveraging.OverObjectsAndGroups
        End Get
    End Property

    ''' <summary>
    ''' The setter also notifies the Auto and User flags, so the radio buttons follow programmatic
    ''' changes such as the fallback to Auto in Apply.
    ''' </summary>
    Public Property ContourRangeType() As eContourRangeType
        Get
            Return _ContourRangeType
        End Get
        Set(ByVal value As eContourRangeType)
            _ContourRangeType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
        End Set
    End Property
    Public ReadOnly Property ContourRangeTypeAutoSelected() As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.Auto
        End Get
    End Property
    Public ReadOnly Property ContourRangeTypeUserSelected() As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User
        End Get
    End Property

    ''' <summary>
    ''' Shown and entered in stress units through the converter; the two validation rules check each
    ''' entry before it is accepted.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Stress),
     MultiValueConverter(GetType(TextBoxUnitConverter)),
     Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMin() As cValueDouble
        Get
            Return _ContourMin
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMin = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Stress),
     MultiValueConverter(GetType(TextBoxUnitConverter)),
     Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMax() As cValueDouble
        Get
            Return _ContourMax
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMax = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMax))
        End Set
    End Property

    Public Property ShowDeformedShape() As Boolean
        Get
            Return _ShowDeformedShape
        End Get
        Set(ByVal value As Boolean)
            _ShowDeformedShape = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowDeformedShape))
        End Set
    End Property
    Public Property ShowContinuousContours() As Boolean
        Get
            Return _ShowContinuousContours
        End Get
        Set(ByVal value As Boolean)
            _ShowContinuousContours = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowContinuousContours))
        End Set
    End Property

    ''' <summary>
    ''' Read-only to the view; its change notice is raised at the end of every
    ''' UpdateAreaSectionFlags run, whether or not the value changed.
    ''' </summary>
    Public ReadOnly Property AsolidSectionsExist() As Boolean
        Get
            Return m_AsolidSectionsExist
        End Get
    End Property

    ''' <summary>
    ''' Builds a new command on each read, fixing its enablement at the moment of the read. With
    ''' OverObjectsAndGroups selected CanExecute returns True; with None or AtAllJoints it returns
    ''' False.
    ''' </summary>
    Public ReadOnly Property SetStressAveragingGroupsCommand() As SetStressAveragingGroupsCommandDelegate
        Get
            Return New SetStressAveragingGroupsCommandDelegate(AddressOf SetStressAveragingGroups, StressAveragingOverObjectsAndGroupsSelected)
        End Get
    End Property
    ''' <summary>
    ''' A new command on each read that runs ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    ''' <summary>
    ''' A new command on each read that runs ResetFormToCurrentWindowSettings; its CanExecute always
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayAsolidStresses"
        End Get
    End Property
    ''' <summary>
    ''' Each txt property returns GetTranslation of a fixed English phrase, for use as label text in
    ''' the view.
    ''' </summary>
    Public ReadOnly Property txtDisplayAsolidStresses As String
        Get
            Return Me.GetTranslation("Display Asolid Stresses")
        End Get
    End Property
    Public ReadOnly Property txtContourRange() As String
        Get
            Return Me.GetTranslation("Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtAutomaticContourRange() As String
        Get
            Return Me.GetTranslation("Automatic Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtUserDefinedContourRange() As String
        Get
            Return Me.GetTranslation("User Defined Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtMinimumValueforUserContourRange() As String
        Get
            Return Me.GetTranslation("Minimum Value for User Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtMaximumValueforUserContourRange() As String
        Get
            Return Me.GetTranslation("Maximum Value for User Contour Range")
        End Get
    End Property
    Public ReadOnly Property txtStressAveraging() As String
        Get
            Return Me.GetTranslation("Stress Averaging")
        End Get
    End Property
    Public ReadOnly Property txtAtAllJoints() As String
        Get
            Return Me.GetTranslation("At All Joints")
        End Get
    End Property
    Public ReadOnly Property txtOverObjectsAndGroups() As String
        Get
            Return Me.GetTranslation("Over Objects and Groups")
        End Get
    End Property
    Public ReadOnly Property txtSetGroups() As String
        Get
            Return Me.GetTranslation("Set Groups...")
        End Get
    End Property
    Public ReadOnly Property txtMiscellaneousOptions() As String
        Get
            Return Me.GetTranslation("Miscellaneous Options")
        End Get
    End Property
    Public ReadOnly Property txtShowDeformedShape() As String
        Get
            Return Me.GetTranslation("Show Deformed Shape")
        End Get
    End Property
    Public ReadOnly Property txtShowContinuousContours() As String
        Get
            Return Me.GetTranslation("Show Continuous Contours (Enhanced Graphics)")
        End Get
    End Property
    Public ReadOnly Property txtComponent() As String
        Get
            Return Me.GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtS11() As String
        Get
            Return Me.GetTranslation("S11")
        End Get
    End Property
    Public ReadOnly Property txtS22() As String
        Get
            Return Me.GetTranslation("S22")
        End Get
    End Property
    Public ReadOnly Property txtS33() As String
        Get
            Return Me.GetTranslation("S33")
        End Get
    End Property
    Public ReadOnly Property txtS12() As String
        Get
            Return Me.GetTranslation("S12")
        End Get
    End Property
    Public ReadOnly Property txtSMax() As String
        Get
            Return Me.GetTranslation("SMax")
        End Get
    End Property
    Public ReadOnly Property txtSMin() As String
        Get
            Return Me.GetTranslation("SMin")
        End Get
    End Property
    Public ReadOnly Property txtSVM() As String
        Get
            Return Me.GetTranslation("SVM")
        End Get
    End Property
    Public ReadOnly Property txtShowSMaxAndSMidAAndSMinsArrows() As String
        Get
            Return Me.GetTranslation("Show SMax and SMid and SMin as Arrows")
        End Get
    End Property

    ''' <summary>
    ''' Help topics opened from this dialog in each host product.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayMenuDisplayAsolidStresses
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayMenuDisplayAsolidStresses
        End Get
    End Property
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' Returning True tells the base class that this dialog offers envelope max and min among its
    ''' multi-value choices.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' These overrides hand the base class this class's own shared values, so each dialog keeps its
    ''' own last case and step data.
    ''' </summary>
    Protected Overrides Function GetSavedSelectedCaseComboName() As String
        Return DisplayAsolidStressesViewModel.SavedSelectedCaseComboName
    End Function
    Protected Overrides Function GetSavedPhaseAngle() As Double
        Return DisplayAsolidStressesViewModel.SavedPhaseAngle
    End Function
    Protected Overrides Function GetSavedStepNumber() As Integer
        Return DisplayAsolidStressesViewModel.SavedStepNumber
    End Function
    Protected Overrides Function GetSavedModeNumber() As Integer
        Return DisplayAsolidStressesViewModel.SavedModeNumber
    End Function
    Protected Overrides Function GetSavedTimeStep() As Double
        Return DisplayAsolidStressesViewModel.SavedTimeStep
    End Function
    Protected Overrides Function GetSavedFrequency() As Double
        Return DisplayAsolidStressesViewModel.SavedFrequency
    End Function
    Protected Overrides Function GetSavedRMS() As Double
        Return DisplayAsolidStressesViewModel.SavedRMS
    End Function
    ''' <summary>
    ''' Asks the host whether the current window is showing asolid stresses. The property is
    ''' assigned only when the answer differs from the stored flag, so its setter runs only on a
    ''' real change.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim NewCPWDIFF As Boolean = CallBackDefinitions.IsCurrentDisplayAsolidStresses.Invoke
        If NewCPWDIFF <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = NewCPWDIFF
        End If
    End Sub
    ''' <summary>
    ''' Runs only when there is no view or the view validates. It normalizes the step, saves every
    ''' field into the shared values, and then builds the callback arguments from those shared
    ''' values alone. If the case name is empty or cannot be resolved, nothing is displayed, but the
    ''' values are still saved.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If _View Is Nothing OrElse MyBase.ValidateView(_View) Then
            ' Runs before SaveSharedData so that the saved step values come from the checked
            ' fields.
            CheckStepNumber()

            SaveSharedData()

            If DisplayAsolidStressesViewModel.SavedSelectedCaseComboName IsNot Nothing AndAlso DisplayAsolidStressesViewModel.SavedSelectedCaseComboName <> "" Then
                Dim LoadCaseNumber, ComboNumber As Integer
                Dim NewSteadyStateType As Boolean = (DisplayAsolidStressesViewModel.SavedSteadyStateType = eSteadyStateType.PhaseAngle)
                ' Default step passed when the multi-value type is not Steps, when a combo is not
                ' multistep, or when the case type matches none of the branches below.
                Dim NewStepYorYeOrYrOrTime As Integer = 1
                ' Resolves the name into a case number and a combo number; a False result skips
                ' the display and the window-flag check.
                If CallBackDefinitions.GetCaseOrCombo.Invoke(DisplayAsolidStressesViewModel.SavedSelectedCaseComboName, LoadCaseNumber, ComboNumber) Then
                    If DisplayAsolidStressesViewModel.SavedMultiValueType = eMultiValueType.Steps Then
                        ' A ComboNumber of 0 takes the analysis-case branch, indexed by
                        ' LoadCaseNumber; any other value takes the combo branch.
                        If ComboNumber = 0 Then
                            Select Case SAPData.AnalysisCase(LoadCaseNumber).casetype
                                ' These case types use the step number directly. For example, a
                                ' Static case with saved step 3 passes 3.
                                Case eLoadCaseType.Static, eLoadCaseType.NonLinear_Static, eLoadCaseType.Response_Spectrum, eLoadCaseType.Moving_Load, eLoadCaseType.Static_MultiStep, eLoadCaseType.Staged_Construction, eLoadCaseType.NonLinear_Staged_Construction
                                    NewStepYorYeOrYrOrTime = DisplayAsolidStressesViewModel.SavedStepNumber
                                Case eLoadCaseType.Modal, eLoadCaseType.Buckling
                                    NewStepYorYeOrYrOrTime = DisplayAsolidStressesViewModel.SavedModeNumber
                                ' History cases store a time value; the host converts it into a
                                ' step number. A frequency for steady state and an RMS value for
                                ' power spectral density are converted in the same way below.
                                Case eLoadCaseType.Modal_History, eLoadCaseType.NonLinear_Modal_History, eLoadCaseType.Direct_Integration_History, eLoadCaseType.NonLinear_Direct_Integration_History
                                    NewStepYorYeOrYrOrTime = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ComboNumber, LoadCaseNumber, DisplayAsolidStressesViewModel.SavedTimeStep)
                                Case eLoadCaseType.Steady_State
                                    NewStepYorYeOrYrOrTime = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ComboNumber, LoadCaseNumber, DisplayAsolidStressesViewModel.SavedFrequency)
                                Case eLoadCaseType.Power_Spectral_Density
                                    NewStepYorYeOrYrOrTime = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(ComboNumber, LoadCaseNumber, DisplayAsolidStressesViewModel.SavedRMS)
                                Case Else
                                    'Do nothing - NewStepYorYeOrYrOrTime = 1
                            End Select
                        ElseIf SAPData.Combo(LoadCaseNumber).multiStep Then
                            NewStepYorYeOrYrOrTime = DisplayAsolidStressesViewModel.SavedStepNumber
                        End If
                    End If
                    ' A User range with both limits at 0 is switched to Auto. The property setter
                    ' is used so the radio buttons update, and the shared type is saved again. For
                    ' example, User with min 0 and max 0 sends AutoContourRange = True.
                    If _ContourRangeType = eContourRangeType.User AndAlso _
                       SavedContourMin = 0.0 AndAlso SavedContourMax = 0.0 Then
                        'Set to auto, when min & max are both 0.  Don't allow user to enter this.
                        ContourRangeType = eContourRangeType.Auto
                        SavedContourRangeType = _ContourRangeType
                    End If
                    Dim AutoContourRange As Boolean = _ContourRangeType = eContourRangeType.Auto
                    ' Every argument except the contour range flag comes from the shared saved
                    ' values written by SaveSharedData above, including the component as the last
                    ' argument.
                    CallBackDefinitions.DisplayAsolidStresses.Invoke(DisplayAsolidStressesViewModel.SavedSelectedCaseComboName, NewSteadyStateType, DisplayAsolidStressesViewModel.SavedPhaseAngle, DisplayAsolidStressesViewModel.SavedMultiValueType, NewStepYorYeOrYrOrTime, AutoContourRange, _
                                                                     SavedContourMin, SavedContourMax, SavedStressAveraging, _
                                                                     SavedShowDeformedShape, SavedShowContinuousContours, SavedComponentStress)
                    ' Refreshes the current-window flag after drawing, because the window may now
                    ' be showing this display.
                    CheckCurrentPWDataIsForForm()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies every field into the shared values. It reads Value from each cValueDouble, so those
    ''' wrappers must exist. Each later instance and each later Apply starts from what is written
    ''' here.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        DisplayAsolidStressesViewModel.SavedSelectedCaseComboName = _SelectedCaseComboName
        DisplayAsolidStressesViewModel.SavedSteadyStateType = _SteadyStateType
        DisplayAsolidStressesViewModel.SavedPhaseAngle = PhaseAngle.Value
        DisplayAsolidStressesViewModel.SavedMultiValueType = MultiValueType
        DisplayAsolidStressesViewModel.SavedStepNumber = _StepNumber.Value
        DisplayAsolidStressesViewModel.SavedModeNumber = _ModeNumber.Value
        DisplayAsolidStressesViewModel.SavedTimeStep = _TimeStep.Value
        DisplayAsolidStressesViewModel.SavedFrequency = _Frequency.Value
        DisplayAsolidStressesViewModel.SavedRMS = _RMS.Value

        DisplayAsolidStressesViewModel.SavedComponentStress = _ComponentStress
        DisplayAsolidStressesViewModel.SavedStressAveraging = _StressAveraging
        DisplayAsolidStressesViewModel.SavedContourRangeType = _ContourRangeType
        DisplayAsolidStressesViewModel.SavedContourMin = _ContourMin.Value
        DisplayAsolidStressesViewModel.SavedContourMax = _ContourMax.Value
        DisplayAsolidStressesViewModel.SavedShowDeformedShape = _ShowDeformedShape
        DisplayAsolidStressesViewModel.SavedShowContinuousContours = _ShowContinuousContours
    End Sub

    ''' <summary>
    ''' Raises CanExecuteChanged and then re-announces the command, so that bindings re-query
    ''' whether Apply is enabled.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged("ApplyCommand")
    End Sub
    Protected Overrides Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged("OKCommand")
    End Sub

    ''' <summary>
    ''' After a unit change, re-announces the properties shown in unit-converted text boxes, so the
    ''' converters redisplay them in the new units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        'Raise PropertyChanged of all variables displayed in textboxes
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.PhaseAngle))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.TimeStep))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.Frequency))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMax))
        'Reset values to make sure they are not null
        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
        ContourMin.Value = ContourMin.Value
        ContourMax.Value = ContourMax.Value
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Handler for the area-sections-changed event registered in DoNewActions; a change to area
    ''' sections can add or remove asolid sections.
    ''' </summary>
    Protected Sub PropertiesChanged()
        UpdateAreaSectionFlags()
    End Sub

    ''' <summary>
    ''' Refreshes the area object and shell section arrays in SAPData from the host, then scans area
    ''' objects from 1 to the count. The scan stops at the first live area whose section is live and
    ''' has ElementType 2. With zero area objects the flag stays False.
    ''' </summary>
    Private Sub UpdateAreaSectionFlags()
        CallBackDefinitions.GetAreaObjects.Invoke(SAPData.NumberAreaObjects, SAPData.AreaObjects)
        CallBackDefinitions.GetShellSections.Invoke(SAPData.NumberShellSections, SAPData.ShellSection)

        m_AsolidSectionsExist = False
        For AreaNum As Integer = 1 To SAPData.NumberAreaObjects
            If SAPData.AreaObjects(AreaNum).alive Then
                Dim PropNum As Integer = SAPData.AreaObjects(AreaNum).prop
                ' And (not AndAlso) evaluates both conditions; the first match sets the flag and
                ' leaves the loop.
                If SAPData.ShellSection(PropNum).alive And SAPData.ShellSection(PropNum).ElementType = 2 Then m_AsolidSectionsExist = True : Exit For
            End If
        Next AreaNum

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.AsolidSectionsExist))
    End Sub

    ''' <summary>
    ''' Opens the host's group selection, used when averaging over objects and groups.
    ''' </summary>
    Private Sub SetStressAveragingGroups()
        CallBackDefinitions.SelectGroupNames.Invoke()
    End Sub

    ''' <summary>
    ''' Clears the shared case name while the list is rebuilt, then restores it. The list starts
    ''' with no saved selection, but the last applied case survives for later instances.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        Dim AccessSavedSelectedCaseComboName As String = DisplayAsolidStressesViewModel.SavedSelectedCaseComboName
        DisplayAsolidStressesViewModel.SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("")
        DisplayAsolidStressesViewModel.SavedSelectedCaseComboName = AccessSavedSelectedCaseComboName

        ' Fields are written directly rather than through setters, and OnPropertyChangedForReset
        ' raises every notification once at the end. The contour limits keep their current values.
        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0.0
        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0

        _ComponentStress = eComponentStress.S11
        _StressAveraging = eStressAveraging.AtAllJoints
        _ContourRangeType = eContourRangeType.Auto
        _ShowDeformedShape = False
        _ShowContinuousContours = False

        UpdateAreaSectionFlags()

        OnPropertyChangedForReset()
    End Sub
    ''' <summary>
    ''' Raises PropertyChanged for every property the view binds to, because resets write fields
    ''' without going through the setters. Each command is re-announced after CanExecuteChanged, so
    ''' bindings fetch fresh command instances.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, List(Of String))(Function(obj) obj.CaseComboNameList))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.CaseOrComboExists))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.NoCaseOrComboExists))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStateCaseSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStateMagnitudeSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStatePhaseAngleSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsMultivalued))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsEnvelopes))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsStepNumber))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsModeNumber))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsTimeStep))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsFrequency))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsRMS))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eMultiValueType)(Function(obj) obj.MultiValueType))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowStepNumberTextBox))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowModeNumberTextBox))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowTimeStepTextBox))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowFrequencyTextBox))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowRMSTextBox))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowUpDownButton))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, String)(Function(obj) obj.StepText))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, String)(Function(obj) obj.StepUnitsText))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StepUnitsTextIsVisible))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, String)(Function(obj) obj.GetOneStepLabel))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsNotModalCase))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.IsNotModalOrBucklingCase))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.MultivaluedGroupBoxEnabled))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsEnvelope))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsSteps))
        MoveUpCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveDownCommand))
        ' Called after the step and multi-value notifications and before the stress options, so
        ' the base class can adjust the multi-value type for the selected case while the remaining
        ' notices are still to come.
        SetMultiValueTypeWhenNewCaseComboSelected()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eComponentStress)(Function(obj) obj.ComponentStress))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eStressAveraging)(Function(obj) obj.StressAveraging))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingNoneSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingAtAllJointsSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingOverObjectsAndGroupsSelected))
        SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, SetStressAveragingGroupsCommandDelegate)(Function(obj) obj.SetStressAveragingGroupsCommand))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMax))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowDeformedShape))
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, Boolean)(Function(obj) obj.ShowContinuousContours))
        OKCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    ''' <summary>
    ''' Loads the settings of the display currently on screen from the host into the fields, without
    ''' touching the shared saved values; only Apply writes those.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()
        Dim SelectedCaseComboName As String = ""
        Dim SteadyStateTypeIsPhaseAngle As Boolean
        Dim PhaseAngle As Double
        Dim MultiValueType As eMultiValueType
        Dim StepNumber As Integer
        Dim ContourRangeTypeIsAuto As Boolean
        Dim ContourMin, ContourMax As Double
        Dim StressAveraging As eStressAveraging
        Dim ShowDeformedShape, ShowContinuousContours As Boolean
        Dim ComponentStress As eComponentStress
        CallBackDefinitions.GetCurrentDisplayAsolidStresses.Invoke(SelectedCaseComboName, SteadyStateTypeIsPhaseAngle, PhaseAngle, MultiValueType, StepNumber, _
                                                                    ContourRangeTypeIsAuto, ContourMin, ContourMax, StressAveraging, ShowDeformedShape, ShowContinuousContours, _
                                                                    ComponentStress)
        ' All step fields are set to defaults first, and only the one matching the case type gets
        ' the window's step. If the case cannot be resolved, they all stay at their defaults.
        _SelectedCaseComboName = SelectedCaseComboName
        _SteadyStateType = eSteadyStateType.Magnitude
        If SteadyStateTypeIsPhaseAngle Then _SteadyStateType = eSteadyStateType.PhaseAngle
        _PhaseAngle.Value = PhaseAngle
        _MultiValueType = MultiValueType
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0
        Dim LoadCaseNumber, ComboNumber As Integer
        If CallBackDefinitions.GetCaseOrCombo.Invoke(_SelectedCaseComboName, LoadCaseNumber, ComboNumber) Then
            If ComboNumber = 0 Then
                ' The reverse of the mapping in Apply. For example, a Steady_State case at step 5
                ' sets Frequency to the host's value for step 5, while StepNumber stays 1.
                Select Case SAPData.AnalysisCase(LoadCaseNumber).casetype
                    Case eLoadCaseType.Static, eLoadCaseType.NonLinear_Static, eLoadCaseType.Response_Spectrum, eLoadCaseType.Moving_Load, eLoadCaseType.Static_MultiStep, eLoadCaseType.Staged_Construction, eLoadCaseType.NonLinear_Staged_Construction
                        _StepNumber.Value = StepNumber
                    Case eLoadCaseType.Modal, eLoadCaseType.Buckling
                        _ModeNumber.Value = StepNumber
                    Case eLoadCaseType.Modal_History, eLoadCaseType.NonLinear_Modal_History, eLoadCaseType.Direct_Integration_History, eLoadCaseType.NonLinear_Direct_Integration_History
                        _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ComboNumber, LoadCaseNumber, StepNumber)
                    Case eLoadCaseType.Steady_State
                        _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ComboNumber, LoadCaseNumber, StepNumber)
                    Case eLoadCaseType.Power_Spectral_Density
                        _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(ComboNumber, LoadCaseNumber, StepNumber)
                    Case Else
                        'Do nothing
                End Select
            ElseIf SAPData.Combo(LoadCaseNumber).multiStep Then
                _StepNumber.Value = StepNumber
            End If
        End If
        ' The host reports the range type as a Boolean; False maps to User.
        If ContourRangeTypeIsAuto Then
            _ContourRangeType = eContourRangeType.Auto
        Else
            _ContourRangeType = eContourRangeType.User
        End If
        _ContourMin.Value = ContourMin
        _ContourMax.Value = ContourMax
        _StressAveraging = StressAveraging
        _ShowDeformedShape = ShowDeformedShape
        _ShowContinuousContours = ShowContinuousContours
        _ComponentStress = ComponentStress

        ' The fields were written directly, so every bound property and command is re-announced
        ' here.
        OnPropertyChangedForReset()
    End Sub
#End Region

#Region "Textboxes"
    ''' <summary>
    ''' Returns False for a missing text box. Returns True after seeding ContourMin or ContourMax
    ''' from the shared saved limit and the matching field. Any other property name goes to the base
    ''' class.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        Select Case propertyName
            Case "ContourMin"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(DisplayAsolidStressesViewModel), cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMin), SavedContourMin, _ContourMin)
                Return True
            Case "ContourMax"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(DisplayAsolidStressesViewModel), cReflectionHelper.GetPropertyName(Of DisplayAsolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMax), SavedContourMax, _ContourMax)
                Return True
            Case Else
                Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Select
    End Function
#End Region

#Region "Delegate Commands"
    ''' <summary>
    ''' Holds a snapshot of the stress averaging choice taken when the command was built. CanExecute
    ''' ignores its parameter and returns that snapshot, so enablement changes only when a new
    ''' instance is fetched.
    ''' </summary>
    Public Class SetStressAveragingGroupsCommandDelegate
        Inherits DelegateCommand
        Private _stressAveragingOverObjectsAndGroupsSelected As Boolean
        Public Sub New(ByVal action As Action, ByVal stressAveragingOverObjectsAndGroupsSelected As Boolean)
            MyBase.New(action)
            _stressAveragingOverObjectsAndGroupsSelected = stressAveragingOverObjectsAndGroupsSelected
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _stressAveragingOverObjectsAndGroupsSelected
        End Function
    End Class
    ''' <summary>
    ''' A command that is always executable; CanExecute ignores its parameter and returns True.
    ''' </summary>
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class
#End Region

End Class

End Namespace
