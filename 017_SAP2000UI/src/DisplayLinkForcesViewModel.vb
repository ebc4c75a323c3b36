' Backs a dialog that chooses a load case or combination, plus options, for drawing link force
' diagrams, and sends that choice to the host through CallBackDefinitions.DisplayLinkForces. The
' base class supplies the case/combo, steady-state, multi-value and step controls; this class adds
' the force component, the fill-or-values diagram option and automatic or user scaling. Values
' kept in Shared fields seed each new instance in DoNewActions and are rewritten by SaveSharedData
' during Apply, so a reopened dialog starts from the last applied settings. Apply turns the
' remembered step, mode, time, frequency or RMS value into one step number chosen by case type,
' and ResetFormToCurrentWindowSettings maps a step number back the other way. Both reset paths
' write backing fields directly and then call OnPropertyChangedForReset so the bindings pick up
' the new values.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.cEnumerations

Namespace SAP2000UI
Public Class DisplayLinkForcesViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection
    'Display Link Forces dialog box

    'NOTES:
    '1.	The Multivalued, Steady-State, Display Options and Step Number Controls group boxes are found on <cViewModelBaseDisplayWithCaseComboSelection> class.
    '2.	The remembered choices shared between windows are used to populate the fields in the form.
    '3.	The ApplyCommand is handled on <cViewModelBaseDisplayWithCaseComboSelection> class.


#Region "SECTION 1 - DEFINITIONS"
    'Define Enumerations 
    Enum eComponentForce
        ''' <summary>
        ''' Values start at 1 and are passed unchanged to CallBackDefinitions.DisplayLinkForces and
        ''' read back from GetCurrentDisplayLinkForces, so renumbering a member changes what those
        ''' calls send and receive.
        ''' </summary>
        <cDescription("Axial Force")>
        AxialForce = 1

        <cDescription("Shear 2-2")>
        Shear22 = 2

        <cDescription("Shear 3-3")>
        Shear33 = 3

        <cDescription("Torsion")>
        Torsion = 4

        <cDescription("Moment 2-2")>
        Moment22 = 5

        <cDescription("Moment 3-3")>
        Moment33 = 6
    End Enum

    Enum eDiagramOption
        ''' <summary>
        ''' These attributes name the nested class fully, while eComponentForce uses the short name;
        ''' both forms resolve to the same cDescriptionAttribute declared below.
        ''' </summary>
        <DisplayLinkForcesViewModel.cDescription("Fill Diagram")>
        FillDiagram = 1

        <DisplayLinkForcesViewModel.cDescription("Show Values")>
        ShowValues = 2
    End Enum

    ''' <summary>
    ''' Auto and User drive the two Boolean properties ScalingTypeAutoSelected and
    ''' ScalingTypeUserSelected, which stay correct only because the ScalingType setter raises
    ''' change events for all three.
    ''' </summary>
    Enum eScalingType
        <DisplayLinkForcesViewModel.cDescription("Auto")>
        Auto = 1
        <DisplayLinkForcesViewModel.cDescription("User")>
        User = 2
    End Enum


    ' ***
    ' *** Class Use To Make Attributes for Descriptions of ENUMs (Enumerations) ***
    ' ***
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        ''' <summary>
        ''' The description text is passed straight to the base attribute; the same English strings
        ''' appear again as keys in the txt translation properties further down.
        ''' </summary>
        Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        'Enable class to find own Type to search for proper RESX file for the properly defined Enumerator's Dialog text. 
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLinkForcesViewModel)
            End Get
        End Property
    End Class

    ' ***
    ' *** Reset Form to Current Window Settings Command ***
    ' ***
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        ''' <summary>
        ''' Wraps the given action like the base DelegateCommand; the only difference is the
        ''' CanExecute override below.
        ''' </summary>
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Always True, so the reset-to-current-window button is never disabled by the command
        ''' itself; any enabling must come from a separate binding such as
        ''' ResetFormtoCurrentWindowSettingsIsEnabled.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ' ************************************************
    ' *** Property Back Field Variables Definition ***
    ' ************************************************
    Private _ComponentForce As eComponentForce
    ''' <summary>
    ''' Backing fields for this dialog's own controls; the two reset methods assign them directly,
    ''' bypassing the property setters and their change events.
    ''' </summary>
    Private _ScalingType As eScalingType
    ''' <summary>
    ''' Holds a unit-aware value object rather than a plain Double; SaveSharedData,
    ''' ResetFormToDefaultValues and ResetFormToCurrentWindowSettings all go through its Value
    ''' member.
    ''' </summary>
    Private _ScaleFactor As ViewModelBase.cValueDouble
    Private _DiagramOption As eDiagramOption


    '*****************************************
    '*** Saved Data Shared Between Windows ***
    '*****************************************
    Protected Shared SavedSelectedCaseComboName As String = ""
    ''' <summary>
    ''' Shared fields live once per class, not per instance, so every instance of this view model
    ''' reads and writes the same remembered values; the initializers here are the values used
    ''' before the first Apply.
    ''' </summary>
    Protected Shared SavedSteadyStateType As ViewModelBaseDisplayWithCaseComboSelection.eSteadyStateType = ViewModelBaseDisplayWithCaseComboSelection.eSteadyStateType.Magnitude
    Protected Shared SavedPhaseAngle As Double = 0.0
    Protected Shared SavedMultiValueType As ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType = ViewModelBaseDisplayWithCaseComboSelection.eMultiValueType.Steps
    ''' <summary>
    ''' Step and mode numbers start at 1 while time step, frequency and RMS start at 0, and
    ''' ResetFormToDefaultValues restores exactly these same values.
    ''' </summary>
    Protected Shared SavedStepNumber As Integer = 1
    Protected Shared SavedModeNumber As Integer = 1
    Protected Shared SavedTimeStep As Double = 0
    Protected Shared SavedFrequency As Double = 0
    Protected Shared SavedRMS As Double = 0

    ' *************************************
    ' *** Saved Shared Variable Between ***
    ' *** SAP2000 and ZenleLix Bridge Windows ***
    ' *************************************
    Private Shared SavedComponentForce As eComponentForce = eComponentForce.AxialForce
    ''' <summary>
    ''' These three fields, together with SavedComponentForce, are Private, unlike the Protected
    ''' fields above, so only this class reads or writes them.
    ''' </summary>
    Private Shared SavedScalingType As eScalingType = eScalingType.Auto
    ''' <summary>
    ''' Read back by SetTextBox when the scale factor text box is set up, and sent to the host in
    ''' Apply.
    ''' </summary>
    Private Shared SavedScaleFactor As Double = 1
    Private Shared SavedDiagramOption As eDiagramOption = eDiagramOption.FillDiagram


