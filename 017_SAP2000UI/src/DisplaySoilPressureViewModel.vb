' Backs the soil pressure contour display form. It holds the chosen case or combination, the step
' or envelope choice, the contour range mode with its minimum and maximum, and two display flags,
' and hands them to CallBackDefinitions.DisplaySoilPressure when the form is applied. Form values
' live in instance fields, while Shared fields keep the last applied values so each new instance
' starts from them in DoNewActions. Apply first copies the form into those shared fields through
' SaveSharedData, then turns the selected case type into a single step number and sends everything
' to the display. Two reset commands either restore fixed defaults or read the window's current
' soil pressure display back through CallBackDefinitions, and both finish by raising change
' notifications for every bound property.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm

Namespace SAP2000UI
''' <summary>
''' Case and combination selection and the steady-state, step, mode, time, frequency and RMS inputs
''' come from the base class. This class adds the contour and display options and gives the base
''' class its own shared storage through the GetSaved overrides.
''' </summary>
Public Class DisplaySoilPressureViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection

    ''' <summary>
    ''' Description attribute tied to this view model. MyType hands the base attribute this class's
    ''' type, so descriptions such as those on eContourRangeType belong to
    ''' DisplaySoilPressureViewModel.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplaySoilPressureViewModel)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Values start at 1, so the enum's default of 0 matches neither member. The form field is
    ''' always loaded from the shared saved setting in DoNewActions, and that setting starts at
    ''' Auto.
    ''' </summary>
    Public Enum eContourRangeType
        <cDescription("Auto")>
        Auto = 1
        <cDescription("User")>
        User = 2
    End Enum

#Region " Members "

    'Variables in display settings box:
    Private _ContourRangeType As eContourRangeType

    'Controls in General Options Box:
    Private _ContourMin As cValueDouble
    ''' <summary>
    ''' The UnitType attributes on ContourMin and ContourMax declare these limits in Force_Distance
    ''' display units. Apply does not read these objects directly; it sends the plain Double copies
    ''' taken in SaveSharedData.
    ''' </summary>
    Private _ContourMax As cValueDouble

    ''' <summary>
    ''' Form-side flags. SaveSharedData copies them into the shared flags, and Apply passes those
    ''' shared flags to the display unchanged.
    ''' </summary>
    Private _IsShowDeformedShape As Boolean
    Private _IsShowContinuousContours As Boolean


#Region " These are static data that need to be remembered and are shared between all instances of this class "

    'Base class holds data for regular case & steady state & modal results:
    Protected Shared SavedSelectedCaseComboName As String = "" 'Static/Shared Required
    ''' <summary>
    ''' These shared copies persist across every instance of this form. SaveSharedData writes them
    ''' on each apply. The GetSaved overrides below hand them to the base class, which cannot see
    ''' Shared fields declared here.
    ''' </summary>
    Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude 'Static/Shared Required
    Protected Shared SavedPhaseAngle As Double = 0 'Static/Shared Required
    Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps 'Static/Shared Required
    ''' <summary>
    ''' Step and mode numbers start at 1, while time step, frequency and RMS start at 0.
    ''' </summary>
    Protected Shared SavedStepNumber As Integer = 1 'Static/Shared Required
    Protected Shared SavedModeNumber As Integer = 1 'Static/Shared Required
    Protected Shared SavedTimeStep As Double = 0 'Static/Shared Required
    Protected Shared SavedFrequency As Double = 0 'Static/Shared Required
    Protected Shared SavedRMS As Double = 0 'Static/Shared Required

    'Variables in the display settings box:
    Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto 'Static/Shared Required

    'Controls in general options box:
    Private Shared SavedContourMin As Double = 0 'Static/Shared Required
    ''' <summary>
    ''' Both limits start at 0. Apply treats that as an unset user range: a User range with both
    ''' limits at 0 is switched back to Auto.
    ''' </summary>
    Private Shared SavedContourMax As Double = 0 'Static/Shared Required

    Private Shared SavedIsShowDeformedShape As Boolean = False 'Static/Shared Required
    Private Shared SavedIsShowContinuousContours As Boolean = False 'Static/Shared Required


#End Region

#End Region ' Members


#Region " Constructor "

    ''' <summary>
    ''' Both constructors leave setup to DoNewActions, so the saved settings load the same way
    ''' whichever base constructor runs.
    ''' </summary>
    Public Sub New()
        MyBase.New

        DoNewActions()

    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)

        DoNewActions()

    End Sub

    ''' <summary>
    ''' Loads the last applied settings into the form fields before calling the base class, so the
    ''' base setup runs with those fields already filled. The backing fields are written directly,
    ''' so no change notifications are raised here.
    ''' </summary>
    Protected Overrides Sub DoNewActions()

        'First set any data as needed from saved
        _SelectedCaseComboName = SavedSelectedCaseComboName
        _SteadyStateType = SavedSteadyStateType

        _MultiValueType = SavedMultiValueType 'This is set in the baseclass

        _IsShowContinuousContours = SavedIsShowContinuousContours
        _IsShowDeformedShape = SavedIsShowDeformedShape
        _IsShowContinuousContours = SavedIsShowContinuousContours

        _ContourRangeType = SavedContourRangeType


        MyBase.DoNewActions()

    End Sub


