' Backs the form that draws the deformed shape. It holds the user's choices for scaling, contours,
' animation and hinge dots as notifying properties, along with on/off flags derived from them for
' the form. Apply sends these choices to the host through
' CallBackDefinitions.DisplayDeformedShape. Shared Saved* fields carry the last applied choices
' from one form instance to the next: DoNewActions and SetTextBox seed a new instance from them,
' and SaveSharedData copies the instance back just before Apply builds its call. Two reset paths
' refill the instance fields, one from fixed defaults and one from the host's current window, and
' both end in OnPropertyChangedForReset so every binding re-reads. The step-type input (step,
' mode, time, frequency or RMS) is converted to a single step number in Apply and back again when
' reading the window.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports CSIMDIForm.cEnumerations


Namespace SAP2000UI
    ''' <summary>
    ''' Adds deformed-shape options on top of the case/combo selection view model; the base owns the
    ''' case/combo name, steady-state type, multi-value type and the step, mode, time, frequency and
    ''' RMS inputs that this class reads and writes through underscore fields.
    ''' </summary>
    Public Class DisplayDeformedShapeViewModel
        Inherits ViewModelBaseDisplayWithCaseComboSelection

#Region " Enumerations "

        ''' <summary>
        ''' Description attribute placed on every enum below. The description strings are what the
        ''' name lists show and what the Selected*Name setters convert back to enum values, so each
        ''' must stay unique within its enum and must match the list entry exactly.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub

            ''' <summary>
            ''' Returns this view model's type, which is what ties these descriptions to this class
            ''' inside the base attribute.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(DisplayDeformedShapeViewModel)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' With Auto, Apply reads the factor back from the host after drawing and shows it in
        ''' ScaleFactor; with User, the entered ScaleFactor is sent as is.
        ''' </summary>
        Public Enum eScalingType
            <DisplayDeformedShapeViewModel.cDescription("Auto")> Auto = 1
            <DisplayDeformedShapeViewModel.cDescription("User")> User = 2
        End Enum

        Public Enum eContourType
            <DisplayDeformedShapeViewModel.cDescription("None")> None = 0
            <DisplayDeformedShapeViewModel.cDescription("Lines")> Lines = 1
            <DisplayDeformedShapeViewModel.cDescription("Solid")> Solid = 2
        End Enum

        ''' <summary>
        ''' These integer values travel to the host through SavedContourComponent and come back from
        ''' GetCurrentDisplayDeformedShape, so they must keep matching the host's numbering.
        ''' </summary>
        Public Enum eContourComponent
            <DisplayDeformedShapeViewModel.cDescription("Ux")> Ux = 1
            <DisplayDeformedShapeViewModel.cDescription("Uy")> Uy = 2
            <DisplayDeformedShapeViewModel.cDescription("Uz")> Uz = 3
            <DisplayDeformedShapeViewModel.cDescription("Resultant")> Resultant = 4
            <DisplayDeformedShapeViewModel.cDescription("Normal to Surface")> NormalToSurface = 5
        End Enum

        ''' <summary>
        ''' Auto and User are not sent directly: Apply turns Auto into checkAuto = True, and
        ''' ResetFormToCurrentWindowSettings turns checkAuto back into Auto or User.
        ''' </summary>
        Public Enum eContourRangeType
            <DisplayDeformedShapeViewModel.cDescription("Auto")> Auto = 1
            <DisplayDeformedShapeViewModel.cDescription("User")> User = 2
        End Enum


        ''' <summary>
        ''' Sent to the host with CInt and read back with CType, so the values 0 and 1 are the form
        ''' the host actually sees.
        ''' </summary>
        Public Enum eAnimationType
            <DisplayDeformedShapeViewModel.cDescription("Single Step")> SingleStep = 0
            <DisplayDeformedShapeViewModel.cDescription("Multiple Steps")> MultipleSteps = 1
        End Enum

        ''' <summary>
        ''' Each value n is the number of increments, and its description shows 90/n degrees per
        ''' increment; for example Three30Deg = 3 gives 90 / 3 = 30 degrees. The integer goes to the
        ''' host through CInt, and Three30Deg is the default in the shared initializer and in
        ''' ResetFormToDefaultValues.
        ''' </summary>
        Public Enum eSingleStepIncrementType
            <DisplayDeformedShapeViewModel.cDescription("1 (90 degrees)")> One90Deg = 1
            <DisplayDeformedShapeViewModel.cDescription("2 (45 degrees)")> Two45Deg = 2
            <DisplayDeformedShapeViewModel.cDescription("3 (30 degrees)")> Three30Deg = 3
            <DisplayDeformedShapeViewModel.cDescription("4 (22.5 degrees)")> Four22Point5Deg = 4
            <DisplayDeformedShapeViewModel.cDescription("5 (18 degrees)")> Five18Deg = 5
            <DisplayDeformedShapeViewModel.cDescription("6 (15 degrees)")> Six15Deg = 6
        End Enum

        ''' <summary>
        ''' The text of each description matches one of the hinge-dot labels further down, so a
        ''' change to one should be made to both.
        ''' </summary>
        Public Enum eHingeStateColoredDotsType
            <DisplayDeformedShapeViewModel.cDescription("B, C, D and E Points")> BCDEPoints = 1
            <DisplayDeformedShapeViewModel.cDescription("IO, LS and CP Acceptance Points")> IOLSCPPoints = 2
        End Enum

#End Region

