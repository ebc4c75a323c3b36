' Holds the state of a dialog that contours stresses or strains in solid objects for one chosen
' load case or combination, and sends those settings to the host through
' CallBackDefinitions.DisplaySolidStresses. Each setting lives twice: in instance fields bound to
' the view, and in Shared Saved* fields that outlast any one instance. DoNewActions seeds a new
' form from the Saved* fields, and Apply copies the form into them through SaveSharedData before
' sending them out. Two reset paths write backing fields directly, one with fixed defaults and one
' with what the host reports for the current window, then call OnPropertyChangedForReset to
' refresh every binding. GetCaseOrCombo and SAPData resolve the selected case or combo, and that
' decides whether a mode, step, time, frequency or RMS value is converted to or from a step
' number.
Option Explicit On
Option Strict On
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' View model for the solid stress display dialog. It adds component, averaging, contour-range and
''' display options to the case/combo, steady-state and multi-value selection that it inherits from
''' the base class.
''' </summary>
Public Class DisplaySolidStressesViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection

#Region "Enumerations"
    ''' <summary>
    ''' Nested attribute type behind the &lt;cDescription(...)&gt; tags on the enums below; VB lets
    ''' the attribute be written without its Attribute suffix.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        ''' <summary>
        ''' Passes the label text through to the base attribute unchanged.
        ''' </summary>
        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Reports DisplaySolidStressesViewModel as the owning type of every description tagged
        ''' with this attribute.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplaySolidStressesViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Chooses whether the dialog shows stresses or strains. It also drives m_ContourUnitsType
    ''' through SetContourUnitsType, which picks the pair of contour limits that is shown and sent.
    ''' </summary>
    Public Enum eComponentType
        <cDescription("Stress")>
        Stress = 1
        <cDescription("Strain")>
        Strain = 2
    End Enum

    ''' <summary>
    ''' Numeric values 1 to 10 must stay aligned, member by member, with eComponentStrain, because
    ''' the ComponentStress and ComponentStrain setters convert between the two enums with CType.
    ''' For example, SMax = 7 becomes EMax = 7 and S12 = 4 becomes G12 = 4.
    ''' </summary>
    Public Enum eComponentStress
        <cDescription("S11")>
        S11 = 1
        <cDescription("S22")>
        S22 = 2
        <cDescription("S33")>
        S33 = 3
        <cDescription("S12")>
        S12 = 4
        <cDescription("S13")>
        S13 = 5
        <cDescription("S23")>
        S23 = 6
        <cDescription("SMax")>
        SMax = 7
        <cDescription("SMid")>
        SMid = 8
        <cDescription("SMin")>
        SMin = 9
        <cDescription("SVM")>
        SVM = 10
    End Enum

    ''' <summary>
    ''' Strain counterpart of eComponentStress. It carries the same numbers 1 to 10 so that a CType
    ''' conversion picks the matching strain component. Its description attributes are written
    ''' exactly as on the stress members.
    ''' </summary>
    Public Enum eComponentStrain
        <cDescription("S11")>
        E11 = 1
        <cDescription("S22")>
        E22 = 2
        <cDescription("S33")>
        E33 = 3
        <cDescription("S12")>
        G12 = 4
        <cDescription("S13")>
        G13 = 5
        <cDescription("S23")>
        G23 = 6
        <cDescription("SMax")>
        EMax = 7
        <cDescription("SMid")>
        EMid = 8
        <cDescription("SMin")>
        EMin = 9
        <cDescription("SVM")>
        EVM = 10
    End Enum

    ''' <summary>
    ''' Averaging choice for contours. Only OverObjectsAndGroups lets
    ''' SetStressAveragingGroupsCommand run, so the group picker is reachable only in that mode.
    ''' </summary>
    Public Enum eStressAveraging
        <cDescription("None")>
        None = 1
        <cDescription("At All Joints")>
        AtAllJoints = 2
        <cDescription("Over Objects and Groups")>
        OverObjectsAndGroups = 3
    End Enum

    ''' <summary>
    ''' Auto lets the display pick contour limits. Apply turns User back into Auto when both limits
    ''' of the active unit pair are zero.
    ''' </summary>
    Public Enum eContourRangeType
        <cDescription("Auto")>
        Auto = 1
        <cDescription("User")>
        User = 2
    End Enum

    ''' <summary>
    ''' Never set by the user. SetContourUnitsType derives it from _ComponentType: Stress gives
    ''' StressOutput and Strain gives Strain. It selects both the visible limit text boxes and the
    ''' limit pair that is passed on.
    ''' </summary>
    Public Enum eContourUnitsType
        <cDescription("StressOutput")>
        StressOutput = 1
        <cDescription("Strain")>
        Strain = 2
    End Enum
#End Region

#Region "Class Member Data"
    'add class member data
    Private _ComponentType As eComponentType

    ''' <summary>
    ''' Paired with _ComponentStrain. The setters keep the two at the same underlying number, but
    ''' ResetFormToCurrentWindowSettings loads each one separately from the host.
    ''' </summary>
    Private _ComponentStress As eComponentStress
    Private _ComponentStrain As eComponentStrain

    ''' <summary>
    ''' Mirror flags. Each setter writes both, so after a setter runs they hold the same value.
    ''' </summary>
    Private _ShowSMaxAndSMidAndSMinAsArrows As Boolean, _ShowEMaxAndEMidAndEMinAsArrows As Boolean

    Private _StressAveraging As eStressAveraging

    ''' <summary>
    ''' Backing fields for the user contour limits, one pair per unit type. Only the pair that
    ''' matches m_ContourUnitsType is shown and sent to the host.
    ''' </summary>
    Private _ContourRangeType As eContourRangeType
    ''' <summary>
    ''' These objects are dereferenced through .Value in SaveSharedData and UnitsWereChanged, so
    ''' they must already be assigned before Apply or a units change reaches them.
    ''' </summary>
    Private _ContourMinStressOutput As cValueDouble, _ContourMaxStressOutput As cValueDouble
    Private _ContourMinStrain As cValueDouble, _ContourMaxStrain As cValueDouble
    ''' <summary>
    ''' Display toggles. The form copies them into their Saved* counterparts on Apply and passes
    ''' them straight to the host.
    ''' </summary>
    Private _ShowDeformedShape As Boolean
    Private _ShowContinuousContours As Boolean

    ''' <summary>
    ''' Shared state that belongs to the case/combo part of the form. The GetSaved* overrides below
    ''' hand it back to the base class, and its values persist for the life of the process across
    ''' dialog instances.
    ''' </summary>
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
    ''' Shared copies of this dialog's own options. SaveSharedData writes them and Apply reads them,
    ''' so what reaches the host is always the last saved state and never the live fields.
    ''' </summary>
    Private Shared SavedComponentType As eComponentType = eComponentType.Stress
    Private Shared SavedComponentStress As eComponentStress = eComponentStress.S11
    Private Shared SavedComponentStrain As eComponentStrain = eComponentStrain.E11
    Private Shared SavedShowSMaxAndSMidAndSMinAsArrows As Boolean, SavedShowEMaxAndEMidAndEMinAsArrows As Boolean
    Private Shared SavedStressAveraging As eStressAveraging = eStressAveraging.AtAllJoints
    Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
    ''' <summary>
    ''' Contour limits are stored here as plain Double values, unlike the instance fields. A pair
    ''' that is still 0 and 0 makes Apply fall back to the automatic range.
    ''' </summary>
    Private Shared SavedContourMinStressOutput As Double = 0
    Private Shared SavedContourMaxStressOutput As Double = 0
    Private Shared SavedContourMinStrain As Double = 0
    Private Shared SavedContourMaxStrain As Double = 0
    Private Shared SavedShowDeformedShape As Boolean = False
    Private Shared SavedShowContinuousContours As Boolean = False

    Private _FormIsLoading As Boolean = True
    ''' <summary>
    ''' True once any solid object is alive. Only UpdateAreaSectionFlags recomputes it.
    ''' </summary>
    Private m_SolidSectionsExist As Boolean
    ''' <summary>
    ''' Starts as StressOutput. Every later change goes through SetContourUnitsType, so it follows
    ''' _ComponentType.
    ''' </summary>
    Private m_ContourUnitsType As eContourUnitsType = eContourUnitsType.StressOutput
#End Region

#Region "Construction"
    ''' <summary>
    ''' Restores the form from the Shared Saved* values, subscribes to section changes, computes the
    ''' solid flag, and calls the base setup last. Only the enum and Boolean options are restored
    ''' here; the numeric contour limits arrive later through SetTextBox, which receives the saved
    ''' Double values.
    ''' </summary>
    Protected Overrides Sub DoNewActions()
        _SelectedCaseComboName = SavedSelectedCaseComboName
        _SteadyStateType = SavedSteadyStateType
        _MultiValueType = SavedMultiValueType
        _ComponentType = SavedComponentType
        _ComponentStress = SavedComponentStress
        _ComponentStrain = SavedComponentStrain
        _ShowSMaxAndSMidAndSMinAsArrows = SavedShowSMaxAndSMidAndSMinAsArrows
        _ShowEMaxAndEMidAndEMinAsArrows = SavedShowEMaxAndEMidAndEMinAsArrows
        _StressAveraging = SavedStressAveraging
        _ContourRangeType = SavedContourRangeType
        _ShowDeformedShape = SavedShowDeformedShape
        _ShowContinuousContours = SavedShowContinuousContours

        ' Each time Events.AreaSectionsChanged fires, the handler recomputes SolidSectionsExist,
        ' so the flag follows edits made while the dialog is open.
        AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
        _FormIsLoading = True
        UpdateAreaSectionFlags()
        _FormIsLoading = False

        MyBase.DoNewActions()
    End Sub

    ''' <summary>
    ''' Both constructors pass a view action to the base class and then run the same DoNewActions
    ''' setup. The parameterless constructor uses eViewAction.NotSpecified.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Asks for the view that belongs to this dialog, with no extra argument.
    ''' </summary>
    Protected Overrides Sub CreateViewNow()
        CreateView(ViewEnum.DisplaySolidStresses, Nothing)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter raises change notifications for the two radio-style flags as well. It then calls
    ''' SetContourUnitsType, so switching to Strain under a User range shows the strain limit boxes
    ''' and hides the stress ones.
    ''' </summary>
    Public Property ComponentType As eComponentType
        Get
            Return _ComponentType
        End Get
        Set(value As eComponentType)
            _ComponentType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentType)(Function(obj) obj.ComponentType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ComponentTypeStressSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ComponentTypeStrainSelected))
            SetContourUnitsType()
        End Set
    End Property

    ''' <summary>
    ''' Read-only flags for radio buttons. They are recomputed from _ComponentType, so they must be
    ''' re-notified whenever that field changes.
    ''' </summary>
    Public ReadOnly Property ComponentTypeStressSelected As Boolean
        Get
            Return _ComponentType = eComponentType.Stress
        End Get
    End Property

    Public ReadOnly Property ComponentTypeStrainSelected As Boolean
        Get
            Return _ComponentType = eComponentType.Strain
        End Get
    End Property

    ''' <summary>
    ''' Setting a stress component also sets the strain component with the same number, and it
    ''' notifies both arrow-visibility flags. That way, choosing SMid (8) also makes EMid (8)
    ''' current and shows the strain arrow option.
    ''' </summary>
    Public Property ComponentStress As eComponentStress
        Get
            Return _ComponentStress
        End Get
        Set(value As eComponentStress)
            _ComponentStress = value
            _ComponentStrain = CType(value, eComponentStrain)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStress)(Function(obj) obj.ComponentStress))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrowsIsVisible))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStrain)(Function(obj) obj.ComponentStrain))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrowsIsVisible))
        End Set
    End Property

    ''' <summary>
    ''' Mirror of ComponentStress. Assigning G23 (6) also makes S23 (6) current, and the changes for
    ''' both sides are raised.
    ''' </summary>
    Public Property ComponentStrain As eComponentStrain
        Get
            Return _ComponentStrain
        End Get
        Set(value As eComponentStrain)
            _ComponentStrain = value
            _ComponentStress = CType(value, eComponentStress)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStrain)(Function(obj) obj.ComponentStrain))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrowsIsVisible))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStress)(Function(obj) obj.ComponentStress))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrowsIsVisible))
        End Set
    End Property

    ''' <summary>
    ''' Writing either arrow flag writes the other one as well, and both notifications are raised so
    ''' the stress and strain check boxes stay in step.
    ''' </summary>
    Public Property ShowSMaxAndSMidAndSMinAsArrows As Boolean
        Get
            Return _ShowSMaxAndSMidAndSMinAsArrows
        End Get
        Set(value As Boolean)
            _ShowSMaxAndSMidAndSMinAsArrows = value
            _ShowEMaxAndEMidAndEMinAsArrows = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrows))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrows))
        End Set
    End Property

    Public Property ShowEMaxAndEMidAndEMinAsArrows As Boolean
        Get
            Return _ShowEMaxAndEMidAndEMinAsArrows
        End Get
        Set(value As Boolean)
            _ShowEMaxAndEMidAndEMinAsArrows = value
            _ShowSMaxAndSMidAndSMinAsArrows = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrows))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrows))
        End Set
    End Property

    ''' <summary>
    ''' True only for the principal components SMax, SMid and SMin (7, 8, 9). For example, S11 hides
    ''' the arrow option and SMin shows it.
    ''' </summary>
    Public ReadOnly Property ShowSMaxAndSMidAndSMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentStress = eComponentStress.SMax OrElse _ComponentStress = eComponentStress.SMid OrElse _ComponentStress = eComponentStress.SMin
        End Get
    End Property

    ''' <summary>
    ''' Strain version of the check above. It is true only for EMax, EMid or EMin.
    ''' </summary>
    Public ReadOnly Property ShowEMaxAndEMidAndEMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentStrain = eComponentStrain.EMax OrElse _ComponentStrain = eComponentStrain.EMid OrElse _ComponentStrain = eComponentStrain.EMin
        End Get
    End Property

    ''' <summary>
    ''' Besides its own change and the three selection flags, the setter re-announces
    ''' SetStressAveragingGroupsCommand. The getter of that property builds a new command that holds
    ''' a snapshot of the averaging choice, so a binding has to fetch the command again to see the
    ''' updated CanExecute.
    ''' </summary>
    Public Property StressAveraging As eStressAveraging
        Get
            Return _StressAveraging
        End Get
        Set(value As eStressAveraging)
            _StressAveraging = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eStressAveraging)(Function(obj) obj.StressAveraging))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingNoneSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingAtAllJointsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingOverObjectsAndGroupsSelected))
            SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, SetStressAveragingGroupsCommandDelegate)(Function(obj) obj.SetStressAveragingGroupsCommand))
        End Set
    End Property

    ''' <summary>
    ''' Radio-style flags derived from _StressAveraging; exactly one of them is true for any value
    ''' of the enum.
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
    ''' The setter notifies the two range flags and calls SetContourUnitsType, which re-raises both
    ''' user-contour visibility flags because they depend on the range type too.
    ''' </summary>
    Public Property ContourRangeType As eContourRangeType
        Get
            Return _ContourRangeType
        End Get
        Set(value As eContourRangeType)
            _ContourRangeType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
            SetContourUnitsType()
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
    ''' Shows the stress limit boxes only under a User range with stress units. A User range with a
    ''' Strain component gives False here and True for UserContoursStrainVisible.
    ''' </summary>
    Public ReadOnly Property UserContoursStressOutputVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.StressOutput
        End Get
    End Property

    Public ReadOnly Property UserContoursStrainVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.Strain
        End Get
    End Property

    ''' <summary>
    ''' Minimum user contour limit for stress, displayed in stress units and validated as a
    ''' required, numeric entry. The setter replaces the whole value object.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Stress)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMinStressOutput As cValueDouble
        Get
            Return _ContourMinStressOutput
        End Get
        Set(value As cValueDouble)
            _ContourMinStressOutput = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStressOutput))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Stress)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMaxStressOutput As cValueDouble
        Get
            Return _ContourMaxStressOutput
        End Get
        Set(value As cValueDouble)
            _ContourMaxStressOutput = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStressOutput))
        End Set
    End Property

    ''' <summary>
    ''' Strain counterparts of the stress limits. They use strain units and the same two validation
    ''' rules.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Strain)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMinStrain As cValueDouble
        Get
            Return _ContourMinStrain
        End Get
        Set(value As cValueDouble)
            _ContourMinStrain = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStrain))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Strain)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMaxStrain As cValueDouble
        Get
            Return _ContourMaxStrain
        End Get
        Set(value As cValueDouble)
            _ContourMaxStrain = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStrain))
        End Set
    End Property

    ''' <summary>
    ''' Plain bound toggles. Only Apply reads them, through their Saved* copies.
    ''' </summary>
    Public Property ShowDeformedShape As Boolean
        Get
            Return _ShowDeformedShape
        End Get
        Set(value As Boolean)
            _ShowDeformedShape = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowDeformedShape))
        End Set
    End Property

    Public Property ShowContinuousContours As Boolean
        Get
            Return _ShowContinuousContours
        End Get
        Set(value As Boolean)
            _ShowContinuousContours = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowContinuousContours))
        End Set
    End Property

    ''' <summary>
    ''' Lets the view react when no live solid objects exist. It changes only in
    ''' UpdateAreaSectionFlags.
    ''' </summary>
    Public ReadOnly Property SolidSectionsExist As Boolean
        Get
            Return m_SolidSectionsExist
        End Get
    End Property