#End Region ' Constructor


#Region " Required Overrides "

    ''' <summary>
    ''' Required by the base class to build the matching view; the ViewEnum value selects the soil
    ''' pressure form.
    ''' </summary>
    Protected Overrides Sub CreateViewNow()
        Me.CreateView(ViewEnum.DisplaySoilPressure)
    End Sub

#End Region ' Required Overrides


#Region " Properties "

    'Variables in the display settings box:
    Public Property ContourRangeType As eContourRangeType
        Get
            Return _ContourRangeType
        End Get
        Set(value As eContourRangeType)
            _ContourRangeType = value
            ' Setting the range type also notifies the two derived flags. This lets radio buttons
            ' bound to ContourRangeTypeAutoSelected and ContourRangeTypeUserSelected refresh
            ' together.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))
        End Set
    End Property

    'Controls in general options box:
    <UnitType(cDisplayUnit.eType.Force_Distance)>
      <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMin As cValueDouble
        Get
            Return _ContourMin
        End Get
        Set(value As cValueDouble)
            ' Only replacing the whole cValueDouble passes through this setter; changing its Value
            ' alone does not run this notification.
            _ContourMin = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        End Set
    End Property

    ''' <summary>
    ''' Uses the same unit type, converter and validation rules as ContourMin: a value must be
    ''' entered and must pass the numeric check.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Force_Distance)>
      <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ContourMax As cValueDouble
        Get
            Return _ContourMax
        End Get
        Set(value As cValueDouble)
            _ContourMax = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMax))
        End Set
    End Property


    Public Property IsShowDeformedShape As Boolean
        Get
            Return _IsShowDeformedShape
        End Get
        Set(value As Boolean)
            _IsShowDeformedShape = value

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsShowDeformedShape))
        End Set
    End Property

    Public Property IsShowContinuousContours As Boolean
        Get
            Return _IsShowContinuousContours
        End Get
        Set(value As Boolean)

            _IsShowContinuousContours = value

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsShowContinuousContours))

        End Set
    End Property

    ''' <summary>
    ''' Read-only views of the range type for radio-button binding. They have no setters, so the
    ''' ContourRangeType setter raises their notifications for them.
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

#Region "Commands"


    ''' <summary>
    ''' Each read builds a new DelegateCommand around ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' CanExecute returns True for any parameter, so the command itself never disables the
    ''' reset-to-window button.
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
    ''' Like the defaults command, this returns a new instance on each read.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property
#End Region

#End Region