#Region " Private Variable "

        ''' <summary>
        ''' Shared fields live for the whole process and are common to every instance of this form.
        ''' Apply writes them through SaveSharedData, and the GetSaved* overrides pass them to the
        ''' base class when a new instance starts.
        ''' </summary>
        Protected Shared SavedSelectedCaseComboName As String = "" ' This is used to remember the last selected Case or Combo name after the form is destroyed
        Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude ' This is used to remember the type of magnitude displayed when the form is reloaded
        Protected Shared SavedPhaseAngle As Double = 0 ' This is used to remember the PhaseAngle after the form is destroyed
        Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps ' This is used to remember the MultiValueType after the form is destroyed
        Protected Shared SavedStepNumber As Integer = 1 ' This is used to remember the StepNumber after the form is destroyed
        Protected Shared SavedModeNumber As Integer = 1 ' This is used to remember the Mode Number after the form is destroyed
        Protected Shared SavedTimeStep As Double = 0 ' This is used to remember the Time Step after the form is destroyed
        Protected Shared SavedFrequency As Double = 0 ' This is used to remember the Frequency after the form is destroyed
        Protected Shared SavedRMS As Double = 0 ' This is used to remember the RMS after the form is destroyed

        ''' <summary>
        ''' These initial values match what ResetFormToDefaultValues writes (Auto scaling, factor 1,
        ''' Ux, Auto range, cubic curve on, Three30Deg, steps 1 to 1 by 1, time 0 to 1 by 0.1). A
        ''' form opened for the first time and a form that has been reset therefore look the same,
        ''' so a default changed in one place must be changed in the other.
        ''' </summary>
        Private Shared SavedScalingType As eScalingType = eScalingType.Auto
        Private Shared SavedScaleFactor As Double = 1
        Private Shared SavedDrawContoursOnObjects As Boolean = False
        Private Shared SavedContourComponent As eContourComponent = eContourComponent.Ux
        Private Shared SavedIsContinuousContours As Boolean = False
        Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
        Private Shared SavedContourMin As Double = 0
        Private Shared SavedContourMax As Double = 0
        Private Shared SavedIsWireShadow As Boolean = False
        Private Shared SavedIsCubicCurve As Boolean = True

        Private Shared SavedAnimationType As eAnimationType = eAnimationType.SingleStep
        Private Shared SavedIsSingleStepPositiveOnly As Boolean = False
        Private Shared SavedSingleStepIncrementType As eSingleStepIncrementType = eSingleStepIncrementType.Three30Deg
        ''' <summary>
        ''' Start, end and increment for a multiple-step animation; they are only stored here and
        ''' passed on to the host in Apply.
        ''' </summary>
        Private Shared SavedStartStep As Integer = 1
        Private Shared SavedEndStep As Integer = 1
        Private Shared SavedStepIncrement As Integer = 1
        Private Shared SavedStartTime As Double = 0
        Private Shared SavedEndTime As Double = 1
        Private Shared SavedTimeIncrement As Double = 0.1
        Private Shared SavedHingeStateColoredDotsType As eHingeStateColoredDotsType = eHingeStateColoredDotsType.BCDEPoints

        ''' <summary>
        ''' Instance state bound to the form. DoNewActions sets the plain fields straight from the
        ''' shared values. The cValue fields are not assigned there; instead they are handed to
        ''' SetTextBoxDouble or SetTextBoxInteger together with their saved value.
        ''' </summary>
        Private _ScalingType As eScalingType
        Private _ScaleFactor As ViewModelBase.cValueDouble
        Private _DrawContoursOnObjects As Boolean
        Private _ContourComponent As eContourComponent
        ''' <summary>
        ''' Display names in enum order; rebuilt in DoNewActions and only ever handed out as copies.
        ''' </summary>
        Private _ContourComponentNameList As List(Of String) = New List(Of String)
        ''' <summary>
        ''' Kept paired with _ContourComponent: whenever one of them changes, the other is
        ''' recomputed from the enum description.
        ''' </summary>
        Private _SelectedContourComponentName As String
        Private _IsContinuousContours As Boolean
        Private _ContourRangeType As eContourRangeType
        Private _ContourMin As ViewModelBase.cValueDouble
        Private _ContourMax As ViewModelBase.cValueDouble
        Private _IsWireShadow As Boolean
        Private _IsCubicCurve As Boolean


        ''' <summary>
        ''' Animation state; _AnimationType is also set by CaseComboWasChanged whenever the case or
        ''' combo changes.
        ''' </summary>
        Private _AnimationType As eAnimationType
        Private _IsSingleStepPositiveOnly As Boolean
        Private _SingleStepIncrementType As eSingleStepIncrementType
        Private _SingleStepIncrementTypeNameList As List(Of String) = New List(Of String)
        Private _SelectedSingleStepIncrementTypeName As String
        Private _StartStep As ViewModelBase.cValueInteger
        Private _EndStep As ViewModelBase.cValueInteger
        Private _StepIncrement As ViewModelBase.cValueInteger
        Private _StartTime As ViewModelBase.cValueDouble
        Private _EndTime As ViewModelBase.cValueDouble
        Private _TimeIncrement As ViewModelBase.cValueDouble
        Private _HingeStateColoredDotsType As eHingeStateColoredDotsType

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Both constructors run the base constructor first and then DoNewActions, whose override
        ''' calls the base DoNewActions at its end.
        ''' </summary>
        Public Sub New()
            MyBase.New() ' will set ViewAction = NotSet by default
            DoNewActions()
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Copies the shared memory into the instance fields before the base DoNewActions runs, so
        ''' the base sees the restored case/combo name, steady-state type and multi-value type.
        ''' Fields are written directly, so no change events fire during construction.
        ''' </summary>
        Protected Overrides Sub DoNewActions()

            _SelectedCaseComboName = SavedSelectedCaseComboName
            _SteadyStateType = SavedSteadyStateType
            _MultiValueType = SavedMultiValueType

            _ScalingType = SavedScalingType

            _DrawContoursOnObjects = SavedDrawContoursOnObjects
            _ContourComponent = SavedContourComponent
            ' The name is derived from the enum so that the selected item equals one of the
            ' entries added to the list below.
            _SelectedContourComponentName = cEnumTypeConverter.GetEnumDescription(_ContourComponent)
            _IsContinuousContours = SavedIsContinuousContours
            _ContourRangeType = SavedContourRangeType

            _IsWireShadow = SavedIsWireShadow
            _IsCubicCurve = SavedIsCubicCurve

            _AnimationType = SavedAnimationType
            _IsSingleStepPositiveOnly = SavedIsSingleStepPositiveOnly
            _SingleStepIncrementType = SavedSingleStepIncrementType
            _SelectedSingleStepIncrementTypeName = cEnumTypeConverter.GetEnumDescription(_SingleStepIncrementType)
            _HingeStateColoredDotsType = SavedHingeStateColoredDotsType

            ' fill the Contour Component List
            _ContourComponentNameList = New List(Of String)
            ' The order in which items are added here is the order the combo box shows them; it
            ' follows the enum values 1 to 5.
            _ContourComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eContourComponent.Ux))
            _ContourComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eContourComponent.Uy))
            _ContourComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eContourComponent.Uz))
            _ContourComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eContourComponent.Resultant))
            _ContourComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eContourComponent.NormalToSurface))

            ' fill the Single Step Increment Type List
            _SingleStepIncrementTypeNameList = New List(Of String)
            ' Six entries, from 90 degrees down to 15 degrees per increment, in the order of the
            ' enum values 1 to 6.
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.One90Deg))
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.Two45Deg))
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.Three30Deg))
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.Four22Point5Deg))
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.Five18Deg))
            _SingleStepIncrementTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSingleStepIncrementType.Six15Deg))

            ' Runs last so the base class works on the fields restored above.
            MyBase.DoNewActions()
        End Sub

        ''' <summary>
        ''' Builds this form's view through the base CreateView.
        ''' </summary>
        Protected Overrides Sub CreateViewNow()
            MyBase.CreateView(ViewEnum.DisplayDeformedShape)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' The setter also raises the two radio-button flags computed from _ScalingType; any new
        ''' property derived from this field needs to be raised here as well.
        ''' </summary>
        Public Property ScalingType As eScalingType
            Get
                Return _ScalingType
            End Get
            Set(value As eScalingType)
                _ScalingType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eScalingType)(Function(obj) obj.ScalingType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ScalingTypeAutoSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ScalingTypeUserSelected))
            End Set
        End Property

        ''' <summary>
        ''' Unitless value; validation requires an entry that passes the numeric check. With Auto
        ''' scaling, Apply overwrites its Value with the factor the host used.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Unitless)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ScaleFactor As ViewModelBase.cValueDouble
            Get
                Return _ScaleFactor
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _ScaleFactor = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ScaleFactor))
            End Set
        End Property

        ''' <summary>
        ''' Besides its own name, the setter raises every flag computed from _DrawContoursOnObjects,
        ''' including the two user-range flags, which also depend on ContourRangeType.
        ''' </summary>
        Public Property DrawContoursOnObjects As Boolean
            Get
                Return _DrawContoursOnObjects
            End Get
            Set(value As Boolean)
                _DrawContoursOnObjects = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.DrawContoursOnObjects))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.DrawContoursOnObjectsNotSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeEnabled))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeNotEnabled))
            End Set
        End Property

        ''' <summary>
        ''' Builds a new list on every read, so a caller that adds or removes items never changes
        ''' the stored names.
        ''' </summary>
        Public ReadOnly Property ContourComponentNameList As List(Of String)
            Get
                ' Return a copy of the list to prevent something changed it.
                Dim aList As New List(Of String)
                For i = 0 To _ContourComponentNameList.Count - 1
                    aList.Add(_ContourComponentNameList(i))
                Next
                Return aList
            End Get
        End Property

        ''' <summary>
        ''' The combo box writes the display text here, and the enum field follows it through the
        ''' description lookup; SaveSharedData later stores that enum field, not the text.
        ''' </summary>
        Public Property SelectedContourComponentName As String
            Get
                Return _SelectedContourComponentName
            End Get
            Set(value As String)
                ' Until the Value is tested no property changed event is raised
                _SelectedContourComponentName = value
                ' Example: "Resultant" maps back to Resultant = 4.
                _ContourComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eContourComponent), _SelectedContourComponentName)
            End Set
        End Property

        Public Property IsContinuousContours As Boolean
            Get
                Return _IsContinuousContours
            End Get
            Set(value As Boolean)
                _IsContinuousContours = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsContinuousContours))
            End Set
        End Property

        ''' <summary>
        ''' Raises the two radio flags and both user-range flags, because UserContourRangeEnabled
        ''' combines this value with DrawContoursOnObjects.
        ''' </summary>
        Public Property ContourRangeType As eContourRangeType
            Get
                Return _ContourRangeType
            End Get
            Set(value As eContourRangeType)
                _ContourRangeType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeEnabled))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeNotEnabled))
            End Set
        End Property

        ''' <summary>
        ''' Lower bound of the user contour range, in displacement units. If both bounds are 0 while
        ''' the range is User at Apply time, the range falls back to Auto.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Displacement)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMin As ViewModelBase.cValueDouble
            Get
                Return _ContourMin
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _ContourMin = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMin))
            End Set
        End Property

        ''' <summary>
        ''' Upper bound of the user contour range; it follows the same units and validation as
        ''' ContourMin, and the two are refreshed together when units change.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Displacement)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMax As ViewModelBase.cValueDouble
            Get
                Return _ContourMax
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _ContourMax = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMax))
            End Set
        End Property

        Public Property IsWireShadow As Boolean
            Get
                Return _IsWireShadow
            End Get
            Set(value As Boolean)
                _IsWireShadow = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsWireShadow))
            End Set
        End Property

        Public Property IsCubicCurve As Boolean
            Get
                Return _IsCubicCurve
            End Get
            Set(value As Boolean)
                _IsCubicCurve = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsCubicCurve))
            End Set
        End Property


        ''' <summary>
        ''' Raises each flag computed from _AnimationType. The MultipleSteps flags also depend on
        ''' CaseComboCanBeAnimated, which is why CaseComboWasChanged raises them again.
        ''' </summary>
        Public Property AnimationType As eAnimationType
            Get
                Return _AnimationType
            End Get
            Set(value As eAnimationType)
                _AnimationType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eAnimationType)(Function(obj) obj.AnimationType))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeSingleStepSelected))

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelectedAndIsStepCase))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelectedAndIsTimeCase))
            End Set
        End Property

        Public Property IsSingleStepPositiveOnly As Boolean
            Get
                Return _IsSingleStepPositiveOnly
            End Get
            Set(value As Boolean)
                _IsSingleStepPositiveOnly = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsSingleStepPositiveOnly))
            End Set
        End Property

        Public Property SingleStepIncrementType As eSingleStepIncrementType
            Get
                Return _SingleStepIncrementType
            End Get
            Set(value As eSingleStepIncrementType)
                _SingleStepIncrementType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eSingleStepIncrementType)(Function(obj) obj.SingleStepIncrementType))
            End Set
        End Property

        ''' <summary>
        ''' Same copy-on-read as ContourComponentNameList.
        ''' </summary>
        Public ReadOnly Property SingleStepIncrementTypeNameList As List(Of String)
            Get
                ' Return a copy of the list to prevent something changed it.
                Dim aList As New List(Of String)
                For i = 0 To _SingleStepIncrementTypeNameList.Count - 1
                    aList.Add(_SingleStepIncrementTypeNameList(i))
                Next
                Return aList
            End Get
        End Property

        ''' <summary>
        ''' Same pairing as SelectedContourComponentName: the enum field is recomputed from the
        ''' description, so "3 (30 degrees)" becomes Three30Deg.
        ''' </summary>
        Public Property SelectedSingleStepIncrementTypeName As String
            Get
                Return _SelectedSingleStepIncrementTypeName
            End Get
            Set(value As String)
                ' Until the Value is tested no property changed event is raised
                _SelectedSingleStepIncrementTypeName = value
                _SingleStepIncrementType = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSingleStepIncrementType), SelectedSingleStepIncrementTypeName)
            End Set
        End Property


        ''' <summary>
        ''' Start and end steps must be zero or more, while StepIncrement must be greater than zero.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Step)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
        Public Property StartStep As ViewModelBase.cValueInteger
            Get
                Return _StartStep
            End Get
            Set(value As ViewModelBase.cValueInteger)
                _StartStep = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StartStep))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Step)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
        Public Property EndStep As ViewModelBase.cValueInteger
            Get
                Return _EndStep
            End Get
            Set(value As ViewModelBase.cValueInteger)
                _EndStep = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.EndStep))
            End Set
        End Property

        ''' <summary>
        ''' Greater than zero, not zero or more as for the start and end steps, so an increment of 0
        ''' fails validation.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Step)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
        Public Property StepIncrement As ViewModelBase.cValueInteger
            Get
                Return _StepIncrement
            End Get
            Set(value As ViewModelBase.cValueInteger)
                _StepIncrement = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StepIncrement))
            End Set
        End Property

        ''' <summary>
        ''' Time values are in time units; start and end may be zero, but TimeIncrement may not.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Time)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
        Public Property StartTime As ViewModelBase.cValueDouble
            Get
                Return _StartTime
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _StartTime = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.StartTime))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Time)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
        Public Property EndTime As ViewModelBase.cValueDouble
            Get
                Return _EndTime
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _EndTime = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.EndTime))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Time)>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
        Public Property TimeIncrement As ViewModelBase.cValueDouble
            Get
                Return _TimeIncrement
            End Get
            Set(value As ViewModelBase.cValueDouble)
                _TimeIncrement = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TimeIncrement))
            End Set
        End Property

        ''' <summary>
        ''' Chooses which set of points the hinge colored dots show; the setter raises only its own
        ''' name.
        ''' </summary>
        Public Property HingeStateColoredDotsType As eHingeStateColoredDotsType
            Get
                Return _HingeStateColoredDotsType
            End Get
            Set(value As eHingeStateColoredDotsType)
                _HingeStateColoredDotsType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eHingeStateColoredDotsType)(Function(obj) obj.HingeStateColoredDotsType))
            End Set
        End Property

        ''' <summary>
        ''' These two flags feed the Auto and User radio buttons and are always opposite, because
        ''' _ScalingType holds one of the two values.
        ''' </summary>
        Public ReadOnly Property ScalingTypeAutoSelected As Boolean
            Get
                Return _ScalingType = eScalingType.Auto
            End Get
        End Property

        Public ReadOnly Property ScalingTypeUserSelected As Boolean
            Get
                Return _ScalingType = eScalingType.User
            End Get
        End Property

        ''' <summary>
        ''' Radio flags for the contour range, raised by the ContourRangeType setter.
        ''' </summary>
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
        ''' The inverse of DrawContoursOnObjects, raised by its setter.
        ''' </summary>
        Public ReadOnly Property DrawContoursOnObjectsNotSelected As Boolean
            Get
                Return Not _DrawContoursOnObjects
            End Get
        End Property

        ''' <summary>
        ''' True only when contours are drawn and the range is User. For example,
        ''' DrawContoursOnObjects = True with range Auto gives False.
        ''' </summary>
        Public ReadOnly Property UserContourRangeEnabled As Boolean
            Get
                Return _DrawContoursOnObjects AndAlso ContourRangeTypeUserSelected
            End Get
        End Property

        ''' <summary>
        ''' By De Morgan's law this is always exactly the negation of UserContourRangeEnabled.
        ''' </summary>
        Public ReadOnly Property UserContourRangeNotEnabled As Boolean
            Get
                Return Not _DrawContoursOnObjects OrElse Not ContourRangeTypeUserSelected
            End Get
        End Property

        ''' <summary>
        ''' Returns a new DelegateCommand wrapping ResetFormToDefaultValues on every read; Overloads
        ''' hides the base member of the same name.
        ''' </summary>
        Public Overloads ReadOnly Property ResetFormToDefaultValuesCommand As ViewModelBase.DelegateCommand
            Get
                Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' Command type whose CanExecute always returns True, so reset-to-window is never disabled
        ''' by the command itself.
        ''' </summary>
        Public Class ResetFormToCurrentWindowSettingsCommandDelegate
            Inherits ViewModelBase.DelegateCommand

            Public Sub New(action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return True
            End Function
        End Class
        ''' <summary>
        ''' A new command object on each read, wired to ResetFormToCurrentWindowSettings.
        ''' </summary>
        Public Overloads ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
            Get
                Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
            End Get
        End Property
        ''' <summary>
        ''' True for an animatable case or combo whose step input is a step number or a mode number;
        ''' used by AnimationTypeMultipleStepsSelectedAndIsStepCase.
        ''' </summary>
        Public ReadOnly Property IsStepOrModeNumber As Boolean
            Get
                Return CaseComboCanBeAnimated AndAlso (IsStepNumber OrElse IsModeNumber)
            End Get
        End Property

        ''' <summary>
        ''' Counterpart for animatable cases whose step input is a time step.
        ''' </summary>
        Public ReadOnly Property IsTimeStepNumber As Boolean
            Get
                Return CaseComboCanBeAnimated AndAlso IsTimeStep
            End Get
        End Property

        ''' <summary>
        ''' Unlike the MultipleSteps flag, this one does not check CaseComboCanBeAnimated, so
        ''' SingleStep reports True whether or not the case can be animated.
        ''' </summary>
        Public ReadOnly Property AnimationTypeSingleStepSelected As Boolean
            Get
                Return _AnimationType = eAnimationType.SingleStep
            End Get
        End Property

        ''' <summary>
        ''' False whenever the case or combo cannot be animated, even if _AnimationType is
        ''' MultipleSteps.
        ''' </summary>
        Public ReadOnly Property AnimationTypeMultipleStepsSelected As Boolean
            Get
                Return CaseComboCanBeAnimated AndAlso _AnimationType = eAnimationType.MultipleSteps
            End Get
        End Property


        ''' <summary>
        ''' Example: an animatable case with IsModeNumber True and MultipleSteps selected gives True
        ''' here and False for the time-case flag below.
        ''' </summary>
        Public ReadOnly Property AnimationTypeMultipleStepsSelectedAndIsStepCase As Boolean
            Get
                Return AnimationTypeMultipleStepsSelected AndAlso IsStepOrModeNumber
            End Get
        End Property

        Public ReadOnly Property AnimationTypeMultipleStepsSelectedAndIsTimeCase As Boolean
            Get
                Return AnimationTypeMultipleStepsSelected AndAlso IsTimeStepNumber
            End Get
        End Property

        ''' <summary>
        ''' Asks the host each time it is read. The selected name is resolved to indices, and then
        ''' the host is asked whether hinge results can be shown; if the name does not resolve, the
        ''' result stays False.
        ''' </summary>
        Public ReadOnly Property CanEnableHingeStateColoredDotsData As Boolean
            Get
                Dim caseOrCombo As Integer
                Dim comboNumber As Integer
                Dim result As Boolean = False
                If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrCombo, comboNumber) Then
                    CallBackDefinitions.GetCaseComboCanDisplayHingeResults(comboNumber, caseOrCombo, result)
                End If
                Return result
            End Get
        End Property


#End Region

#Region " Translation Properties "

        ''' <summary>
        ''' The group key under which the txt labels below are translated.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DisplayDeformedShape"
            End Get
        End Property

#Region "Public Properties  "

        ''' <summary>
        ''' Each txt property returns GetTranslation of its English label. The string passed is what
        ''' gets looked up, so editing the text also changes the lookup.
        ''' </summary>
        Public ReadOnly Property txtDisplayDeformedShape As String
            Get
                Return GetTranslation("Display Deformed Shape")
            End Get
        End Property

        Public ReadOnly Property txtTimeHistoryDisplayType As String
            Get
                Return GetTranslation("Time History Display Type")
            End Get
        End Property

        Public ReadOnly Property txtScaling As String
            Get
                Return GetTranslation("Scaling")
            End Get
        End Property

        Public ReadOnly Property txtAutomatic As String
            Get
                Return GetTranslation("Automatic")
            End Get
        End Property

        Public ReadOnly Property txtUserDefined As String
            Get
                Return GetTranslation("User Defined")
            End Get
        End Property

        Public ReadOnly Property txtContourOptions As String
            Get
                Return GetTranslation("Contour Options")
            End Get
        End Property

        Public ReadOnly Property txtDrawContoursonObjects As String
            Get
                Return GetTranslation("Draw Contours on Objects")
            End Get
        End Property

        Public ReadOnly Property txtContourComponent As String
            Get
                Return GetTranslation("Contour Component")
            End Get
        End Property

        Public ReadOnly Property txtShowContinuousContours As String
            Get
                Return GetTranslation("Show Continuous Contours")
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

        Public ReadOnly Property txtWireShadow As String
            Get
                Return GetTranslation("Wire Shadow")
            End Get
        End Property

        Public ReadOnly Property txtCubicCurve As String
            Get
                Return GetTranslation("Cubic Curve")
            End Get
        End Property

        Public ReadOnly Property txtAnimationControls As String
            Get
                Return GetTranslation("Animation Controls")
            End Get
        End Property

        Public ReadOnly Property txtSingleStep As String
            Get
                Return GetTranslation("Single Step")
            End Get
        End Property

        Public ReadOnly Property txtPositiveOnly As String
            Get
                Return GetTranslation("Positive Only")
            End Get
        End Property

        Public ReadOnly Property txtIncrements As String
            Get
                Return GetTranslation("Increments")
            End Get
        End Property

        Public ReadOnly Property txtMultipleSteps As String
            Get
                Return GetTranslation("Multiple Steps")
            End Get
        End Property

        Public ReadOnly Property txtStartStep As String
            Get
                Return GetTranslation("Start Step")
            End Get
        End Property

        Public ReadOnly Property txtEndStep As String
            Get
                Return GetTranslation("End Step")
            End Get
        End Property

        Public ReadOnly Property txtStepIncrement As String
            Get
                Return GetTranslation("Step Increment")
            End Get
        End Property

        Public ReadOnly Property txtStartTime As String
            Get
                Return GetTranslation("Start Time")
            End Get
        End Property

        Public ReadOnly Property txtEndTime As String
            Get
                Return GetTranslation("End Time")
            End Get
        End Property

        Public ReadOnly Property txtTimeIncrement As String
            Get
                Return GetTranslation("Time Increment")
            End Get
        End Property

        Public ReadOnly Property txtStart As String
            Get
                Return GetTranslation("Start")
            End Get
        End Property

        Public ReadOnly Property txtEnd As String
            Get
                Return GetTranslation("End")
            End Get
        End Property

        Public ReadOnly Property txtCyclicIncrements As String
            Get
                Return GetTranslation("Cyclic Increments")
            End Get
        End Property

        Public ReadOnly Property txtHingeStateColoredDotsAreFor As String
            Get
                Return GetTranslation("Hinge State Colored Dots Are For")
            End Get
        End Property

        ''' <summary>
        ''' The label text is the same as the BCDEPoints description in eHingeStateColoredDotsType.
        ''' </summary>
        Public ReadOnly Property txtBCDandEPoints As String
            Get
                Return GetTranslation("B, C, D and E Points")
            End Get
        End Property

        Public ReadOnly Property txtIOLSandCPAcceptancePoints As String
            Get
                Return GetTranslation("IO, LS and CP Acceptance Points")
            End Get
        End Property

#End Region

#End Region

#Region " Help Properties "

        ''' <summary>
        ''' Both help properties point to the deformed-shape display topic.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.RS_Display_Deformed_Shape
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.RS_Display_Deformed_Shape
            End Get
        End Property

#End Region

#Region " Overridable Procedures "

        ''' <summary>
        ''' This form gives the base class False here.
        ''' </summary>
        Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Each GetSaved* override hands the base class the shared value this class saved, so the
        ''' base restores the phase angle and step inputs from this form's own memory.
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

#End Region

#Region " Methods "

        ''' <summary>
        ''' Asks the host whether its current window data belongs to this form.
        ''' CurrentPWDataIsForForm is assigned only when the answer differs, so the property's
        ''' setter runs only when the value really changes.
        ''' </summary>
        Protected Overrides Sub CheckCurrentPWDataIsForForm()
            Dim isCurrentForForm As Boolean = CallBackDefinitions.IsCurrentDisplayDeformedShape()
            If isCurrentForForm <> _CurrentPWDataIsForForm Then
                CurrentPWDataIsForForm = isCurrentForForm
            End If
        End Sub

        ''' <summary>
        ''' Sends the form to the host. It proceeds when there is no view or the view validates,
        ''' then corrects the step number, copies the instance into the shared fields and from then
        ''' on reads only the Saved* values. Nothing is drawn when no case/combo is selected or when
        ''' the name does not resolve.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

            If _View Is Nothing OrElse ValidateView(_View) Then

                ' Must come before SaveSharedData so that the corrected step is the one that gets
                ' saved.
                CheckStepNumber()

                ' From here on the shared fields are the source for the host call; this is also
                ' how the next form instance sees what was last applied.
                SaveSharedData()


                ' A name that is Nothing or empty means no case or combo is chosen, so Apply stops
                ' without calling the host.
                If Not SavedSelectedCaseComboName Is Nothing AndAlso SavedSelectedCaseComboName <> "" Then
                    Dim isPhaseAngle As Boolean = SavedSteadyStateType = eSteadyStateType.PhaseAngle
                    ' Stays at 1 for envelopes, for combos that are not multi-step and for case
                    ' types not listed below.
                    Dim stepNumber As Integer = 1
                    Dim caseOrCombo As Integer
                    Dim comboNumber As Integer
                    ' A comboNumber of 0 marks a case, and caseOrCombo then indexes the analysis
                    ' cases; any other value marks a combo, and caseOrCombo indexes the combos.
                    If CallBackDefinitions.GetCaseOrCombo(SavedSelectedCaseComboName, caseOrCombo, comboNumber) Then

                        If SavedMultiValueType = eMultiValueType.Steps Then

                            ' if it is a case
                            If comboNumber = 0 Then
                                ' The case type decides which saved input becomes the step. Step
                                ' and mode numbers are used directly, while time, frequency and
                                ' RMS values are turned into a step number by the host.
                                Select Case SAPData.AnalysisCase(caseOrCombo).casetype

                                ' for case stepNumber 
                                ' linear static, staged construction,
                                ' nonlinear static, model static , hyperstatic, hyperstatic nonlinear, buckling
                                    Case eLoadCaseType.LinearStatic, eLoadCaseType.NonlinearStatic, eLoadCaseType.moving, _
                           eLoadCaseType.staticModel, eLoadCaseType.hyperstatic, eLoadCaseType.hyperstaticNonlinear, _
                           eLoadCaseType.Buckling
                                        stepNumber = SavedStepNumber

                                    ' for case modeNumber 
                                    ' modal, Reduced Modal
                                    Case eLoadCaseType.modal, eLoadCaseType.RitzVector
                                        stepNumber = SavedModeNumber

                                    ' for case timeStep 
                                    ' linear dynamic, graph, FNA, nonlinear dynamic
                                    Case eLoadCaseType.linearDynamic, eLoadCaseType.graph, eLoadCaseType.FNA, eLoadCaseType.nonlinearDynamic
                                        ' Example: a time-history case saved at time 2.5 becomes
                                        ' whatever step number the host maps 2.5 to; this class
                                        ' never computes that mapping itself.
                                        stepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(comboNumber, caseOrCombo, SavedTimeStep)

                                    ' for case frequency
                                    ' harmonic,
                                    Case eLoadCaseType.harmonic
                                        stepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(comboNumber, caseOrCombo, SavedFrequency)

                                    ' for case RMS
                                    ' power spectral density,
                                    Case eLoadCaseType.powerSpectralDensity
                                        stepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(comboNumber, caseOrCombo, SavedRMS)

                                End Select
                            Else
                                ' Only a multi-step combo carries a step number; any other combo
                                ' draws at step 1.
                                If SAPData.Combo(caseOrCombo).multiStep Then
                                    stepNumber = SavedStepNumber
                                End If
                            End If
                        End If

                        'If output auto and min and max were not saved
                        If ContourRangeType = eContourRangeType.User AndAlso SavedContourMin = 0 AndAlso SavedContourMax = 0 Then
                            ContourRangeType = eContourRangeType.Auto
                            SavedContourRangeType = ContourRangeType
                        End If

                        ' The host receives this Boolean in place of the range-type enum.
                        Dim checkAuto As Boolean = SavedContourRangeType = eContourRangeType.Auto

                        ' The time-history display type is taken from the selected combo text. For
                        ' a case that is not time-history it is forced to RelativeDisplacement,
                        ' whatever the text says.
                        Dim savedTHDisplayType As eTHDisplayType = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eTHDisplayType), SelectedTHDisplayTypeName)
                        If Not IsTimeHistoryCase Then savedTHDisplayType = eTHDisplayType.RelativeDisplacement

                        ' Arguments are positional and must stay in the host routine's order:
                        ' case/combo and steady state, step, scaling and line options, contours,
                        ' time-history type, animation settings, then hinge dots. Animation type
                        ' and increment type are passed as integers.
                        CallBackDefinitions.DisplayDeformedShape(SavedSelectedCaseComboName, isPhaseAngle, SavedPhaseAngle, SavedMultiValueType, stepNumber, _
                                                       SavedScalingType, SavedScaleFactor, SavedIsWireShadow, SavedIsCubicCurve, _
                                                       SavedDrawContoursOnObjects, SavedIsContinuousContours, SavedContourComponent, checkAuto, SavedContourMin, SavedContourMax, _
                                                       savedTHDisplayType, CInt(SavedAnimationType), SavedIsSingleStepPositiveOnly, _
                                                       CInt(SavedSingleStepIncrementType), SavedStartStep, SavedEndStep, SavedStepIncrement, _
                                                       SavedStartTime, SavedEndTime, SavedTimeIncrement, _
                                                       SavedHingeStateColoredDotsType)


                        ' With Auto scaling, reads back the factor the host used and stores it in
                        ' the instance field only; SavedScaleFactor keeps the applied value until
                        ' the next SaveSharedData. If the host call returns False, the box is left
                        ' unchanged.
                        If SavedScalingType = eScalingType.Auto Then
                            Dim dblTemp As Double = 0.0
                            If CallBackDefinitions.GetCurrentDisplayDeformedShapeScaleFactor(dblTemp) = True Then
                                _ScaleFactor.Value = dblTemp
                            End If
                        End If
                        ' Runs after drawing so that the flag describes the window that was just
                        ' updated.
                        CheckCurrentPWDataIsForForm()

                    End If

                End If

            End If


        End Sub

        ''' <summary>
        ''' Copies every instance setting into the shared fields. Each cValue field is read through
        ''' .Value, so all of them must be non-Nothing by the time this runs, or the read throws.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            ' This is used to remember the case or combo name after the form is destroyed
            SavedSelectedCaseComboName = _SelectedCaseComboName
            'This is used to remember the type of magnitude displayed when form is reloaded
            SavedSteadyStateType = _SteadyStateType

            SavedPhaseAngle = PhaseAngle.Value
            SavedMultiValueType = MultiValueType

            SavedStepNumber = _StepNumber.Value
            SavedModeNumber = _ModeNumber.Value
            SavedTimeStep = _TimeStep.Value
            SavedFrequency = _Frequency.Value
            SavedRMS = _RMS.Value
            ' The enum fields are stored as they are, while text-box values are reduced to their
            ' plain number through .Value.
            SavedScalingType = ScalingType
            SavedScaleFactor = _ScaleFactor.Value
            SavedDrawContoursOnObjects = DrawContoursOnObjects
            SavedContourComponent = _ContourComponent
            SavedIsContinuousContours = _IsContinuousContours
            SavedContourRangeType = _ContourRangeType
            SavedContourMin = _ContourMin.Value
            SavedContourMax = _ContourMax.Value
            SavedIsWireShadow = _IsWireShadow
            SavedIsCubicCurve = _IsCubicCurve

            SavedAnimationType = _AnimationType
            SavedIsSingleStepPositiveOnly = _IsSingleStepPositiveOnly
            SavedSingleStepIncrementType = _SingleStepIncrementType
            SavedStartStep = _StartStep.Value
            SavedEndStep = _EndStep.Value
            SavedStepIncrement = _StepIncrement.Value
            SavedStartTime = _StartTime.Value
            SavedEndTime = _EndTime.Value
            SavedTimeIncrement = _TimeIncrement.Value

            SavedHingeStateColoredDotsType = _HingeStateColoredDotsType

        End Sub

        ''' <summary>
        ''' Makes the Apply button re-check whether it can run, and tells bindings that the command
        ''' changed.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged("ApplyCommand")
        End Sub

        ''' <summary>
        ''' Same as UpdateApply, for the OK button.
        ''' </summary>
        Protected Overrides Sub UpdateOK()
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged("OKCommand")
        End Sub


        ''' <summary>
        ''' Raising the change first lets bindings re-read with the new units. Assigning each Value
        ''' to itself afterwards reformats the displayed text with the updated unit and number
        ''' format.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            ' Let the created binding update after Units were changed
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.PhaseAngle))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TimeStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.Frequency))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMin))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMax))
            ' Reset the value of the changed binding to reformat it using updated unit and formatNumber
            PhaseAngle.Value = PhaseAngle.Value
            TimeStep.Value = TimeStep.Value
            Frequency.Value = Frequency.Value
            ContourMin.Value = ContourMin.Value
            ContourMax.Value = ContourMax.Value
        End Sub

        ''' <summary>
        ''' Refills every instance setting with the same defaults as the shared initializers, then
        ''' raises all bindings. Apart from a brief clearing of the case/combo name, the shared
        ''' fields are left alone, so the defaults only reach shared memory on the next Apply.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            ' Temporarily set the Shared variable to empty, then set it back to itself
            ' This is to trigger events to refresh the form
            Dim tempSelectedCaseComboName As String = SavedSelectedCaseComboName
            ' The shared name is put back right after the list refresh, so the reset does not
            ' erase the name the next form instance will restore.
            SavedSelectedCaseComboName = ""

            UpdateCaseComboNameList("")
            SavedSelectedCaseComboName = tempSelectedCaseComboName

            _SteadyStateType = eSteadyStateType.Magnitude
            _PhaseAngle.Value = 0.0

            _MultiValueType = eMultiValueType.Steps
            _StepNumber.Value = 1
            _ModeNumber.Value = 1
            _TimeStep.Value = 0.0
            _Frequency.Value = 0.0
            _RMS.Value = 0.0
            _ScalingType = eScalingType.Auto
            ' A factor of 1 matches the initial value of SavedScaleFactor.
            _ScaleFactor.Value = 1

            _DrawContoursOnObjects = False
            _ContourComponent = eContourComponent.Ux
            ' The name is recomputed from the enum so that the combo box and the field agree.
            _SelectedContourComponentName = cEnumTypeConverter.GetEnumDescription(_ContourComponent)
            _IsContinuousContours = False
            _ContourRangeType = eContourRangeType.Auto
            _ContourMin.Value = 0.0
            _ContourMax.Value = 0.0

            _IsWireShadow = False
            _IsCubicCurve = True

            ' SingleStep is written here, but during the notification pass CaseComboWasChanged
            ' sets the animation type again according to whether the case can be animated.
            _AnimationType = eAnimationType.SingleStep
            _IsSingleStepPositiveOnly = False
            _SingleStepIncrementType = eSingleStepIncrementType.Three30Deg
            _SelectedSingleStepIncrementTypeName = cEnumTypeConverter.GetEnumDescription(_SingleStepIncrementType)

            _StartStep.Value = 1
            _EndStep.Value = 1
            _StepIncrement.Value = 1
            _StartTime.Value = 0.0
            _EndTime.Value = 1.0
            _TimeIncrement.Value = 0.1

            _HingeStateColoredDotsType = eHingeStateColoredDotsType.BCDEPoints

            ' The fields above were written directly, so nothing has been announced yet; this
            ' raises everything in one pass.
            OnPropertyChangedForReset()
        End Sub

        ''' <summary>
        ''' Raises change events for every base and local property a reset can affect, in this
        ''' order: the case/combo list and selection, then steady-state and step-type flags, then
        ''' CaseComboWasChanged, step inputs and move commands, then contour, animation and hinge
        ''' settings, and finally OK and Apply. SelectedCaseComboName is raised twice.
        ''' </summary>
        Private Sub OnPropertyChangedForReset()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.SelectedCaseComboName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, List(Of String))(Function(obj) obj.CaseComboNameList))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CaseOrComboExists))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.NoCaseOrComboExists))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.SelectedCaseComboName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.SteadyStateCaseSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.SteadyStateMagnitudeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.SteadyStatePhaseAngleSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsMultivalued))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CaseComboCanBeAnimated))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsEnvelopes))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsStepNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsModeNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsTimeStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsFrequency))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsRMS))

            ' Called after the case flags are raised because it sets AnimationType through the
            ' property from CaseComboCanBeAnimated; this replaces whatever animation type the
            ' caller wrote into the field.
            CaseComboWasChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eMultiValueType)(Function(obj) obj.MultiValueType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowStepNumberTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowModeNumberTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowTimeStepTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowFrequencyTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowRMSTextBox))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ShowUpDownButton))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.StepText))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.StepUnitsText))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.StepUnitsTextIsVisible))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.GetOneStepLabel))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsNotModalCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsNotModalOrBucklingCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsTimeHistoryCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.MultivaluedGroupBoxEnabled))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsEnvelope))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsSteps))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eScalingType)(Function(obj) obj.ScalingType))

            ' Each command re-queries CanExecute and is then raised as a property, so the buttons
            ' bound to it update.
            MoveUpCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveUpCommand))
            MoveDownCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveDownCommand))
            SetMultiValueTypeWhenNewCaseComboSelected()


            ' Contour settings are raised along with every flag derived from them, including the
            ' two user-range flags.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.DrawContoursOnObjects))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.DrawContoursOnObjectsNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.SelectedContourComponentName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsContinuousContours))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMin))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMax))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeEnabled))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.UserContourRangeNotEnabled))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eAnimationType)(Function(obj) obj.AnimationType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsSingleStepPositiveOnly))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eSingleStepIncrementType)(Function(obj) obj.SingleStepIncrementType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, String)(Function(obj) obj.SelectedSingleStepIncrementTypeName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StartStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.EndStep))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StepIncrement))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.StartTime))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.EndTime))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TimeIncrement))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eHingeStateColoredDotsType)(Function(obj) obj.HingeStateColoredDotsType))

            ' OK and Apply are re-evaluated last, after every value they could depend on has been
            ' announced.
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Loads the settings currently shown in the host window into the instance and raises all
        ''' bindings. The step flows the opposite way to Apply: the host's single step number is
        ''' placed into the step, mode, time, frequency or RMS input according to the case type.
        ''' Shared fields are not changed.
        ''' </summary>
        Private Sub ResetFormToCurrentWindowSettings()
            Dim gotCasename As String = ""
            Dim isPhaseAngle As Boolean
            Dim phaseAngle As Double

            Dim editMode As eMultiValueType
            Dim stepNumber As Integer

            Dim scalingType As eScalingType
            Dim scaleFactor As Double
            Dim isWireShadow As Boolean
            Dim isCubicCurve As Boolean

            Dim drawContoursOnObjects As Boolean
            Dim contourComponent As eContourComponent
            Dim isContinuousContours As Boolean
            Dim checkAuto As Boolean
            Dim contourMin As Double
            Dim contourMax As Double

            Dim animationType As Integer
            Dim incrementType As Integer
            Dim isPositiveOnly As Boolean
            Dim startStep As Integer
            Dim endStep As Integer
            Dim stepIncrement As Integer
            Dim startTime As Double
            Dim endTime As Double
            Dim timeIncrement As Double
            Dim hingeStateColoredDotsType As eHingeStateColoredDotsType

            ' The locals are passed in the host routine's positional order; animationType and
            ' incrementType come back as plain integers.
            CallBackDefinitions.GetCurrentDisplayDeformedShape(gotCasename, isPhaseAngle, phaseAngle,
                                                     editMode, stepNumber, scalingType, scaleFactor,
                                                     isWireShadow, isCubicCurve, drawContoursOnObjects,
                                                     isContinuousContours, contourComponent, checkAuto, contourMin, contourMax, _
                                                      animationType, isPositiveOnly,
                                             incrementType, startStep, endStep, stepIncrement,
                                                      startTime, endTime, timeIncrement, hingeStateColoredDotsType)


            ' Written straight to the field, so the selection change is announced only later, by
            ' OnPropertyChangedForReset.
            _SelectedCaseComboName = gotCasename

            _SteadyStateType = eSteadyStateType.Magnitude
            ' Magnitude unless the host reports a phase angle.
            If isPhaseAngle Then _SteadyStateType = eSteadyStateType.PhaseAngle

            _PhaseAngle.Value = phaseAngle

            _MultiValueType = editMode
            ' All five step inputs are reset first, so only the one that matches the case type
            ' carries the window's value and the others show defaults.
            _StepNumber.Value = 1
            _ModeNumber.Value = 1
            _TimeStep.Value = 0.0
            _Frequency.Value = 0.0
            _RMS.Value = 0.0
            Dim caseOrCombo As Integer
            Dim comboNumber As Integer
            ' If the name does not resolve, every step input keeps the default just set.
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrCombo, comboNumber) Then

                ' if it is a case
                If comboNumber = 0 Then
                    Select Case SAPData.AnalysisCase(caseOrCombo).casetype

                    ' for case stepNumber 
                    ' linear static, staged construction,
                    ' nonlinear static, model static , hyperstatic, hyperstatic nonlinear, buckling
                        Case eLoadCaseType.LinearStatic, eLoadCaseType.NonlinearStatic, eLoadCaseType.moving, _
               eLoadCaseType.staticModel, eLoadCaseType.hyperstatic, eLoadCaseType.hyperstaticNonlinear, _
               eLoadCaseType.Buckling
                            _StepNumber.Value = stepNumber

                        ' for case modeNumber 
                        ' modal, Reduced Modal
                        Case eLoadCaseType.modal, eLoadCaseType.RitzVector
                            _ModeNumber.Value = stepNumber

                        ' for case timeStep 
                        ' linear dynamic, graph, FNA, nonlinear dynamic
                        Case eLoadCaseType.linearDynamic, eLoadCaseType.graph, eLoadCaseType.FNA, eLoadCaseType.nonlinearDynamic
                            ' ConvertCaseStepNumberToX goes in the opposite direction to the
                            ' ConvertCaseXToStepNumber call in Apply; the host does the conversion
                            ' in both cases.
                            _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX(comboNumber, caseOrCombo, stepNumber)

                        ' for case frequency
                        ' harmonic,
                        Case eLoadCaseType.harmonic
                            _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX(comboNumber, caseOrCombo, stepNumber)

                        ' for case RMS
                        ' power spectral density,
                        Case eLoadCaseType.powerSpectralDensity
                            _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX(comboNumber, caseOrCombo, stepNumber)

                    End Select
                Else
                    ' A combo that is not multi-step leaves the step number at 1.
                    If SAPData.Combo(caseOrCombo).multiStep Then
                        _StepNumber.Value = stepNumber
                    End If
                End If
            End If

            ' Scaling, drawing and contour settings are copied as the host reported them, and the
            ' contour component name is rebuilt from the enum.
            _ScalingType = scalingType

            _ScaleFactor.Value = scaleFactor
            _DrawContoursOnObjects = drawContoursOnObjects
            _ContourComponent = contourComponent
            _SelectedContourComponentName = cEnumTypeConverter.GetEnumDescription(_ContourComponent)
            _IsContinuousContours = isContinuousContours

            ' True maps to Auto and False to User, the reverse of how Apply builds checkAuto.
            If (checkAuto) Then
                _ContourRangeType = eContourRangeType.Auto
            Else
                _ContourRangeType = eContourRangeType.User
            End If

            _ContourMin.Value = contourMin
            _ContourMax.Value = contourMax

            _IsWireShadow = isWireShadow
            _IsCubicCurve = isCubicCurve

            ' CType from an Integer to an enum does not check the range, so whatever integer the
            ' host returns is stored as is, and the description lookup two lines down receives
            ' that value.
            _AnimationType = CType(animationType, eAnimationType)
            _IsSingleStepPositiveOnly = isPositiveOnly
            _SingleStepIncrementType = CType(incrementType, eSingleStepIncrementType)
            _SelectedSingleStepIncrementTypeName = cEnumTypeConverter.GetEnumDescription(_SingleStepIncrementType)
            _StartStep.Value = startStep
            _EndStep.Value = endStep
            _StepIncrement.Value = stepIncrement
            _StartTime.Value = startTime
            _EndTime.Value = endTime
            _TimeIncrement.Value = timeIncrement
            _HingeStateColoredDotsType = hingeStateColoredDotsType

            ' The same notification pass used by the defaults reset.
            OnPropertyChangedForReset()

        End Sub

        ''' <summary>
        ''' Runs when the case/combo selection changes and also from OnPropertyChangedForReset.
        ''' Animatable cases switch to MultipleSteps and all others to SingleStep through the
        ''' property setter, and then every animation and hinge flag is raised. The AnimationType
        ''' flags are raised again below, in addition to the setter raising them.
        ''' </summary>
        Public Overrides Sub CaseComboWasChanged()

            If CaseComboCanBeAnimated Then
                AnimationType = eAnimationType.MultipleSteps
            Else
                AnimationType = eAnimationType.SingleStep
            End If
            ' These two depend on the case type, not on _AnimationType, so the AnimationType
            ' setter does not raise them.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsStepOrModeNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.IsTimeStepNumber))



            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, eAnimationType)(Function(obj) obj.AnimationType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeSingleStepSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelectedAndIsStepCase))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.AnimationTypeMultipleStepsSelectedAndIsTimeCase))


            ' Hinge-dot availability is asked of the host on every read, so raising it here makes
            ' the form query again for the new case or combo.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, Boolean)(Function(obj) obj.CanEnableHingeStateColoredDotsData))

        End Sub

        ''' <summary>
        ''' Connects a named text box to its value. For each local numeric property, it passes the
        ''' box, the property name, this type, the name of the attributed property, the shared saved
        ''' value and the backing field to the base helper, and returns True. A Nothing box returns
        ''' False at once.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False
            Dim formType As Type = GetType(DisplayDeformedShapeViewModel)
            Select Case propertyName
                Case "ScaleFactor"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ScaleFactor)
                    ' Each case pairs a property with its own Saved field and backing field;
                    ' mixing up a pair would put one setting's memory into another setting's box.
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedScaleFactor, _ScaleFactor)
                    Return True
                Case "ContourMin"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMin)
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedContourMin, _ContourMin)
                    Return True
                Case "ContourMax"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.ContourMax)
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedContourMax, _ContourMax)
                    Return True
                ' Step values go through the integer helper and time values through the double
                ' helper, matching the cValueInteger and cValueDouble types of their fields.
                Case "StartStep"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StartStep)
                    SetTextBoxInteger(oneTextBox, propertyName, formType, attributeName, SavedStartStep, _StartStep)
                    Return True
                Case "EndStep"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.EndStep)
                    SetTextBoxInteger(oneTextBox, propertyName, formType, attributeName, SavedEndStep, _EndStep)
                    Return True
                Case "StepIncrement"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.StepIncrement)
                    SetTextBoxInteger(oneTextBox, propertyName, formType, attributeName, SavedStepIncrement, _StepIncrement)
                    Return True
                Case "StartTime"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.StartTime)
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedStartTime, _StartTime)
                    Return True
                Case "EndTime"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.EndTime)
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedEndTime, _EndTime)
                    Return True
                Case "TimeIncrement"
                    Dim attributeName As String = cReflectionHelper.GetPropertyName(Of DisplayDeformedShapeViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TimeIncrement)
                    SetTextBoxDouble(oneTextBox, propertyName, formType, attributeName, SavedTimeIncrement, _TimeIncrement)
                    Return True
                Case Else
                    ' Any other name is left to the base implementation.
                    Return MyBase.SetTextBox(oneTextBox, propertyName)
            End Select
        End Function

#End Region

    End Class

End Namespace