#Region "Commands"
    ''' <summary>
    ''' Command whose enabled state is fixed when it is built. CanExecute ignores its parameter and
    ''' returns the averaging flag that was passed to the constructor.
    ''' </summary>
    Public Class SetStressAveragingGroupsCommandDelegate
        Inherits DelegateCommand

        Private _stressAveragingOverObjectsAndGroupsSelected As Boolean

        Public Sub New(action As Action, stressAveragingOverObjectsAndGroupsSelected As Boolean)
            MyBase.New(action)
            _stressAveragingOverObjectsAndGroupsSelected = stressAveragingOverObjectsAndGroupsSelected
        End Sub

        ''' <summary>
        ''' Returns the snapshot taken at construction. A later change to StressAveraging does not
        ''' affect an existing instance, only the next one the property getter creates.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _stressAveragingOverObjectsAndGroupsSelected
        End Function
    End Class

    ''' <summary>
    ''' A new command instance is built on every read, carrying the current OverObjectsAndGroups
    ''' state. For example, after switching to AtAllJoints the next read yields a command whose
    ''' CanExecute is False.
    ''' </summary>
    Public ReadOnly Property SetStressAveragingGroupsCommand As SetStressAveragingGroupsCommandDelegate
        Get
            Return New SetStressAveragingGroupsCommandDelegate(AddressOf SetStressAveragingGroups, StressAveragingOverObjectsAndGroupsSelected)
        End Get
    End Property

    ''' <summary>
    ''' Builds a new DelegateCommand on each read that runs ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Command type whose CanExecute is unconditionally True, so the reset-to-window action is
    ''' never disabled by the command itself.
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

    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property
#End Region

#Region "Translation"
    ''' <summary>
    ''' Key for this dialog's translations. The txt* properties below each pass an English label to
    ''' GetTranslation and return the result for binding.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplaySolidStresses"
        End Get
    End Property

    ''' <summary>
    ''' Label for the dialog title.
    ''' </summary>
    Public ReadOnly Property txtDisplaySolidStresses As String
        Get
            Return GetTranslation("Display Solid Stresses")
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

    ''' <summary>
    ''' Labels for the two user contour limit boxes. The same text serves both the stress and the
    ''' strain pairs.
    ''' </summary>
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

    Public ReadOnly Property txtComponentType As String
        Get
            Return GetTranslation("Component Type")
        End Get
    End Property

    Public ReadOnly Property txtSolidStresses As String
        Get
            Return GetTranslation("Solid Stresses")
        End Get
    End Property

    Public ReadOnly Property txtSolidStrains As String
        Get
            Return GetTranslation("Solid Strains")
        End Get
    End Property

    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property

    ''' <summary>
    ''' Component labels for the stress list. They follow the order of eComponentStress.
    ''' </summary>
    Public ReadOnly Property txtS11() As String
        Get
            Return GetTranslation("S11")
        End Get
    End Property

    Public ReadOnly Property txtS22() As String
        Get
            Return GetTranslation("S22")
        End Get
    End Property

    Public ReadOnly Property txtS33() As String
        Get
            Return GetTranslation("S33")
        End Get
    End Property

    Public ReadOnly Property txtS12() As String
        Get
            Return GetTranslation("S12")
        End Get
    End Property

    Public ReadOnly Property txtS13() As String
        Get
            Return GetTranslation("S13")
        End Get
    End Property

    Public ReadOnly Property txtS23() As String
        Get
            Return GetTranslation("S23")
        End Get
    End Property

    Public ReadOnly Property txtSMax() As String
        Get
            Return GetTranslation("SMax")
        End Get
    End Property

    Public ReadOnly Property txtSMid() As String
        Get
            Return GetTranslation("SMid")
        End Get
    End Property

    Public ReadOnly Property txtSMin() As String
        Get
            Return GetTranslation("SMin")
        End Get
    End Property

    Public ReadOnly Property txtSVM() As String
        Get
            Return GetTranslation("SVM")
        End Get
    End Property

    ''' <summary>
    ''' Component labels for the strain list, in the same order as eComponentStrain.
    ''' </summary>
    Public ReadOnly Property txtE11() As String
        Get
            Return GetTranslation("E11")
        End Get
    End Property

    Public ReadOnly Property txtE22() As String
        Get
            Return GetTranslation("E22")
        End Get
    End Property

    Public ReadOnly Property txtE33() As String
        Get
            Return GetTranslation("E33")
        End Get
    End Property

    Public ReadOnly Property txtG12() As String
        Get
            Return GetTranslation("G12")
        End Get
    End Property

    Public ReadOnly Property txtG13() As String
        Get
            Return GetTranslation("G13")
        End Get
    End Property

    Public ReadOnly Property txtG23() As String
        Get
            Return GetTranslation("G23")
        End Get
    End Property

    Public ReadOnly Property txtEMax() As String
        Get
            Return GetTranslation("EMax")
        End Get
    End Property

    Public ReadOnly Property txtEMid() As String
        Get
            Return GetTranslation("EMid")
        End Get
    End Property

    Public ReadOnly Property txtEMin() As String
        Get
            Return GetTranslation("EMin")
        End Get
    End Property

    Public ReadOnly Property txtEVM() As String
        Get
            Return GetTranslation("EVM")
        End Get
    End Property

    ''' <summary>
    ''' Labels for the arrow check boxes. Only one of the two shows at a time, according to the
    ''' selected component type.
    ''' </summary>
    Public ReadOnly Property txtShowSMaxAndSMidAAndSMinasArrows As String
        Get
            Return GetTranslation("Show SMax and SMid and SMin as Arrows")
        End Get
    End Property

    Public ReadOnly Property txtShowEMaxAndEMidAAndEMinasArrows As String
        Get
            Return GetTranslation("Show EMax and EMid and EMin as Arrows")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Resolves the selected name each time it is read. OACST = 0 marks an analysis case: the step
    ''' control is enabled for every case type except the moving load type. For a combo it is
    ''' enabled only when the combo is multi-step, and it is False when the name does not resolve.
    ''' </summary>
    Public ReadOnly Property StepIsEnabled() As Boolean
        Get
            Dim component As Boolean
            Dim OACI As Integer
            Dim OACST As Integer
            ' GetCaseOrCombo returns whether the name was found and fills OACI and OACST through
            ' ByRef arguments. OACI then indexes SAPData.AnalysisCase or SAPData.Combo.
            component = CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, OACI, OACST)
            If component Then
                If OACST = 0 Then ' Is CaseType
                    Return (SAPData.AnalysisCase(OACI).casetype <> CSIMDIForm.cEnumerations.eLoadCaseType.MovingLoadCaseType)
                Else
                    ' CBool is used because the multiStep field is converted here rather than
                    ' compared.
                    Return CBool(SAPData.Combo(OACI).multiStep)
                End If
            Else
                Return False
            End If
        End Get
    End Property