#Region " Translation Properties "

    ''' <summary>
    ''' Key that groups the translated strings below. Each txt property passes its English text to
    ''' GetTranslation under this key.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplaySoilPressure"
        End Get
    End Property

    Public ReadOnly Property txtDisplaySoilPressure As String
        Get
            Return (GetTranslation("Display Soil Pressure"))
        End Get
    End Property

    Public ReadOnly Property txtDisplaySettings As String
        Get
            Return (GetTranslation("Display Settings"))
        End Get
    End Property

    Public ReadOnly Property txtAutomaticContourRange As String
        Get
            Return (GetTranslation("Automatic Contour Range"))
        End Get
    End Property

    Public ReadOnly Property txtUserDefinedContourRange As String
        Get
            Return (GetTranslation("User Defined Contour Range"))
        End Get
    End Property

    Public ReadOnly Property txtMinimumValueforUserContourRange As String
        Get
            Return (GetTranslation("Minimum Value for User Contour Range"))
        End Get
    End Property

    Public ReadOnly Property txtMaximumValueforUserContourRange As String
        Get
            Return (GetTranslation("Maximum Value for User Contour Range"))
        End Get
    End Property

    Public ReadOnly Property txtShowDeformedShape As String
        Get
            Return (GetTranslation("Show Deformed Shape"))
        End Get
    End Property

    Public ReadOnly Property txtShowContinuousContours As String
        Get
            Return (GetTranslation("Show Continuous Contours"))
        End Get
    End Property

#End Region

#Region " Help Subs "

  ''' <summary>
  ''' Both help-topic overrides point to the soil pressure contour topic in their respective topic
  ''' enums.
  ''' </summary>
  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Contour_Display_of_Soil_Pressure_Data
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.Contour_Display_of_Soil_Pressure_Data
    End Get
  End Property

#End Region


#Region " Base Class Overrides "

    ''' <summary>
    ''' Tells the base class to offer the envelope maximum and minimum choices for this display.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' These getters let the base class read the saved values declared in this class instead of
    ''' storage it owns.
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
    ''' Asks the callback whether the window currently shows soil pressure. CurrentPWDataIsForForm
    ''' is assigned only when the answer differs from the stored flag, so the property is not
    ''' reassigned with the same value.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim isCurrentForForm As Boolean

        isCurrentForForm = CallBackDefinitions.IsCurrentDisplaySoilPressure()
        If isCurrentForForm <> _CurrentPWDataIsForForm Then CurrentPWDataIsForForm = isCurrentForForm
    End Sub

    ''' <summary>
    ''' Applies the form in order: validate, save to shared fields, resolve the selected name, pick
    ''' one step number, send the settings to the display, then recheck whether the window shows
    ''' this form's data.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View IsNot Nothing Then
            ' An invalid view stops the apply before anything is saved, so the shared values keep
            ' their last applied state. With no view, validation is skipped.
            If Not MyBase.ValidateView(_View) Then Exit Sub
        End If

        ' Runs before SaveSharedData, so any change it makes to the step inputs is what gets
        ' saved.
        CheckStepNumber()

        ' From here on the method reads the shared copies, except for the range type, which it
        ' takes from _ContourRangeType.
        Call SaveSharedData()

        ' The form values are already saved at this point, so an empty selection still keeps them
        ' for the next instance but draws nothing.
        If SavedSelectedCaseComboName Is Nothing OrElse SavedSelectedCaseComboName = "" Then Exit Sub

        ' True only for the PhaseAngle steady-state type; Magnitude gives False.
        Dim isPhaseAngle As Boolean = SavedSteadyStateType = eSteadyStateType.PhaseAngle

        Dim caseOrComboNum As Integer
        Dim caseOrCombo As Integer
        ' Starts at 1 and stays 1 unless the Steps branch below chooses otherwise. A non-Steps
        ' choice, a case type not listed, or a combination that is not multistep all send step 1.
        Dim stepNum As Integer = 1
        ' GetCaseOrCombo resolves the name to an index and a kind. Kind 0 is handled as an
        ' analysis case and any other kind as a combination. If the name does not resolve, nothing
        ' is displayed and CurrentPWDataIsForForm is not rechecked.
        If CallBackDefinitions.GetCaseOrCombo(SavedSelectedCaseComboName, caseOrComboNum, caseOrCombo) Then
            If SavedMultiValueType = eMultiValueType.Steps Then

                If caseOrCombo = 0 Then
                    ' The case type decides which saved input becomes the step. Static and staged
                    ' types use the step number, and modal types use the mode number. History,
                    ' steady-state and spectrum types use a saved X value converted by the
                    ' callback. For example, a Modal_Eigen case with SavedModeNumber 3 sends step
                    ' 3, and a Linear_Static case with SavedStepNumber 2 sends step 2.
                    Select Case SAPData.AnalysisCase(caseOrComboNum).casetype
                        Case cEnumerations.eLoadCaseType.Linear_Static, cEnumerations.eLoadCaseType.Nonlinear_Static, _
                             cEnumerations.eLoadCaseType.Model_Initial_Conditions, cEnumerations.eLoadCaseType.Send_To_Interactive_DB, _
                             cEnumerations.eLoadCaseType.Hyperstatic, cEnumerations.eLoadCaseType.Linear_Staged_Construction, _
                             cEnumerations.eLoadCaseType.Nonlinear_Staged_Construction

                            stepNum = SavedStepNumber

                        Case cEnumerations.eLoadCaseType.Modal_Eigen, cEnumerations.eLoadCaseType.Modal_Ritz

                            stepNum = SavedModeNumber

                        Case cEnumerations.eLoadCaseType.Moving_Load, cEnumerations.eLoadCaseType.Time_History_Periodic, _
                             cEnumerations.eLoadCaseType.Time_History_Transient, cEnumerations.eLoadCaseType.Direct_Integration_History

                            'The X value is time step for moving load cases
                            stepNum = CallBackDefinitions.ConvertCaseXToStepNumber(caseOrCombo, caseOrComboNum, SavedTimeStep)

                        Case cEnumerations.eLoadCaseType.Modal_Steady_State

                            'The X value is frequency for modal time history cases with Steady State
                            stepNum = CallBackDefinitions.ConvertCaseXToStepNumber(caseOrCombo, caseOrComboNum, SavedFrequency)

                        Case cEnumerations.eLoadCaseType.Modal_Spectrum

                            'The X value is RMS for modal time history cases with Spectrum
                            stepNum = CallBackDefinitions.ConvertCaseXToStepNumber(caseOrCombo, caseOrComboNum, SavedRMS)

                    End Select
                Else
                    ' Combinations use the saved step number only when they are multistep; others
                    ' keep step 1.
                    If SAPData.Combo(caseOrComboNum).multiStep Then
                        stepNum = SavedStepNumber
                    End If
                End If

            End If

            ' Compared against the shared limits just written by SaveSharedData, so this reflects
            ' what the form held. For example, User with min 0 and max 0 becomes Auto, while min 0
            ' and max 50 stays User.
            If _ContourRangeType = eContourRangeType.User AndAlso SavedContourMin = 0.0 AndAlso SavedContourMax = 0.0 Then
                'If the user sets the Contour Min & Max = 0, then we assume that that is a bug
                'and revert to Auto mode
                'We are Setting the value in code so we know that these events are not from the user.
                ContourRangeType = eContourRangeType.Auto
                ' Setting through the property updates the bound radio buttons. The shared copy is
                ' then updated too, so later instances also open in Auto mode.
                SavedContourRangeType = _ContourRangeType
            End If

            ' Computed after the possible switch to Auto, so the display receives the corrected
            ' mode.
            Dim contourRangeIsAuto As Boolean = _ContourRangeType = eContourRangeType.Auto

            ' The min and max are passed whatever the range mode; contourRangeIsAuto carries the
            ' mode itself.
            CallBackDefinitions.DisplaySoilPressure(SavedSelectedCaseComboName, isPhaseAngle, SavedPhaseAngle, _
                                                    SavedMultiValueType, stepNum, _
                                                     contourRangeIsAuto, SavedContourMin, SavedContourMax, _
                                                     SavedIsShowDeformedShape, SavedIsShowContinuousContours)

            ' Rechecked after drawing, so the form's record of whether the window shows its data
            ' matches the new display.
            CheckCurrentPWDataIsForForm()
        End If

    End Sub

    ''' <summary>
    ''' Copies every form input into the shared fields. Apply calls this before reading them, and
    ''' new instances read them back in DoNewActions and through the GetSaved overrides.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCaseComboName = _SelectedCaseComboName

        SavedSteadyStateType = _SteadyStateType
        ' The cValueDouble inputs are stored as their plain Double values.
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType

        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value

        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value

        'Save the shared data for the shared properties defined in this class
        SavedContourRangeType = _ContourRangeType
        SavedContourMin = _ContourMin.Value
        SavedContourMax = _ContourMax.Value
        SavedIsShowDeformedShape = _IsShowDeformedShape
        SavedIsShowContinuousContours = _IsShowContinuousContours

    End Sub

    ''' <summary>
    ''' Re-queries the command's CanExecute and notifies bindings of the command property; UpdateOK
    ''' below does the same for OK.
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
    ''' After a unit change, this raises notifications for the unit-bearing inputs so bound text is
    ''' rebuilt. It then reassigns each Value to itself, which runs the cValueDouble setter again
    ''' with the same number.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.PhaseAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.TimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.Frequency))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMax))

        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value

        ContourMin.Value = ContourMin.Value
        ContourMax.Value = ContourMax.Value
    End Sub