#End Region
#Region "SECTION 2 - INITIALIZATION"
    ' ********************************
    ' *** Class Constructor Section ***
    ' ********************************


    Public Sub New()
        ' The parameterless constructor treats creation as a plain view open; the other
        ' constructor lets the caller pick the view action.
        MyBase.New(eViewAction.ViewOpen) ' call base-class constructor
        DoNewActions()
    End Sub


    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub


    ''' <summary>
    ''' Copies the remembered values into the backing fields before MyBase.DoNewActions runs, so
    ''' they are already in place when the base initialization starts. Phase angle, step, mode,
    ''' time, frequency and RMS are not copied here; the base obtains them through the GetSaved
    ''' overrides further down.
    ''' </summary>
    Protected Overrides Sub DoNewActions()
        _SelectedCaseComboName = SavedSelectedCaseComboName 'The actual format of the case combo name string.
        _SteadyStateType = SavedSteadyStateType
        _MultiValueType = SavedMultiValueType
        _ComponentForce = SavedComponentForce
        _DiagramOption = SavedDiagramOption
        _ScalingType = SavedScalingType

        MyBase.DoNewActions()
    End Sub

    ' ****************************************************
    ' *** Abstract Class and Descendant Class Overrides ***
    ' ****************************************************

    Protected Overrides Sub CreateViewNow()
        ' Asks for the view registered as ViewEnum.DisplayLinkForces, passing Nothing as the
        ' second argument.
        CreateView(ViewEnum.DisplayLinkForces, Nothing)
    End Sub