#End Region


#Region "Properties That Override The Base Class"
    ''' <summary>
    ''' Help topic overrides. They map this dialog to its entry in each product's help.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplaySolidStresses
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplaySolidStresses
        End Get
    End Property
#End Region

#Region "Methods That Override The Base Class"
    ''' <summary>
    ''' Tells the base class that this dialog's case/combo choices include envelope maximum and
    ''' minimum.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns the Shared case/combo values to the base class, so its own selection state is
    ''' restored from what the last Apply saved.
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
    ''' Asks the host whether its current display matches this dialog's kind. The
    ''' CurrentPWDataIsForForm property setter runs only when the answer differs from the stored
    ''' flag.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim IsCurrentPWDataForForm As Boolean = CallBackDefinitions.IsCurrentDisplaySolidStresses()
        If IsCurrentPWDataForForm <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = IsCurrentPWDataForForm
        End If
    End Sub

    ''' <summary>
    ''' Sends the settings to the host. First it validates (or skips validation when no view
    ''' exists). It normalizes the step number, saves everything to the Shared fields, works out the
    ''' step number to send, and falls back to Auto when a User range has both limits at zero.
    ''' Finally it calls DisplaySolidStresses and refreshes the current-display flag.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse MyBase.ValidateView(_View) Then
            ' CheckStepNumber runs before SaveSharedData so the step value that is saved and sent
            ' has already been checked.
            CheckStepNumber()
            ' From this point on, every value sent comes from the Saved* fields, so they must be
            ' refreshed here before anything else reads them.
            SaveSharedData()
            ' With no case or combo selected, the settings are still saved, but nothing is sent to
            ' the host.
            If (SavedSelectedCaseComboName Is Nothing) OrElse (SavedSelectedCaseComboName = "") Then Return

            ' The host receives a single Boolean. True means phase-angle steady state and False
            ' means magnitude.
            Dim SteadyState As Boolean = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)
            ' Stays 1 unless the branches below pick another value. This covers envelope mode,
            ' combos that are not multi-step, and case types that none of the branches list.
            Dim StepNumber = 1
            Dim TempSteadyState As Boolean, OACI As Integer, OACST As Integer
            TempSteadyState = CallBackDefinitions.GetCaseOrCombo(SavedSelectedCaseComboName, OACI, OACST)
            ' A name that no longer resolves to a case or combo stops Apply here, after the values
            ' were saved but before anything is sent.
            If Not TempSteadyState Then Return
            ' A step number is computed only in Steps mode. Other multi-value modes send 1.
            If SavedMultiValueType = eMultiValueType.Steps Then
                If OACST = 0 Then ' Is CaseType
                    Select Case SAPData.AnalysisCase(OACI).casetype
                        ' For modal and buckling cases the step number sent is the mode number.
                        ' For example, with SavedModeNumber = 3 the host is asked for step 3.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.ModalCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.BucklingCaseType
                            StepNumber = SavedModeNumber
                        ' For static, multi-step, staged construction, spectral and moving load
                        ' cases the saved step number is sent as it is.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.LinearStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.SpectralResponseCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.MovingLoadCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.LinearMultiStepStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.StagedConstructionCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearMultiStepStaticCaseType
                            StepNumber = SavedStepNumber
                        ' Time-history cases store a time. ConvertCaseXToStepNumber maps it to the
                        ' matching step of case OACI.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.LinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.DirectHistoryCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearDirectHistoryCaseType
                            StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(OACST, OACI, SavedTimeStep)
                        ' Steady-state cases store a frequency, and PSD cases store an RMS value.
                        ' Each is converted to a step number in the same way as a time.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.SteadyStateCaseType
                            StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(OACST, OACI, SavedFrequency)
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.PowerSpectralDensityCaseType
                            StepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(OACST, OACI, SavedRMS)
                    End Select
                Else
                    ' A combo uses the saved step number only when it is multi-step. Any other
                    ' combo sends 1.
                    If SAPData.Combo(OACI).multiStep = True Then
                        StepNumber = SavedStepNumber
                    End If
                End If
            End If
            ' Recomputed here so the limit pair chosen below matches the component type that was
            ' just saved.
            SetContourUnitsType()

            ' A User range whose active limit pair is 0 and 0 is treated as unset. For example, a
            ' Stress component with SavedContourMinStressOutput = 0 and
            ' SavedContourMaxStressOutput = 0 switches to Auto. With 0 and 50 it stays User and
            ' sends 0 and 50.
            If _ContourRangeType = eContourRangeType.User Then
                If m_ContourUnitsType = eContourUnitsType.StressOutput Then
                    If SavedContourMinStressOutput = 0 AndAlso SavedContourMaxStressOutput = 0 Then
                        ContourRangeType = eContourRangeType.Auto
                        ' The property setter updates the field and the bindings. Copying the
                        ' result into the Shared field keeps the next DoNewActions consistent with
                        ' the fallback.
                        SavedContourRangeType = _ContourRangeType
                    End If
                ElseIf m_ContourUnitsType = eContourUnitsType.Strain Then
                    If SavedContourMinStrain = 0 AndAlso SavedContourMaxStrain = 0 Then
                        ContourRangeType = eContourRangeType.Auto
                        SavedContourRangeType = _ContourRangeType
                    End If
                End If
            End If
            ' Only the limit pair that matches the unit type is sent. Under a Stress component,
            ' the strain limits are ignored even if they are set.
            Dim ContourRangeAuto As Boolean = _ContourRangeType = eContourRangeType.Auto
            Dim ContourMin = 0.0
            Dim ContourMax = 0.0
            Select Case m_ContourUnitsType
                Case eContourUnitsType.StressOutput
                    ContourMin = SavedContourMinStressOutput
                    ContourMax = SavedContourMaxStressOutput
                Case eContourUnitsType.Strain
                    ContourMin = SavedContourMinStrain
                    ContourMax = SavedContourMaxStrain
            End Select
            ' The argument order must match the host call: case name, steady state, phase angle,
            ' multi-value type, step, range flag, limits, averaging, the two display toggles, then
            ' the component and arrow options for stress and for strain.
            CallBackDefinitions.DisplaySolidStresses(SavedSelectedCaseComboName, SteadyState, SavedPhaseAngle, SavedMultiValueType, StepNumber, ContourRangeAuto, ContourMin, ContourMax, SavedStressAveraging, SavedShowDeformedShape, SavedShowContinuousContours, SavedComponentType, SavedComponentStress, SavedShowSMaxAndSMidAndSMinAsArrows, SavedComponentStrain, SavedShowEMaxAndEMidAndEMinAsArrows)
            ' Refreshed after the call so the form records whether the host's display now belongs
            ' to it.
            CheckCurrentPWDataIsForForm()
        End If
    End Sub

    ''' <summary>
    ''' Copies every live form value into the Shared Saved* fields that Apply and new instances
    ''' read. The unit-bearing values are taken from .Value of their objects, so those objects must
    ''' exist.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCaseComboName = _SelectedCaseComboName
        SavedSteadyStateType = _SteadyStateType
        ' PhaseAngle and MultiValueType are read through their properties here, while the other
        ' base values are read through their backing fields.
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType
        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value
        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value
        SavedComponentType = _ComponentType
        SavedComponentStress = _ComponentStress
        SavedComponentStrain = _ComponentStrain
        SavedShowSMaxAndSMidAndSMinAsArrows = _ShowSMaxAndSMidAndSMinAsArrows
        SavedShowEMaxAndEMidAndEMinAsArrows = _ShowEMaxAndEMidAndEMinAsArrows
        SavedStressAveraging = _StressAveraging
        SavedContourRangeType = _ContourRangeType
        ' Both limit pairs are saved whichever pair is active, so switching the component type
        ' later does not lose the other pair.
        SavedContourMinStressOutput = _ContourMinStressOutput.Value
        SavedContourMaxStressOutput = _ContourMaxStressOutput.Value
        SavedContourMinStrain = _ContourMinStrain.Value
        SavedContourMaxStrain = _ContourMaxStrain.Value
        SavedShowDeformedShape = _ShowDeformedShape
        SavedShowContinuousContours = _ShowContinuousContours
    End Sub

    ''' <summary>
    ''' Re-evaluates whether Apply can run and re-announces the command property under its literal
    ''' name.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("ApplyCommand")
    End Sub

    ''' <summary>
    ''' Same refresh as UpdateApply, for the OK command.
    ''' </summary>
    Protected Overrides Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged("OKCommand")
    End Sub

    ''' <summary>
    ''' Announces every unit-bearing property so bound text boxes reformat in the new units. It then
    ''' assigns each value to itself so the validation attributes check it again in those units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.PhaseAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.TimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.Frequency))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStressOutput))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStressOutput))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStrain))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStrain))

        'Force Validation Rules to run again
        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
        ContourMinStressOutput.Value = ContourMinStressOutput.Value
        ContourMaxStressOutput.Value = ContourMaxStressOutput.Value
        ContourMinStrain.Value = ContourMinStrain.Value
        ContourMaxStrain.Value = ContourMaxStrain.Value
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Handler registered in DoNewActions for Events.AreaSectionsChanged. It only recomputes the
    ''' solid flag.
    ''' </summary>
    Protected Sub PropertiesChanged()
        UpdateAreaSectionFlags()
    End Sub

    ''' <summary>
    ''' Reloads solid objects and solid properties into SAPData through callbacks, then scans the
    ''' objects from index 1 to NumberSolidObjects and stops at the first live one. With zero
    ''' objects the loop never runs and the flag stays False.
    ''' </summary>
    Private Sub UpdateAreaSectionFlags()
        'Solid Section
        CallBackDefinitions.GetSolidObjects(SAPData.NumberSolidObjects, SAPData.SolidObjects)
        ' Solid properties are refreshed together with the objects, although the scan below reads
        ' only the objects.
        CallBackDefinitions.GetSolidProps(SAPData.NumberSolidProps, SAPData.SolidProp)
        ' Cleared first, so a model whose last live solid was removed reports False.
        m_SolidSectionsExist = False
        For i As Integer = 1 To SAPData.NumberSolidObjects
            If SAPData.SolidObjects(i).alive = True Then
                m_SolidSectionsExist = True
                Exit For
            End If
        Next
        ' Raised even when the value did not change, so the view refreshes after every reload.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.SolidSectionsExist))
    End Sub

    ''' <summary>
    ''' Runs the host's group selection. It is reachable only through the command that is enabled
    ''' under OverObjectsAndGroups averaging.
    ''' </summary>
    Private Sub SetStressAveragingGroups()
        CallBackDefinitions.SelectGroupNames()
    End Sub

    ''' <summary>
    ''' Puts every option back to its built-in default by writing backing fields directly, so no
    ''' setter side effects run. It ends with a full refresh. The contour limit values are left
    ''' unchanged, and the Shared fields stay as they are until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        ' The saved name is blank only while UpdateCaseComboNameList("") runs. It is restored
        ' afterwards, so the value stored by the last Apply survives the reset.
        Dim savedName As String = SavedSelectedCaseComboName
        SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("")
        SavedSelectedCaseComboName = savedName

        ' These defaults match the initial values of the Shared Saved* fields.
        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0
        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0
        _ComponentType = eComponentType.Stress
        _ComponentStress = eComponentStress.S11
        _ComponentStrain = eComponentStrain.E11
        _ShowSMaxAndSMidAndSMinAsArrows = False
        _ShowEMaxAndEMidAndEMinAsArrows = False
        _StressAveraging = eStressAveraging.AtAllJoints
        _ContourRangeType = eContourRangeType.Auto
        _ShowDeformedShape = False
        _ShowContinuousContours = False

        ' Recomputes the solid flag before the refresh, so the reset also reflects the current
        ' model.
        UpdateAreaSectionFlags()
        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged for every base and derived property the view binds to, and re-queries
    ''' the move, averaging-group, OK and Apply commands. Both reset paths assign fields without
    ''' setters, so this is the only place their changes reach the view.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, List(Of String))(Function(obj) obj.CaseComboNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.CaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.NoCaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStateCaseSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.SteadyStatePhaseAngleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsMultivalued))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsEnvelopes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsStepNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsModeNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsTimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsFrequency))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsRMS))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eMultiValueType)(Function(obj) obj.MultiValueType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowStepNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowModeNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowTimeStepTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowFrequencyTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowRMSTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowUpDownButton))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, String)(Function(obj) obj.StepText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, String)(Function(obj) obj.StepUnitsText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, String)(Function(obj) obj.GetOneStepLabel))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsNotModalCase))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.IsNotModalOrBucklingCase))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.MultivaluedGroupBoxEnabled))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsSteps))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StepIsEnabled))
        ' The move commands are re-queried because the selected case and step state may have
        ' changed.
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveDownCommand))
        ' Called after the step-related notifications and before the component notifications, so
        ' the multi-value type matches the newly restored case or combo.
        SetMultiValueTypeWhenNewCaseComboSelected()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentType)(Function(obj) obj.ComponentType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ComponentTypeStressSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ComponentTypeStrainSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStress)(Function(obj) obj.ComponentStress))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eComponentStrain)(Function(obj) obj.ComponentStrain))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrows))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrows))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowSMaxAndSMidAndSMinAsArrowsIsVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowEMaxAndEMidAndEMinAsArrowsIsVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eStressAveraging)(Function(obj) obj.StressAveraging))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingNoneSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingAtAllJointsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StressAveragingOverObjectsAndGroupsSelected))
        ' As in the StressAveraging setter, the command property is re-announced so the view gets
        ' a new command carrying the restored averaging choice.
        SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, SetStressAveragingGroupsCommandDelegate)(Function(obj) obj.SetStressAveragingGroupsCommand))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))

        ' The visibility flags are raised together with the limit values because both reset paths
        ' can change the range type and the limits at once.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.UserContoursStressOutputVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.UserContoursStrainVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStressOutput))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStressOutput))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMinStrain))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, cValueDouble)(Function(obj) obj.ContourMaxStrain))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowDeformedShape))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.ShowContinuousContours))
        ' Re-queried last, so OK and Apply reflect the state after everything else has been
        ' restored.
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub


    ''' <summary>
    ''' Loads the settings of the host's current display into the form. The host's single step
    ''' number is turned back into whichever field the selected case type uses, and the contour
    ''' limits go into the pair that the component type selects. The Shared fields change only on
    ''' the next Apply.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()
        Dim SelectedCaseComboName As String = ""
        Dim steadyState As Boolean
        Dim phaseAngle As Double
        Dim MultiValueType As eMultiValueType
        Dim stepNumber As Integer
        Dim ContourRangeAuto As Boolean
        Dim ContourMin As Double, ContourMax As Double
        Dim StressAveraging As eStressAveraging
        Dim ShowDeformedShape As Boolean
        Dim ShowContinuousContours As Boolean
        Dim ComponentType As eComponentType
        Dim ComponentStress As eComponentStress
        Dim ShowSMaxAndSMidAndSMinAsArrows As Boolean
        Dim ComponentStrain As eComponentStrain
        Dim ShowEMaxAndEMidAndEMinAsArrows As Boolean
        ' Every argument after the name is filled by the host in the same order Apply uses to send
        ' them.
        CallBackDefinitions.GetCurrentDisplaySolidStresses(SelectedCaseComboName, steadyState, phaseAngle, MultiValueType, stepNumber, ContourRangeAuto, ContourMin, ContourMax, StressAveraging, ShowDeformedShape, ShowContinuousContours, ComponentType, ComponentStress, ShowSMaxAndSMidAndSMinAsArrows, ComponentStrain, ShowEMaxAndEMidAndEMinAsArrows)
        _SelectedCaseComboName = SelectedCaseComboName
        ' Reverses Apply's encoding: True means PhaseAngle and False means Magnitude.
        _SteadyStateType = eSteadyStateType.Magnitude
        If steadyState Then _SteadyStateType = eSteadyStateType.PhaseAngle
        _PhaseAngle.Value = phaseAngle
        _MultiValueType = MultiValueType
        ' All step-like fields are reset first, so only the one that matches the case type below
        ' carries the host's value. For example, a modal case at step 4 gives ModeNumber 4, with
        ' StepNumber 1 and TimeStep 0.
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0
        Dim OACI As Integer
        Dim OACST As Integer
        ' If the name does not resolve, every step-like field keeps the default set just above.
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, OACI, OACST) Then
            If OACST = 0 Then ' Is CaseType
                Select Case SAPData.AnalysisCase(OACI).casetype
                    ' Modal and buckling show the window's step number as the mode number.
                    Case CSIMDIForm.cEnumerations.eLoadCaseType.ModalCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.BucklingCaseType
                        _ModeNumber.Value = stepNumber
                    ' Static, multi-step, staged construction, spectral and moving load cases take
                    ' the step number unchanged.
                    Case CSIMDIForm.cEnumerations.eLoadCaseType.LinearStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.SpectralResponseCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.MovingLoadCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.LinearMultiStepStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.StagedConstructionCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearMultiStepStaticCaseType
                        _StepNumber.Value = stepNumber
                    ' ConvertCaseStepNumberToX is the inverse of the conversion in Apply. It turns
                    ' the host's step into a time, frequency or RMS value for case OACI.
                    Case CSIMDIForm.cEnumerations.eLoadCaseType.LinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.DirectHistoryCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearDirectHistoryCaseType
                        _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX(OACST, OACI, stepNumber)
                    Case CSIMDIForm.cEnumerations.eLoadCaseType.SteadyStateCaseType
                        _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX(OACST, OACI, stepNumber)
                    Case CSIMDIForm.cEnumerations.eLoadCaseType.PowerSpectralDensityCaseType
                        _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX(OACST, OACI, stepNumber)
                End Select
            Else
                ' A combo takes the step only when it is multi-step. Otherwise StepNumber stays 1.
                If SAPData.Combo(OACI).multiStep = True Then
                    _StepNumber.Value = stepNumber
                End If
            End If
        End If
        ' Stress and strain components are taken from the host separately, without the CType
        ' pairing the setters apply.
        _ComponentType = ComponentType
        _ComponentStress = ComponentStress
        _ShowSMaxAndSMidAndSMinAsArrows = ShowSMaxAndSMidAndSMinAsArrows
        _ComponentStrain = ComponentStrain
        _ShowEMaxAndEMidAndEMinAsArrows = ShowEMaxAndEMidAndEMinAsArrows

        ' The host reports the range as a Boolean: True means Auto and False means User.
        If ContourRangeAuto Then
            _ContourRangeType = eContourRangeType.Auto
        Else
            _ContourRangeType = eContourRangeType.User
        End If
        ' Must run after _ComponentType is set, so the Select below writes the host's limits into
        ' the pair for the restored component type.
        SetContourUnitsType()
        ' Only the active pair is overwritten. The other pair keeps the values it already had.
        Select Case m_ContourUnitsType
            Case eContourUnitsType.StressOutput
                _ContourMinStressOutput.Value = ContourMin
                _ContourMaxStressOutput.Value = ContourMax
            Case eContourUnitsType.Strain
                _ContourMinStrain.Value = ContourMin
                _ContourMaxStrain.Value = ContourMax
        End Select
        _StressAveraging = StressAveraging
        _ShowDeformedShape = ShowDeformedShape
        _ShowContinuousContours = ShowContinuousContours

        ' The fields above bypass their setters, so this refresh is what updates the view.
        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Maps Stress to StressOutput units and Strain to Strain units. It then re-raises both
    ''' visibility flags, because each depends on this and on the range type.
    ''' </summary>
    Private Sub SetContourUnitsType()
        Select Case _ComponentType
            Case eComponentType.Stress
                m_ContourUnitsType = eContourUnitsType.StressOutput
            Case eComponentType.Strain
                m_ContourUnitsType = eContourUnitsType.Strain
        End Select
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.UserContoursStressOutputVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.UserContoursStrainVisible))
    End Sub

    ''' <summary>
    ''' Sets up the four contour-limit text boxes. Each one gets its property name, owning type,
    ''' saved Double value and backing field, and the method returns True. Any other property name
    ''' goes to the base implementation.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        ' A missing text box is reported as not handled, and nothing is set up.
        If oneTextBox Is Nothing Then Return False
        Select Case propertyName
            Case "ContourMinStressOutput"
                Dim typeOfClass = GetType(DisplaySolidStressesViewModel)
                Dim cValue As String = cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, DisplaySolidStressesViewModel.cValueDouble)(Function(obj) obj.ContourMinStressOutput)
                ' The text box starts from the Shared saved limit, so a new dialog shows the value
                ' from the last Apply.
                SetTextBoxDouble(oneTextBox, propertyName, typeOfClass, cValue, SavedContourMinStressOutput, _ContourMinStressOutput)
                Return True
            Case "ContourMaxStressOutput"
                Dim typeOfClass = GetType(DisplaySolidStressesViewModel)
                Dim cValue As String = cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, DisplaySolidStressesViewModel.cValueDouble)(Function(obj) obj.ContourMaxStressOutput)
                SetTextBoxDouble(oneTextBox, propertyName, typeOfClass, cValue, SavedContourMaxStressOutput, _ContourMaxStressOutput)
                Return True
            Case "ContourMinStrain"
                Dim typeOfClass = GetType(DisplaySolidStressesViewModel)
                Dim cValue As String = cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, DisplaySolidStressesViewModel.cValueDouble)(Function(obj) obj.ContourMinStrain)
                SetTextBoxDouble(oneTextBox, propertyName, typeOfClass, cValue, SavedContourMinStrain, _ContourMinStrain)
                Return True
            Case "ContourMaxStrain"
                Dim typeOfClass = GetType(DisplaySolidStressesViewModel)
                Dim cValue As String = cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, DisplaySolidStressesViewModel.cValueDouble)(Function(obj) obj.ContourMaxStrain)
                SetTextBoxDouble(oneTextBox, propertyName, typeOfClass, cValue, SavedContourMaxStrain, _ContourMaxStrain)
                Return True
            Case Else
                Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Select
    End Function

    ''' <summary>
    ''' Decides from the selected case type whether it has several result values. For example, a
    ''' nonlinear static case with j1Step = 1 and j2Step = 5 gives True, and with both equal to 1 it
    ''' gives False.
    ''' </summary>
    Public Overrides ReadOnly Property IsMultivalued As Boolean
        Get
            Dim OACI As Integer
            Dim OACST As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, OACI, OACST) Then
                If OACST = 0 Then ' Is CaseType
                    Select Case SAPData.AnalysisCase(OACI).casetype
                        ' These case types are multi-valued only when their first and last steps
                        ' differ.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.MovingLoadCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.LinearMultiStepStaticCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.StagedConstructionCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearMultiStepStaticCaseType
                            Return Not (SAPData.AnalysisCase(OACI).j1Step = SAPData.AnalysisCase(OACI).j2Step)
                        ' Modal, time-history, buckling and steady-state cases always count as
                        ' multi-valued.
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.ModalCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.LinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearModHistCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.DirectHistoryCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.NonLinearDirectHistoryCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.BucklingCaseType, CSIMDIForm.cEnumerations.eLoadCaseType.SteadyStateCaseType
                            Return True
                        ' Any other case type, such as linear static, spectral response or power
                        ' spectral density, counts as single-valued.
                        Case Else
                            Return False
                    End Select
                Else
                    ' A combo is multi-valued when it is double-valued or multi-step.
                    Return (SAPData.Combo(OACI).doublevalue OrElse SAPData.Combo(OACI).multiStep)
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Enables the multi-value group only when the selected name resolves and the result is both
    ''' multi-valued and backed by an existing case or combo. An unresolved name disables it.
    ''' </summary>
    Public Overrides ReadOnly Property MultivaluedGroupBoxEnabled As Boolean
        Get
            Dim OACI As Integer
            Dim OACST As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, OACI, OACST) Then
                If OACST = 0 Then ' Is CaseType
                    Return IsMultivalued AndAlso CaseOrComboExists
                Else
                    Return IsMultivalued AndAlso CaseOrComboExists
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' StepIsEnabled depends on the selected name, so it is re-announced whenever the case or combo
    ''' changes.
    ''' </summary>
    Public Overrides Sub CaseComboWasChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySolidStressesViewModel, Boolean)(Function(obj) obj.StepIsEnabled))
    End Sub

#End Region

End Class
End Namespace