#End Region ' Base Class Overrides


#Region " Conditionally Private Methods "


    ''' <summary>
    ''' Restores fixed defaults to the form fields only. The shared saved values stay as they were,
    ''' so nothing reaches the display or later instances until Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        ' The shared name is blanked while the case list is rebuilt, so
        ' GetSavedSelectedCaseComboName returns an empty name during the rebuild. It is then
        ' restored, so the reset does not erase the remembered selection.
        Dim savedComboName = SavedSelectedCaseComboName
        SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("") 'This routine will also set _SelectedCaseComboName = ""
        SavedSelectedCaseComboName = savedComboName

        'The list has changed so show it
        _SteadyStateType = eSteadyStateType.Magnitude
        ' Backing fields are set directly, so no notifications fire one by one;
        ' OnPropertyChangedForReset raises them all at the end.
        _PhaseAngle.Value = 0.0
        _MultiValueType = eMultiValueType.Steps

        _StepNumber.Value = 1
        _ModeNumber.Value = 1

        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0

        ' These defaults match the initial shared values: Auto range, 0 limits and both flags off.
        _ContourRangeType = eContourRangeType.Auto

        _ContourMin.Value = 0.0
        _ContourMax.Value = 0.0

        _IsShowDeformedShape = False
        _IsShowContinuousContours = False

        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Raises change notifications for every property the form binds to, including base-class ones.
    ''' This lets both reset paths write backing fields silently and then refresh the whole form at
    ''' once.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()

        ' these props are raised because need to clear out
        ' any form values

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        ' The case list, existence flags and reset-button state are raised before flags such as
        ' IsMultivalued, which are computed from the selected name.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, List(Of String))(Function(obj) obj.CaseComboNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.CaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.NoCaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, String)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.SteadyStateCaseSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.SteadyStatePhaseAngleSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsMultivalued))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsEnvelopes))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsStepNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsModeNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsTimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsFrequency))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsRMS))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, eMultiValueType)(Function(obj) obj.MultiValueType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowStepNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowModeNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowTimeStepTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowFrequencyTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowRMSTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ShowUpDownButton))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, String)(Function(obj) obj.StepText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, String)(Function(obj) obj.StepUnitsText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, String)(Function(obj) obj.GetOneStepLabel))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsNotModalCase))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsNotModalOrBucklingCase))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.MultivaluedGroupBoxEnabled))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.MultiValueTypeIsSteps))

        ' Each command is re-queried for CanExecute and also notified as a property, the same pair
        ' of steps used for OK and Apply below.
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveUpCommand))

        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, MoveUpDownCommandDelegate)(Function(obj) obj.MoveDownCommand))


        ' Called after the case-dependent flags are refreshed and before the contour properties
        ' are notified.
        Call SetMultiValueTypeWhenNewCaseComboSelected()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, eContourRangeType)(Function(obj) obj.ContourRangeType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ContourRangeTypeAutoSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.ContourRangeTypeUserSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMin))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMax))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsShowDeformedShape))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, Boolean)(Function(obj) obj.IsShowContinuousContours))

        ' these commands need to have their state updated since the
        '  associated data has changed
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))

        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))

    End Sub


    ''' <summary>
    ''' Reads the window's current soil pressure display through the callback and loads it into the
    ''' form. It maps the returned step back to the input that fits the case type, which is the
    ''' reverse of the step choice in Apply.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()
        'Get the current settings from the window
        Dim caseOrComboName As String = ""
        Dim isPhaseAngle As Boolean
        Dim xValue As Double
        Dim currentMultiValueType As eMultiValueType
        Dim stepNum As Integer
        Dim isSameAsDefaultContour As Boolean
        Dim minValue As Double
        Dim maxValue As Double
        Dim showDeformedShape As Boolean
        Dim showContinuousContours As Boolean

        ' All settings come back through the arguments. Here xValue is used only as the phase
        ' angle.
        CallBackDefinitions.GetCurrentDisplaySoilPressure(caseOrComboName, isPhaseAngle, xValue, currentMultiValueType, stepNum, _
                                                         isSameAsDefaultContour, _
                                                          minValue, maxValue, _
                                                          showDeformedShape, showContinuousContours)


        'This will be one of the cases or combos from the list:

        'Now we want to set the form from these settings.  
        '  First the CaseComboNameList and the _SelectedCaseComboName:

        'The Form combobox lists have changed and we need to update them.
        '  _SelectedCaseComboName
        _SelectedCaseComboName = caseOrComboName

        ' Magnitude unless the window reports a phase-angle display.
        _SteadyStateType = eSteadyStateType.Magnitude

        If isPhaseAngle Then
            _SteadyStateType = eSteadyStateType.PhaseAngle
        End If

        _PhaseAngle.Value = xValue 'Phase Angle value
        _MultiValueType = currentMultiValueType

        ' All step inputs are cleared first, so only the one that matches the case type below
        ' receives the window's step.
        _StepNumber.Value = 1
        _ModeNumber.Value = 1

        _TimeStep.Value = 0.0
        _Frequency.Value = 0.0
        _RMS.Value = 0.0

        Dim caseOrComboNum As Integer
        Dim caseOrCombo As Integer
        ' Uses the same case-type grouping as Apply, run in reverse. The step number goes straight
        ' into the step or mode input. For history, steady-state and spectrum types,
        ' ConvertCaseStepNumberToX turns it into a time, frequency or RMS value. For example, a
        ' Modal_Ritz case at step 4 sets the mode number to 4. An unresolved name leaves the
        ' cleared values.
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrComboNum, caseOrCombo) Then
            If caseOrCombo = 0 Then
                Select Case SAPData.AnalysisCase(caseOrComboNum).casetype
                    Case cEnumerations.eLoadCaseType.Linear_Static, cEnumerations.eLoadCaseType.Nonlinear_Static, _
                         cEnumerations.eLoadCaseType.Model_Initial_Conditions, cEnumerations.eLoadCaseType.Send_To_Interactive_DB, _
                         cEnumerations.eLoadCaseType.Hyperstatic, cEnumerations.eLoadCaseType.Linear_Staged_Construction, _
                         cEnumerations.eLoadCaseType.Nonlinear_Staged_Construction

                        _StepNumber.Value = stepNum

                    Case cEnumerations.eLoadCaseType.Modal_Eigen, cEnumerations.eLoadCaseType.Modal_Ritz
                        _ModeNumber.Value = stepNum

                    Case cEnumerations.eLoadCaseType.Moving_Load, cEnumerations.eLoadCaseType.Time_History_Periodic, _
                         cEnumerations.eLoadCaseType.Time_History_Transient, cEnumerations.eLoadCaseType.Direct_Integration_History
                        _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX(caseOrCombo, caseOrComboNum, stepNum)

                    Case cEnumerations.eLoadCaseType.Modal_Steady_State
                        _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX(caseOrCombo, caseOrComboNum, stepNum)

                    Case cEnumerations.eLoadCaseType.Modal_Spectrum
                        _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX(caseOrCombo, caseOrComboNum, stepNum)

                End Select
            Else
                ' A combination that is not multistep keeps the step number at 1.
                If SAPData.Combo(caseOrComboNum).multiStep Then
                    _StepNumber.Value = stepNum
                End If
            End If

        End If

        ' Auto when the window uses its default range, otherwise User. The window's min and max
        ' are copied in either case.
        If isSameAsDefaultContour Then
            _ContourRangeType = eContourRangeType.Auto
        Else
            _ContourRangeType = eContourRangeType.User
        End If

        _ContourMin.Value = minValue
        _ContourMax.Value = maxValue

        _IsShowDeformedShape = showDeformedShape
        _IsShowContinuousContours = showContinuousContours

        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Static and staged types count as multivalued only when j1Step and j2Step differ, so j1Step 1
    ''' with j2Step 1 gives False. The modal, moving load, history and steady-state types listed
    ''' always count. Combinations count when doublevalue or multiStep is set. Linear_Static,
    ''' Modal_Spectrum, other unlisted types and names that do not resolve give False.
    ''' </summary>
    Public Overrides ReadOnly Property IsMultivalued As Boolean
        Get
            Dim caseOrComboNum As Integer
            Dim caseOrCombo As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrComboNum, caseOrCombo) Then
                If caseOrCombo = 0 Then
                    Select Case SAPData.AnalysisCase(caseOrComboNum).casetype
                        Case cEnumerations.eLoadCaseType.Nonlinear_Static, cEnumerations.eLoadCaseType.Send_To_Interactive_DB, _
                                  cEnumerations.eLoadCaseType.Hyperstatic, cEnumerations.eLoadCaseType.Linear_Staged_Construction, _
                                  cEnumerations.eLoadCaseType.Nonlinear_Staged_Construction

                            Return SAPData.AnalysisCase(caseOrComboNum).j1Step <> SAPData.AnalysisCase(caseOrComboNum).j2Step

                        Case cEnumerations.eLoadCaseType.Modal_Eigen, cEnumerations.eLoadCaseType.Moving_Load, _
                                  cEnumerations.eLoadCaseType.Time_History_Periodic, cEnumerations.eLoadCaseType.Time_History_Transient, _
                                  cEnumerations.eLoadCaseType.Direct_Integration_History, cEnumerations.eLoadCaseType.Modal_Ritz, _
                                  cEnumerations.eLoadCaseType.Modal_Steady_State

                            Return True

                        Case Else
                            Return False

                    End Select
                Else
                    Return SAPData.Combo(caseOrComboNum).doublevalue OrElse SAPData.Combo(caseOrComboNum).multiStep
                End If
            End If

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Enabled only when the selected name resolves, the selection is multivalued and
    ''' CaseOrComboExists is True.
    ''' </summary>
    Public Overrides ReadOnly Property MultivaluedGroupBoxEnabled As Boolean
        Get
            Dim caseOrComboNum As Integer
            Dim caseOrCombo As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrComboNum, caseOrCombo) Then
                If caseOrCombo = 0 Then
                    Return Me.IsMultivalued AndAlso Me.CaseOrComboExists
                Else
                    Return Me.IsMultivalued AndAlso Me.CaseOrComboExists
                End If
            End If

            Return False

        End Get
    End Property

    ''' <summary>
    ''' After the base class handles the new selection, StepIsEnabled is notified because it is
    ''' computed from the selected name.
    ''' </summary>
    Public Overrides Sub CaseComboWasChanged()
        MyBase.CaseComboWasChanged()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayShellStressesViewModel, Boolean)(Function(obj) obj.StepIsEnabled))
    End Sub

    ''' <summary>
    ''' For analysis cases, the step input is enabled for every type except Send_To_Interactive_DB.
    ''' For combinations, it is enabled only when multiStep is set. A name that does not resolve
    ''' disables it.
    ''' </summary>
    Public ReadOnly Property StepIsEnabled As Boolean
        Get
            Dim caseOrComboNum As Integer
            Dim caseOrCombo As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseOrComboNum, caseOrCombo) Then
                If caseOrCombo = 0 Then
                    '"Send to the interactive database" does not have Steps they are "Sent" upon DB update.
                    Return Not SAPData.AnalysisCase(caseOrComboNum).casetype = cEnumerations.eLoadCaseType.Send_To_Interactive_DB
                Else
                    Return SAPData.Combo(caseOrComboNum).multiStep
                End If
            End If

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Sets up a text box by property name. It returns False when no box is given and handles
    ''' ContourMin and ContourMax here with their shared saved values and form fields. Any other
    ''' name goes to the base class.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim classType As Type = GetType(DisplaySoilPressureViewModel)

        Select Case propertyName
            Case "ContourMin"
                SetTextBoxDouble(oneTextBox, propertyName, classType, cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMin), SavedContourMin, _ContourMin)
                Return True

            Case "ContourMax"
                SetTextBoxDouble(oneTextBox, propertyName, classType, cReflectionHelper.GetPropertyName(Of DisplaySoilPressureViewModel, cValueDouble)(Function(obj) obj.ContourMax), SavedContourMax, _ContourMax)
                Return True

            Case Else
                Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Select
    End Function


#End Region ' Conditionally Private Methods

End Class
End Namespace