#End Region
#Region "SECTION 3 - PROPERTIES"
    ' *******************************
    ' *** Component Force Section ***
    ' *******************************

    Public Property ComponentForce As eComponentForce
        Get
            Return _ComponentForce
        End Get
        Set(value As eComponentForce)
            _ComponentForce = value
            ' The property name comes from a lambda rather than a literal string, so renaming the
            ' property keeps the change notification in step.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ComponentForce))
        End Set
    End Property


    ' *****************************
    ' *** Scaling for Diagram Section ***
    ' *****************************

    Public Property ScalingType As eScalingType
        Get
            Return _ScalingType
        End Get
        Set(value As eScalingType)
            ' Besides ScalingType itself, the two derived Boolean properties are announced because
            ' their values depend on this field and nothing else would refresh them.
            _ScalingType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingTypeAutoSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingTypeUserSelected))
        End Set
    End Property


    ''' <summary>
    ''' Attributes tell the shared text box machinery how to show and check this value: the unit
    ''' type used for display, the converter used by the binding, and two validation rules that
    ''' require an entry and a passing numeric check.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.forceperLength)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
        GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property ScaleFactor As ViewModelBase.cValueDouble
        Get
            Return _ScaleFactor
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _ScaleFactor = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScaleFactor))
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read from ScalingType, so it has no backing field of its own.
    ''' </summary>
    Public ReadOnly Property ScalingTypeAutoSelected As Boolean
        Get
            Return (ScalingType = eScalingType.Auto)
        End Get
    End Property

    Public ReadOnly Property ScalingTypeUserSelected As Boolean
        Get
            Return (ScalingType = eScalingType.User)
        End Get
    End Property


    ' *******************************
    ' *** Diagram Options Section ***
    ' *******************************

    Public Property DiagramOption As eDiagramOption
        Get
            Return _DiagramOption
        End Get
        Set(value As eDiagramOption)
            _DiagramOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.DiagramOption))
        End Set
    End Property

    '*********************************************************
    '*** Reset Form To Factory Default & To Current Windows***
    '*********************************************************
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As ViewModelBase.DelegateCommand
        Get
            ' A new command object is built each time the property is read; it runs
            ' ResetFormToDefaultValues with the base DelegateCommand's own CanExecute behaviour.
            Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            ' Also rebuilt on each read, but using the nested delegate type whose CanExecute
            ' always returns True.
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property


#End Region
#Region "SECTION 4 - METHODS"
    ' ***********************************
    ' *** Translation Keys and Values ***
    ' ***********************************

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            ' Key under which this view model's translated strings are looked up; each txt
            ' property below passes its English text to GetTranslation.
            Return "DisplayLinkForces"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLinkForces() As String
        Get
            ' Each txt property returns the translated form of its English text, and the dialog
            ' binds its labels to these properties.
            Return GetTranslation("Display Link Forces")
        End Get
    End Property

    Public ReadOnly Property txtComponent() As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property

    Public ReadOnly Property txtAxialForce() As String
        Get
            Return GetTranslation("Axial Force")
        End Get
    End Property

    Public ReadOnly Property txtShear22() As String
        Get
            Return GetTranslation("Shear 2-2")
        End Get
    End Property

    Public ReadOnly Property txtShear33() As String
        Get
            Return GetTranslation("Shear 3-3")
        End Get
    End Property

    Public ReadOnly Property txtTorsion() As String
        Get
            Return GetTranslation("Torsion")
        End Get
    End Property

    Public ReadOnly Property txtMoment22() As String
        Get
            Return GetTranslation("Moment 2-2")
        End Get
    End Property

    Public ReadOnly Property txtMoment33() As String
        Get
            Return GetTranslation("Moment 3-3")
        End Get
    End Property

    Public ReadOnly Property txtScalingforDiagram() As String
        Get
            Return GetTranslation("Scaling for Diagram")
        End Get
    End Property

    Public ReadOnly Property txtAutomatic() As String
        Get
            Return GetTranslation("Automatic")
        End Get
    End Property

    Public ReadOnly Property txtUserDefined() As String
        Get
            Return GetTranslation("User Defined")
        End Get
    End Property

    Public ReadOnly Property txtOptionsforDiagram() As String
        Get
            Return GetTranslation("Options for Diagram")
        End Get
    End Property

    Public ReadOnly Property txtFillDiagram() As String
        Get
            Return GetTranslation("Fill Diagram")
        End Get
    End Property

    Public ReadOnly Property txtShowValues() As String
        Get
            Return GetTranslation("Show Values")
        End Get
    End Property

    ' *********************
    ' *** Help Section  ***
    ' *********************

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Forms___Update_Link_Loads
        End Get
    End Property

    ''' <summary>
    ''' Returning a topic other than Undefined is what keeps the second help system active for this
    ''' screen.
    ''' </summary>
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            ' NOTE: The default is to return eZENLELIXBridgeHelpTopic.Undefined so if you do not override this method
            '       the BusinessLogic code that detect eZENLELIXBridgeHelpTopic.Undefined will disable the ZenleLixBridge
            '       help for this screen.
            Return eZENLELIXBridgeHelpTopic.Forms___Display_Link_Forces
        End Get
    End Property
#End Region
#Region "SECTION 5 - PROTECTED AND PRIVATE METHODS"


    ''' <summary>
    ''' Keeps envelope maximum and minimum entries out of what the base offers for this dialog.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return False
    End Function    ' "IncludesEnvelopeMaxAndEnvelopeMin" interpretation for this VM.
    'Because this VM is not interested in scenario Envelopes, a False is returned to filter out for clarity. 
    'Optional to delete function from this class since it defaults to False if no override.

    Protected Overrides Function GetSavedSelectedCaseComboName() As String
        ' The GetSaved overrides let the base class read this class's own Shared fields instead of
        ' keeping a separate copy.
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
    ''' Asks the host whether its current display belongs to this form and updates
    ''' CurrentPWDataIsForForm only when the answer differs from the stored field, so the property
    ''' setter runs only on an actual change.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim isCurrentForForm As Boolean = CallBackDefinitions.IsCurrentDisplayLinkForces()
        If isCurrentForForm <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = isCurrentForForm
        End If
    End Sub


    ''' <summary>
    ''' Validation is skipped when no view is attached; with a view, nothing is applied unless
    ''' ValidateView passes.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' CheckStepNumber runs before SaveSharedData so any adjustment it makes to the step
            ' value is what gets saved.
            CheckStepNumber()
            '**************************
            '*** Save Shared Values ***
            '**************************
            SaveSharedData()
            ' An empty or Nothing case/combo name means there is nothing to display, so Apply
            ' stops after saving.
            If SavedSelectedCaseComboName IsNot Nothing AndAlso SavedSelectedCaseComboName <> "" Then
                ' The host receives a Boolean here: True only for the phase-angle steady-state
                ' choice, False for magnitude.
                Dim SteadyState As Boolean = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)
                Dim CaseOrComboIndex As Integer
                Dim CaseOrLoadCombo As Integer
                ' GetCaseOrCombo fills the index and a kind flag; when it returns False, nothing
                ' is sent and CheckCurrentPWDataIsForForm is not called.
                If CallBackDefinitions.GetCaseOrCombo(SavedSelectedCaseComboName, CaseOrComboIndex, CaseOrLoadCombo) Then
                    ' Stays 1 unless the Steps multi-value type is chosen and the case or combo
                    ' uses a step, so envelope display always sends step 1.
                    Dim TempStepNumber As Integer = 1
                    If SavedMultiValueType = eMultiValueType.Steps Then
                        ' A kind flag of 0 means a load case; any other value is handled as a
                        ' combination.
                        If CaseOrLoadCombo = 0 Then
                            'we have a load case
                            Select Case SAPData.AnalysisCase(CaseOrComboIndex).casetype
                                ' Static, staged, moving-load, multi-value, buckling, hyperstatic
                                ' and external-results cases use the plain step number as entered.
                                Case eLoadCaseType.LinearStatic, eLoadCaseType.NonLinearStaticStaged, eLoadCaseType.LinearMovingLoad, eLoadCaseType.LinearMultiValue, eLoadCaseType.NonLinearBuckling, eLoadCaseType.Hyperstatic, eLoadCaseType.ExternalResults
                                    TempStepNumber = SavedStepNumber
                                ' Modal and response-spectrum cases take the mode number instead;
                                ' for example a modal case with mode 3 remembered sends step 3.
                                Case eLoadCaseType.LinearModal, eLoadCaseType.LinearResponseSpectrum
                                    TempStepNumber = SavedModeNumber
                                ' Time-based cases send the remembered time value, which the host
                                ' converts into the matching step number.
                                Case eLoadCaseType.LinearTimeHistory, eLoadCaseType.NonLinearStatic, eLoadCaseType.NonLinearModalTimeHistory, eLoadCaseType.NonLinearDirectIntegrationTimeHistory
                                    TempStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(CaseOrLoadCombo, CaseOrComboIndex, SavedTimeStep)
                                Case eLoadCaseType.LinearSteadyState
                                    ' Steady-state cases convert the remembered frequency into a
                                    ' step number the same way.
                                    TempStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(CaseOrLoadCombo, CaseOrComboIndex, SavedFrequency)
                                Case eLoadCaseType.LinearSpectralModal
                                    ' Spectral modal cases convert the remembered RMS value into a
                                    ' step number.
                                    TempStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber(CaseOrLoadCombo, CaseOrComboIndex, SavedRMS)
                                Case Else
                                    'leave step at default of 1
                            End Select
                        Else
                            'we have a combo
                            If SAPData.Combo(CaseOrComboIndex).multiStep Then
                                ' A combination sends the remembered step number only when it is
                                ' multi-step; otherwise the step stays at 1.
                                TempStepNumber = SavedStepNumber
                            End If
                        End If
                    End If

                    ' Every value sent here comes from the Shared fields just written, so the host
                    ' shows exactly what the next dialog will open with.
                    CallBackDefinitions.DisplayLinkForces(SavedSelectedCaseComboName, SteadyState, SavedPhaseAngle, SavedMultiValueType, TempStepNumber, SavedComponentForce, SavedScalingType, SavedScaleFactor, SavedDiagramOption)
                    ' Run after the display request so the form's flag reflects the display that
                    ' was just sent.
                    CheckCurrentPWDataIsForForm()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Copies current instance values into the Shared fields; Apply relies on this running before
    ''' it builds the host call.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        ' ***********************************
        ' *** Saved Shared Between Windows ***
        ' ***********************************
        SavedSelectedCaseComboName = _SelectedCaseComboName
        SavedSteadyStateType = _SteadyStateType
        ' The base values are read here through their public properties or Value members, while
        ' this class's own fields are read directly below.
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType
        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value
        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value

        ' ************************************************
        ' *** Populate SAP2000 & ZenleLix Bridge Shared Data ***
        ' ************************************************
        SavedComponentForce = _ComponentForce
        SavedDiagramOption = _DiagramOption
        SavedScalingType = _ScalingType
        ' Only the number is kept, not the value object, so a new instance must rebuild the scale
        ' factor object from SavedScaleFactor.
        SavedScaleFactor = _ScaleFactor.Value

    End Sub


    ''' <summary>
    ''' Raising CanExecuteChanged and a property change for the command makes bound buttons query
    ''' again whether Apply is allowed.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ApplyCommand))
    End Sub


    ''' <summary>
    ''' Same refresh as UpdateApply, for the OK button.
    ''' </summary>
    Protected Overrides Sub UpdateOK()
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.OKCommand))
    End Sub


    ''' <summary>
    ''' Announces the unit-dependent properties, then assigns each Value to itself so its Value
    ''' setter runs again under the new units. ScaleFactor and RMS are not part of this refresh.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.PhaseAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.TimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.Frequency))
        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
    End Sub

   
    '************************************************************
    '*** Reset Form To Factory Defaults Only ***
    '************************************************************
    Private Sub ResetFormToDefaultValues()
        ' Only the remembered name is blanked and restored; the current selection in
        ' _SelectedCaseComboName is not changed by this reset.
        Dim s As String = SavedSelectedCaseComboName 'save current selected case/combo for the cases found in the case dropdown UpdateCaseComboNameList
        SavedSelectedCaseComboName = ""              'set current case selected to empty, so all case/combo's in case dropdown are included in UpdateCaseComboNameList
        UpdateCaseComboNameList("")                  'empty string arg indicates that 1-shot test should not be performed, so ALL cases/combos are included in CaseComboNameList
        SavedSelectedCaseComboName = s               'restore current selected case/combo back, where UpdateCaseComboNameList will do the pickinglist update

        ' These defaults match the initial values of the Shared fields, but only the instance
        ' fields change here; the Shared fields keep their old values until the next
        ' SaveSharedData.
        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0
        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0
        _ComponentForce = eComponentForce.AxialForce
        _DiagramOption = eDiagramOption.FillDiagram
        _ScalingType = eScalingType.Auto
        _ScaleFactor.Value = 1

        ' Needed because every field above was written directly and no setter raised a change
        ' event.
        OnPropertyChangedForReset() 'seperate method for clarity

    End Sub

    ''' <summary>
    ''' Raises change events for every property a reset can affect, both base properties such as
    ''' step visibility and labels and this class's own properties, so the view rereads them all at
    ''' once.
    ''' </summary>
    Private Sub OnPropertyChangedForReset() 'seperate method for clarity
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.CaseComboNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.CaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.NoCaseOrComboExists))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.SelectedCaseComboName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.SteadyStateCaseSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.SteadyStatePhaseAngleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.CaseWithStepLabelHasStepsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsMultivalued))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsEnvelopes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsStepNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsModeNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsTimeStep))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsFrequency))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsRMS))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MultiValueType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowStepNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowModeNumberTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowTimeStepTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowFrequencyTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowRMSTextBox))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ShowUpDownButton))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.StepText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.StepUnitsText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.GetOneStepLabel))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsNotModalCase))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.IsNotModalOrBucklingCase))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MultivaluedGroupBoxEnabled))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MultiValueTypeIsSteps))
        ' The move up and move down commands get both a CanExecuteChanged and a property change so
        ' their buttons enable or disable to match the new step values.
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.MoveDownCommand))
        ' Called after the multi-value and step properties are announced and before this class's
        ' own properties, letting the base adjust the multi-value type for the selected case or
        ' combo.
        SetMultiValueTypeWhenNewCaseComboSelected()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ComponentForce))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingTypeAutoSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScalingTypeUserSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScaleFactor))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.DiagramOption))
        ' OK and Apply are refreshed last, after all other values have been announced.
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ApplyCommand))
    End Sub

    '**************************************
    '*** Window Specific Shared Methods ***
    '**************************************

    '************************************************************
    '*** Reset Form To Current Windows Settings ***
    '************************************************************
    Private Sub ResetFormToCurrentWindowSettings()
        ' Local variables are filled by the host callback below; several share names with
        ' properties, so within this method those names refer to the locals.
        Dim name As String = ""
        Dim SteadyState As Boolean
        Dim PhaseAngle As Double
        Dim MultiValueType As eMultiValueType
        Dim StepNumber As Integer
        Dim ComponentForce As eComponentForce
        Dim ScalingType As eScalingType
        Dim ScaleFactor As Double
        Dim DiagramOption As eDiagramOption

        ' Reads back what the host currently displays, in the same parameter order that Apply uses
        ' to send it.
        CallBackDefinitions.GetCurrentDisplayLinkForces(name, SteadyState, PhaseAngle, MultiValueType, StepNumber, ComponentForce, ScalingType, ScaleFactor, DiagramOption)

        ' The name is taken as given; if the host returns an empty name, GetCaseOrCombo decides
        ' whether any step values are restored.
        _SelectedCaseComboName = name
        ' Converts the host's Boolean back into the enum: True gives PhaseAngle, False leaves
        ' Magnitude.
        _SteadyStateType = eSteadyStateType.Magnitude
        If SteadyState Then
            _SteadyStateType = eSteadyStateType.PhaseAngle
        End If
        _PhaseAngle.Value = PhaseAngle
        _MultiValueType = MultiValueType
        ' All step-related fields start at defaults so that only the one field matching the case
        ' type ends up holding the host's step.
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0

        Dim CaseOrComboIndex As Integer
        Dim CaseOrLoadCombo As Integer
        ' Reverse of the mapping in Apply: the host's single step number goes back into whichever
        ' field the case type uses.
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, CaseOrComboIndex, CaseOrLoadCombo) Then
            If CaseOrLoadCombo = 0 Then
                'we have a load case
                Select Case SAPData.AnalysisCase(CaseOrComboIndex).casetype
                    Case eLoadCaseType.LinearStatic, eLoadCaseType.NonLinearStaticStaged, eLoadCaseType.LinearMovingLoad, eLoadCaseType.LinearMultiValue, eLoadCaseType.NonLinearBuckling, eLoadCaseType.Hyperstatic, eLoadCaseType.ExternalResults
                        ' Plain step cases copy the step number straight into the step field.
                        _StepNumber.Value = StepNumber
                    Case eLoadCaseType.LinearModal, eLoadCaseType.LinearResponseSpectrum
                        ' For modal and response-spectrum cases the step number becomes the mode
                        ' number; for example step 4 gives mode 4 while _StepNumber stays 1.
                        _ModeNumber.Value = StepNumber
                    Case eLoadCaseType.LinearTimeHistory, eLoadCaseType.NonLinearStatic, eLoadCaseType.NonLinearModalTimeHistory, eLoadCaseType.NonLinearDirectIntegrationTimeHistory
                        ' Time-based cases turn the step number back into a time value through the
                        ' host.
                        _TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX(CaseOrLoadCombo, CaseOrComboIndex, StepNumber)
                    Case eLoadCaseType.LinearSteadyState
                        ' Steady-state cases turn the step number into a frequency.
                        _Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX(CaseOrLoadCombo, CaseOrComboIndex, StepNumber)
                    Case eLoadCaseType.LinearSpectralModal
                        ' Spectral modal cases turn the step number into an RMS value.
                        _RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX(CaseOrLoadCombo, CaseOrComboIndex, StepNumber)
                    Case Else
                        'leave step at default of 1
                End Select
            Else
                'we have a combo
                If SAPData.Combo(CaseOrComboIndex).multiStep Then
                    ' A combination restores the step number only when multi-step; otherwise the
                    ' step field keeps its default of 1.
                    _StepNumber.Value = StepNumber
                End If
            End If
        End If

        '*********************
        '*** Get Form Data ***
        '*********************
        _ComponentForce = ComponentForce
        ' These values come straight from the host call and are not checked against the enum
        ' ranges here.
        _DiagramOption = DiagramOption
        _ScalingType = ScalingType
        ' Writes into the existing value object rather than replacing it, so anything bound to
        ' _ScaleFactor keeps the same instance.
        _ScaleFactor.Value = ScaleFactor

        ' ********************
        ' *** Reset Screen ***
        ' ********************
        OnPropertyChangedForReset() 'seperate method for clarity

    End Sub

    ''' <summary>
    ''' Prepares a text box by property name; a Nothing text box returns False without doing
    ''' anything.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox IsNot Nothing Then
            Select Case propertyName
                ' The case label is built from the same lambda as the property name, so it matches
                ' whatever name the binding passes in.
                Case cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScaleFactor)
                    ' The scale factor box is set up with SavedScaleFactor as the remembered
                    ' number and _ScaleFactor as the value object to fill.
                    SetTextBoxDouble(oneTextBox, propertyName, GetType(DisplayLinkForcesViewModel), cReflectionHelper.GetPropertyName(Of DisplayLinkForcesViewModel)(Function(obj) obj.ScaleFactor), SavedScaleFactor, _ScaleFactor)
                    Return True
                Case Else
                    ' Any other property name is handed to the base class, and the result is
                    ' whatever the base returns.
                    Return MyBase.SetTextBox(oneTextBox, propertyName)
            End Select
        End If
        Return False
    End Function

#End Region
End Class
End Namespace
