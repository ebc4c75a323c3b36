' Holds the settings of a form that displays concrete shell design results: which case or combo,
' which design component, averaging, face, direction, contour range and two display flags. A new
' instance starts from Shared Saved* values, so it reopens with the settings last applied in this
' class. Apply copies the current fields back into those Shared values and passes them in one call
' to the DisplayConcreteShellDesignResults callback. The selected component decides which face and
' direction controls are active, can force the direction, and picks a contour units type. That
' units type picks which pair of user min/max boxes is visible and which pair is sent. Area
' section data is read again through callbacks on creation, on AreaSectionsChanged and on reset,
' and gives the existence flags behind EnableForm.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports Microsoft.VisualBasic
Imports System.Windows.Controls

Namespace SAP2000UI
    ''' <summary>
    ''' View model bound to the concrete shell design results form. It extends the case/combo
    ''' selection base, which owns the selected name, steady-state, multi-value type and step fields
    ''' used below. Instance fields hold what the user is editing. Shared Saved* fields hold what
    ''' was last applied, and they outlive any single instance of the form.
    ''' </summary>
    Public Class DisplayConcreteShellDesignResultsViewModel
        Inherits ViewModelBaseDisplayWithCaseComboSelection


#Region " Overrides "

        ''' <summary>
        ''' Seeds the form from the last applied settings and then lets the base finish. The order
        ''' matters: the Saved values must be in the fields before SetContourUnitsType reads
        ''' _ComponentConcreteDesign, and the section flags must be computed before the base setup
        ''' runs. The contour min/max fields are not restored here; SetTextBox hands each of them,
        ''' with its Saved value, to SetTextBoxDouble.
        ''' </summary>
        Protected Overrides Sub DoNewActions()
            Me._SelectedCaseComboName = SavedSelectedCaseComboName
            Me._SteadyStateType = SavedSteadyStateType
            Me._MultiValueType = SavedMultiValueType
            Me._ComponentConcreteDesign = SavedComponentConcreteDesign
            Me._Averaging = SavedAveraging
            Me._Face = SavedFace
            Me._Direction = SavedDirection
            Me._ContourRangeType = SavedContourRangeType
            Me._ShowDeformedShape = SavedShowDeformedShape
            Me._ShowContinuousContours = SavedShowContinuousContours
            ' The shared event keeps a delegate to this instance until RemoveEventHandlers
            ' detaches it. Without that step, PropertiesChanged would go on running for a form
            ' that has been closed.
            AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
            ' The loading flag is raised only for the length of the section scan, then lowered
            ' before the contour units are worked out.
            Me._FormIsLoading = True
            UpdateAreaSectionFlags()
            Me._FormIsLoading = False
            ' Needs the _ComponentConcreteDesign restored above, because the units type is derived
            ' from the component. It also raises the user contour visibility notifications for the
            ' restored range type.
            SetContourUnitsType()
            MyBase.DoNewActions()
        End Sub

        Protected Overrides Sub CreateViewNow()
            ' Asks the base to build the view registered for this form's ViewEnum entry, with no
            ' extra argument.
            Me.CreateView(ViewEnum.DisplayConcreteShellDesignResults, Nothing)
        End Sub

        ''' <summary>
        ''' Tells the base whether the selected case or combo has more than one value to show.
        ''' GetCaseOrCombo resolves the name into an index (iStepType) and a discriminator
        ''' (iStepNumber), where zero means an analysis case. Cases in the first group are
        ''' multivalued only when their j1Step and j2Step differ. The second group is multivalued in
        ''' every case, and other case types are not. A combo counts when it is doublevalue or
        ''' multiStep. A name that does not resolve gives False.
        ''' </summary>
        Public Overrides ReadOnly Property IsMultivalued() As Boolean
            Get
                Dim iStepType As Integer
                Dim iStepNumber As Integer

                ' Example: for a linear static case with j1Step = 1 and j2Step = 1 the result is
                ' False. With j1Step = 1 and j2Step = 5 it is True.
                If CallBackDefinitions.GetCaseOrCombo.Invoke(Me._SelectedCaseComboName, iStepType, iStepNumber) = True Then
                    If iStepNumber = 0 Then
                        ' We are working with a case and not a combo
                        Select Case SAPData.AnalysisCase(iStepType).casetype
                            Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearStatic, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Staged, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearGeneral, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearGMRS, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Watcher

                                Return SAPData.AnalysisCase(iStepType).j1Step <> SAPData.AnalysisCase(iStepType).j2Step

                            Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Modal, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStaticMod, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Buckling, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_StaticLinMod, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStatic, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_CABLE, _
                                CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Response_Spectrum

                                Return True

                            Case Else
                                Return False

                        End Select
                    Else
                        ' For a combo, iStepType holds the combo index, not a case index.
                        Dim bDouble As Boolean = SAPData.Combo(iStepType).doublevalue
                        Return bDouble OrElse SAPData.Combo(iStepType).multiStep
                    End If
                Else
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Enables the multi-value group only when the selection is multivalued and a case or combo
        ''' exists. The case branch and the combo branch give the same expression, so the
        ''' discriminator only matters in that a name that does not resolve returns False.
        ''' </summary>
        Public Overrides ReadOnly Property MultivaluedGroupBoxEnabled() As Boolean
            Get
                Dim iStepType As Integer
                Dim iStepNumber As Integer
                If CallBackDefinitions.GetCaseOrCombo.Invoke(Me._SelectedCaseComboName, iStepType, iStepNumber) = True Then
                    If iStepNumber = 0 Then
                        ' We are working with a case and not a combo
                        Return Me.IsMultivalued AndAlso Me.CaseOrComboExists
                    Else
                        Return Me.IsMultivalued AndAlso Me.CaseOrComboExists
                    End If
                Else
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Only StepIsEnabled is re-notified here, because it reads the newly selected name
        ''' directly through GetCaseOrCombo.
        ''' </summary>
        Public Overrides Sub CaseComboWasChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.StepIsEnabled))
        End Sub

        ''' <summary>
        ''' The step control is enabled for every analysis case type except staged. For a combo it
        ''' is enabled only when the combo is multiStep. An unresolved name disables it.
        ''' </summary>
        Public ReadOnly Property StepIsEnabled As Boolean
            Get
                Dim iCaseID As Integer
                Dim iStepNumber As Integer
                If CallBackDefinitions.GetCaseOrCombo.Invoke(Me._SelectedCaseComboName, iCaseID, iStepNumber) = True Then
                    If iStepNumber = 0 Then
                        Return SAPData.AnalysisCase(iCaseID).casetype <> CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Staged
                    Else
                        Return SAPData.Combo(iCaseID).multiStep
                    End If
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' The face choice does not apply to the shear and crack components Vo/VRdc, Vo/VRdmax,
        ''' Asw/s, Crack Phi and Crack Nc/fc. Every other component enables it, but only while a
        ''' case or combo exists. Example: with N11 selected and no case present, the result is
        ''' False.
        ''' </summary>
        Public ReadOnly Property FaceActive As Boolean
            Get
                Select Case Me._ComponentConcreteDesign
                    Case eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.AswOverS, eComponentConcreteDesign.CrackPhi, eComponentConcreteDesign.CrackNcOverfc
                        Return False
                    Case Else
                        If CaseOrComboExists Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The direction group is active only for NDes, As, Vo/VRdc, Vo/VRdmax, Asw/s and Crack
        ''' Nc/fc, and only when a case or combo exists. Crack Phi is not in this list, so it has no
        ''' direction at all.
        ''' </summary>
        Public ReadOnly Property DirectionActive As Boolean
            Get
                Select Case Me._ComponentConcreteDesign
                    Case eComponentConcreteDesign.NDes, eComponentConcreteDesign.Ast, eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.AswOverS, eComponentConcreteDesign.CrackNcOverfc
                        If CaseOrComboExists Then
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The Principal option is offered only for Vo/VRdc, Vo/VRdmax, Asw/s and Crack Nc/fc. NDes
        ''' and As show the direction group without Principal, which matches SetDirectionOption
        ''' moving them off Principal.
        ''' </summary>
        Public ReadOnly Property DirectionPrincipalActive As Boolean
            Get
                Select Case Me._ComponentConcreteDesign
                    Case eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.AswOverS, eComponentConcreteDesign.CrackNcOverfc
                        If CaseOrComboExists Then
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Directions 1 and 2 are disabled for Vo/VRdc, Vo/VRdmax, Crack Phi and Crack Nc/fc.
        ''' Example: Asw/s leaves 1, 2 and Principal all enabled, while Vo/VRdc leaves only
        ''' Principal, which SetDirectionOption also forces.
        ''' </summary>
        Public ReadOnly Property Direction1And2Active As Boolean
            Get
                Select Case Me._ComponentConcreteDesign
                    Case eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.CrackPhi, eComponentConcreteDesign.CrackNcOverfc
                        Return False
                    Case Else
                        If CaseOrComboExists Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Pairs with the AddHandler in DoNewActions. RemoveHandler matches on the same AddressOf
        ''' PropertiesChanged for this instance, so the method reference must stay the same in both
        ''' places.
        ''' </summary>
        Public Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()
            RemoveHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
        End Sub
        ''' <summary>
        ''' Binds one of this form's twelve contour bound text boxes by name. The matching backing
        ''' field and its last applied Saved value are passed to SetTextBoxDouble. GetPropertyName
        ''' with a lambda checks each name at compile time, so renaming a property breaks the build
        ''' instead of the binding. It returns False when no text box is given. Names not listed
        ''' here fall through to the base.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If
            ' The view model type is handed to SetTextBoxDouble together with both the incoming
            ' and the resolved property name.
            Dim thisType As Type = GetType(DisplayConcreteShellDesignResultsViewModel)
            Select Case propertyName

                Case "ContourMinStress"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStress)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinStress, Me._ContourMinStress)
                    Return True

                Case "ContourMaxStress"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStress)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxStress, Me._ContourMaxStress)
                    Return True

                Case "ContourMinFOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinFOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinFOverL, Me._ContourMinFOverL)
                    Return True

                Case "ContourMaxFOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxFOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxFOverL, Me._ContourMaxFOverL)
                    Return True

                Case "ContourMinRebarAreasOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinRebarAreasOverL, Me._ContourMinRebarAreasOverL)
                    Return True

                Case "ContourMaxRebarAreasOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxRebarAreasOverL, Me._ContourMaxRebarAreasOverL)
                    Return True

                Case "ContourMinRebarAreasOverLOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverLOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinRebarAreasOverLOverL, Me._ContourMinRebarAreasOverLOverL)
                    Return True

                Case "ContourMaxRebarAreasOverLOverL"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverLOverL)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxRebarAreasOverLOverL, Me._ContourMaxRebarAreasOverLOverL)
                    Return True

                Case "ContourMinLength"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinLength)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinLength, Me._ContourMinLength)
                    Return True

                Case "ContourMaxLength"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxLength)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxLength, Me._ContourMaxLength)
                    Return True

                Case "ContourMinStressRatio"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStressRatio)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMinStressRatio, Me._ContourMinStressRatio)
                    Return True

                Case "ContourMaxStressRatio"
                    Dim newPropertyName As String = GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStressRatio)
                    MyBase.SetTextBoxDouble(oneTextBox, propertyName, thisType, newPropertyName, SavedContourMaxStressRatio, Me._ContourMaxStressRatio)
                    Return True

                Case Else
                    'Do Nothing
            End Select
            ' Reached for every name without a case above, for example the base's step and phase
            ' fields.
            Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Function
#End Region

#Region " Private Variables "
        ''' <summary>
        ''' Current, unapplied form state. SaveSharedData copies these into the matching Shared
        ''' Saved* fields, and DoNewActions copies the Saved values back.
        ''' </summary>
        Private _ComponentConcreteDesign As eComponentConcreteDesign
        Private _Averaging As eAveraging
        Private _Face As eFace
        Private _Direction As eDirection
        Private _ContourRangeType As eContourRangeType

        ''' <summary>
        ''' There is one min/max pair for each eContourUnitsType value. At any moment only the pair
        ''' that matches m_ContourUnitsType is visible and sent on Apply. The other pairs keep their
        ''' values while unused.
        ''' </summary>
        Private _ContourMinStress As ViewModelBase.cValueDouble
        Private _ContourMaxStress As ViewModelBase.cValueDouble
        Private _ContourMinFOverL As ViewModelBase.cValueDouble
        Private _ContourMaxFOverL As ViewModelBase.cValueDouble
        Private _ContourMinRebarAreasOverL As ViewModelBase.cValueDouble
        Private _ContourMaxRebarAreasOverL As ViewModelBase.cValueDouble
        Private _ContourMinRebarAreasOverLOverL As ViewModelBase.cValueDouble
        Private _ContourMaxRebarAreasOverLOverL As ViewModelBase.cValueDouble
        Private _ContourMinLength As ViewModelBase.cValueDouble
        Private _ContourMaxLength As ViewModelBase.cValueDouble
        Private _ContourMinStressRatio As ViewModelBase.cValueDouble
        Private _ContourMaxStressRatio As ViewModelBase.cValueDouble

        Private _ShowDeformedShape As Boolean
        Private _ShowContinuousContours As Boolean

        ''' <summary>
        ''' Protected Shared, so the value survives from one instance of the form to the next. The
        ''' base reads these values through the GetSaved* overrides.
        ''' </summary>
        Protected Shared SavedSelectedCaseComboName As String = ""
        Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
        Protected Shared SavedPhaseAngle As Double = 0.0#
        Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps
        Protected Shared SavedStepNumber As Integer = 1
        Protected Shared SavedModeNumber As Integer = 1
        Protected Shared SavedTimeStep As Double = 0.0#
        Protected Shared SavedFrequency As Double = 0.0#
        Protected Shared SavedRMS As Double = 0.0#
        ''' <summary>
        ''' Private Shared defaults. They match the values ResetFormToDefaultValues writes, so a
        ''' reset and a first open start alike.
        ''' </summary>
        Private Shared SavedComponentConcreteDesign As eComponentConcreteDesign = eComponentConcreteDesign.N11
        Private Shared SavedAveraging As eAveraging = eAveraging.AtAllJoints
        Private Shared SavedFace As eFace = eFace.Top
        Private Shared SavedDirection As eDirection = eDirection.Direction1
        Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto

        ''' <summary>
        ''' The defaults of 0.0 matter: Apply treats a pair whose saved min and max are both 0.0 as
        ''' having no user range and switches to Auto.
        ''' </summary>
        Private Shared SavedContourMinStress As Double = 0.0
        Private Shared SavedContourMaxStress As Double = 0.0
        Private Shared SavedContourMinFOverL As Double = 0.0
        Private Shared SavedContourMaxFOverL As Double = 0.0
        Private Shared SavedContourMinRebarAreasOverL As Double = 0.0
        Private Shared SavedContourMaxRebarAreasOverL As Double = 0.0
        Private Shared SavedContourMinRebarAreasOverLOverL As Double = 0.0
        Private Shared SavedContourMaxRebarAreasOverLOverL As Double = 0.0
        Private Shared SavedContourMinLength As Double = 0.0
        Private Shared SavedContourMaxLength As Double = 0.0
        Private Shared SavedContourMinStressRatio As Double = 0.0
        Private Shared SavedContourMaxStressRatio As Double = 0.0

        Private Shared SavedShowDeformedShape As Boolean = False
        Private Shared SavedShowContinuousContours As Boolean = False

        ''' <summary>
        ''' Starts True, and DoNewActions clears it once the section flags have been computed.
        ''' </summary>
        Private _FormIsLoading As Boolean = True

        ''' <summary>
        ''' Recomputed by UpdateAreaSectionFlags on each rescan. ConcreteShellObjectsExist, together
        ''' with CaseOrComboExists, gives EnableForm.
        ''' </summary>
        Private m_ShellSectionsExist As Boolean
        Private m_ShellLayersExist As Boolean
        Private m_ConcreteShellObjectsExist As Boolean

        ''' <summary>
        ''' The initial FOverL matches the units SetContourUnitsType gives the default component
        ''' N11.
        ''' </summary>
        Private m_ContourUnitsType As eContourUnitsType = eContourUnitsType.FOverL

#End Region

#Region " New Classes "
        ''' <summary>
        ''' Command for the Set Groups button. Its CanExecute result is fixed when the object is
        ''' built, so the enabled state is refreshed only when the binding fetches a new instance
        ''' from SetAveragingGroupsCommand.
        ''' </summary>
        Public Class SetAveragingGroupsCommandDelegate
            Inherits DelegateCommand

            Private _AveragingOverObjectsAndGroupsSelected As Boolean

            ''' <summary>
            ''' Captures whether Over Objects and Groups averaging was selected at construction
            ''' time. Later changes to Averaging do not reach this instance.
            ''' </summary>
            Public Sub New(ByVal action As System.Action, ByVal stressAveragingOverObjectsAndGroupsSelected As Boolean)
                MyBase.New(action)
                _AveragingOverObjectsAndGroupsSelected = stressAveragingOverObjectsAndGroupsSelected
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                ' This sample of code is intended to show how you can implemented the CanExecute() from the ICommand
                ' That way you can add a condition to builtin Button with Command enabled. For instance in this case
                ' you will be wanting to disabled that button if the condition is false and enabled if the condition 
                ' is true and its value change any time during the life of the View and this CanExecute() will keep track
                ' of that and enabled/disable button accordingly.
                Return Me._AveragingOverObjectsAndGroupsSelected
            End Function

        End Class

        ''' <summary>
        ''' Command whose CanExecute returns True without checking any state. Whether the reset is
        ''' available is left to other bound properties.
        ''' </summary>
        Public Class ResetFormToCurrentWindowSettingsCommandDelegate
            Inherits DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return True
            End Function
        End Class
#End Region

#Region " New Enumerations "
        ''' <summary>
        ''' Design components offered by the form. The numeric values are not contiguous (3 is
        ''' followed by 7, 9 and 12), so code must not iterate or range-check them as a dense
        ''' sequence. The member Ast carries the display text "As", since As is a reserved word in
        ''' Visual Basic.
        ''' </summary>
        Public Enum eComponentConcreteDesign
            <cDescriptionAttribute("N11")> _
            N11 = 1

            <cDescriptionAttribute("N22")> _
            N22 = 2

            <cDescriptionAttribute("N12")> _
            N12 = 3

            <cDescriptionAttribute("NDes")> _
            NDes = 7

            <cDescriptionAttribute("As")> _
            Ast = 9

            <cDescriptionAttribute("Nc")> _
            Nc = 12

            <cDescriptionAttribute("fc")> _
            fc = 13

            <cDescriptionAttribute("Layer Thickness")> _
            LayerThickness = 15

            <cDescriptionAttribute("Vo/VRdc")> _
            VoOverVRdc = 16

            <cDescriptionAttribute("Vo/VRdmax")> _
            VoOverVRdmax = 17

            <cDescriptionAttribute("Asw/s")> _
            AswOverS = 18

            <cDescriptionAttribute("Crack Phi")> _
            CrackPhi = 19

            <cDescriptionAttribute("Crack Nc/fc")> _
            CrackNcOverfc = 20

        End Enum

        ''' <summary>
        ''' Averaging options, bound to radio buttons through the three Averaging*Selected
        ''' properties.
        ''' </summary>
        Public Enum eAveraging
            <cDescriptionAttribute("None")> _
            None = 1

            <cDescriptionAttribute("At All Joints")> _
            AtAllJoints = 2

            <cDescriptionAttribute("Over Objects and Groups")> _
            OverObjectsAndGroups = 3
        End Enum


        ''' <summary>
        ''' Shell face for components that have one. It matters only while FaceActive is True.
        ''' </summary>
        Public Enum eFace

            <cDescriptionAttribute("Top")> _
            Top = 1

            <cDescriptionAttribute("Bottom")> _
            Bottom = 2

        End Enum

        ''' <summary>
        ''' Design direction. Which values the user may pick depends on the component, through
        ''' DirectionActive, DirectionPrincipalActive and Direction1And2Active.
        ''' </summary>
        Public Enum eDirection

            <cDescriptionAttribute("Direction 1")> _
            Direction1 = 1

            <cDescriptionAttribute("Direction 2")> _
            Direction2 = 2

            <cDescriptionAttribute("Principal")> _
            Principal = 3

        End Enum

        ''' <summary>
        ''' Auto ignores the user bounds. User makes the visible min/max pair apply, unless Apply
        ''' falls back to Auto because both bounds are zero.
        ''' </summary>
        Public Enum eContourRangeType

            <cDescriptionAttribute("Auto")> _
            Auto = 1

            <cDescriptionAttribute("User")> _
            User = 2

        End Enum

        ''' <summary>
        ''' Quantity in which contour bounds are entered. SetContourUnitsType derives it from the
        ''' component, and it chooses both the visible bound pair and the pair passed on Apply.
        ''' </summary>
        Public Enum eContourUnitsType

            <cDescriptionAttribute("Stress")> _
            Stress = 1

            <cDescriptionAttribute("FOverL")> _
            FOverL = 2

            <cDescriptionAttribute("RebarAreasOverL")> _
            RebarAreasOverL = 3

            <cDescriptionAttribute("Length")> _
            Length = 4

            <cDescriptionAttribute("StressRatio")> _
            StressRatio = 5

            <cDescriptionAttribute("RebarAreasOverLOverL")> _
            RebarAreasOverLOverL = 6

        End Enum
        ''' <summary>
        ''' Description attribute for the enums in this class. The text is passed unchanged to the
        ''' base attribute.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase
            Public Sub New(Description As String)
                MyBase.new(Description)
            End Sub

            ''' <summary>
            ''' Tells the base attribute class which type the attribute belongs to, so that it is
            ''' tied to this view model.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return (GetType(DisplayConcreteShellDesignResultsViewModel))
                End Get
            End Property

        End Class
#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Changing the component re-notifies every face and direction enablement flag, then
        ''' adjusts Direction, then recomputes the contour units. There is no equality check, so
        ''' setting the same value repeats all of this.
        ''' </summary>
        Public Property ComponentConcreteDesign As eComponentConcreteDesign
            Get
                Return _ComponentConcreteDesign
            End Get

            Set(ByVal value As eComponentConcreteDesign)
                ' Example of the chain: a change from N11 to Vo/VRdc disables Face, sets Direction
                ' to Principal through its setter, and switches units to StressRatio. With a User
                ' range, only the stress ratio bound boxes then show.
                Me._ComponentConcreteDesign = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ComponentConcreteDesign))

                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.FaceActive))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.DirectionActive))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Direction1And2Active))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.DirectionPrincipalActive))
                SetDirectionOption()
                SetContourUnitsType()
            End Set
        End Property

        ''' <summary>
        ''' Besides the radio button flags, the setter refreshes the Set Groups command. After the
        ''' CanExecuteChanged call, the PropertyChanged makes the binding read
        ''' SetAveragingGroupsCommand again, and that getter builds a new delegate from the current
        ''' selection.
        ''' </summary>
        Public Property Averaging As eAveraging
            Get
                Return _Averaging
            End Get
            Set(value As eAveraging)
                Me._Averaging = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Averaging))

                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingNoneSelected))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingAtAllJointsSelected))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingOverObjectsAndGroupsSelected))
                SetAveragingGroupsCommand.RaiseCanExecuteChanged()
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SetAveragingGroupsCommand))
            End Set
        End Property

        ''' <summary>
        ''' One of three radio button flags. For any defined eAveraging value exactly one of them is
        ''' True.
        ''' </summary>
        Public ReadOnly Property AveragingNoneSelected As Boolean
            Get
                Return Me._Averaging = eAveraging.None
            End Get
        End Property
        Public ReadOnly Property AveragingAtAllJointsSelected As Boolean
            Get
                Return Me._Averaging = eAveraging.AtAllJoints
            End Get
        End Property
        Public ReadOnly Property AveragingOverObjectsAndGroupsSelected As Boolean
            Get
                Return Me._Averaging = eAveraging.OverObjectsAndGroups
            End Get
        End Property

        ''' <summary>
        ''' A plain notifying property. Whether it is editable is decided by FaceActive, not here.
        ''' </summary>
        Public Property Face As eFace
            Get
                Return _Face
            End Get

            Set(ByVal value As eFace)
                Me._Face = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Face))
            End Set
        End Property

        ''' <summary>
        ''' SetDirectionOption assigns through this setter, so a forced direction change also
        ''' notifies the view.
        ''' </summary>
        Public Property Direction As eDirection
            Get
                Return _Direction
            End Get

            Set(ByVal value As eDirection)
                Me._Direction = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Direction))
            End Set
        End Property

        ''' <summary>
        ''' Also calls SetContourUnitsType, because the User*Visible flags depend on the range type
        ''' as well as on the units. Without it, switching between Auto and User would not show or
        ''' hide the bound boxes.
        ''' </summary>
        Public Property ContourRangeType As eContourRangeType
            Get
                Return _ContourRangeType
            End Get

            Set(ByVal value As eContourRangeType)
                Me._ContourRangeType = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeType))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeTypeAutoSelected))
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeTypeUserSelected))
                SetContourUnitsType()
            End Set
        End Property

        ''' <summary>
        ''' Radio button flags for the contour range choice.
        ''' </summary>
        Public ReadOnly Property ContourRangeTypeAutoSelected As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.Auto
            End Get
        End Property
        Public ReadOnly Property ContourRangeTypeUserSelected As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User
            End Get
        End Property


        ''' <summary>
        ''' A bound pair is visible only when the range is User and the units match. Because
        ''' m_ContourUnitsType holds a single value, at most one pair shows at a time. Example: User
        ''' with component As shows only the RebarAreasOverL pair, and Auto hides all six pairs.
        ''' </summary>
        Public ReadOnly Property UserContoursStressVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.Stress
            End Get
        End Property
        Public ReadOnly Property UserContoursFOverLVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.FOverL
            End Get
        End Property
        Public ReadOnly Property UserContoursRebarAreasOverLVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.RebarAreasOverL
            End Get
        End Property
        Public ReadOnly Property UserContoursRebarAreasOverLOverLVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.RebarAreasOverLOverL
            End Get
        End Property
        Public ReadOnly Property UserContoursLengthVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.Length
            End Get
        End Property
        Public ReadOnly Property UserContoursStressRatioVisible As Boolean
            Get
                Return Me._ContourRangeType = eContourRangeType.User AndAlso Me.m_ContourUnitsType = eContourUnitsType.StressRatio
            End Get
        End Property

        ''' <summary>
        ''' The min and max of each pair carry the same cDisplayUnit.eType code, so both bounds of a
        ''' range are converted by TextBoxUnitConverter in the same way. Both must pass the input
        ''' and numeric-check validation rules. The setter replaces the whole cValueDouble, whereas
        ''' UnitsWereChanged rewrites only its Value.
        ''' </summary>
        <UnitType(CType(43, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinStress As ViewModelBase.cValueDouble
            Get
                Return _ContourMinStress
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinStress = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStress))
            End Set
        End Property

        <UnitType(CType(43, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxStress As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxStress
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxStress = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStress))
            End Set
        End Property

        ''' <summary>
        ''' FOverL pair. These are the bounds used for the N11, N22, N12, Nc and NDes components.
        ''' </summary>
        <UnitType(CType(33, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinFOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMinFOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinFOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinFOverL))
            End Set
        End Property

        <UnitType(CType(33, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxFOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxFOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxFOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxFOverL))
            End Set
        End Property

        ''' <summary>
        ''' RebarAreasOverL pair, used only for the As component.
        ''' </summary>
        <UnitType(CType(18, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinRebarAreasOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMinRebarAreasOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinRebarAreasOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverL))
            End Set
        End Property

        <UnitType(CType(18, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxRebarAreasOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxRebarAreasOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxRebarAreasOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverL))
            End Set
        End Property

        ''' <summary>
        ''' RebarAreasOverLOverL pair, used only for Asw/s.
        ''' </summary>
        <UnitType(CType(19, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinRebarAreasOverLOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMinRebarAreasOverLOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinRebarAreasOverLOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverLOverL))
            End Set
        End Property

        <UnitType(CType(19, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxRebarAreasOverLOverL As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxRebarAreasOverLOverL
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxRebarAreasOverLOverL = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverLOverL))
            End Set
        End Property

        ''' <summary>
        ''' Length pair, used only for Layer Thickness.
        ''' </summary>
        <UnitType(CType(12, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinLength As ViewModelBase.cValueDouble
            Get
                Return _ContourMinLength
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinLength = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinLength))
            End Set
        End Property

        <UnitType(CType(12, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxLength As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxLength
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxLength = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxLength))
            End Set
        End Property

        ''' <summary>
        ''' StressRatio pair, shared by Vo/VRdc, Vo/VRdmax, Crack Phi and Crack Nc/fc. The stress
        ''' pair above is used only for fc.
        ''' </summary>
        <UnitType(CType(148, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMinStressRatio As ViewModelBase.cValueDouble
            Get
                Return _ContourMinStressRatio
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMinStressRatio = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStressRatio))
            End Set
        End Property

        <UnitType(CType(148, cDisplayUnit.eType))>
        <MultiValueConverter(GetType(TextBoxUnitConverter))>
        <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property ContourMaxStressRatio As ViewModelBase.cValueDouble
            Get
                Return _ContourMaxStressRatio
            End Get
            Set(ByVal val As ViewModelBase.cValueDouble)
                Me._ContourMaxStressRatio = val
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStressRatio))
            End Set
        End Property

        Public Property ShowDeformedShape As Boolean
            Get
                Return _ShowDeformedShape
            End Get

            Set(ByVal value As Boolean)
                Me._ShowDeformedShape = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowDeformedShape))
            End Set
        End Property

        Public Property ShowContinuousContours As Boolean
            Get
                Return _ShowContinuousContours
            End Get

            Set(ByVal value As Boolean)
                Me._ShowContinuousContours = value
                OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowContinuousContours))
            End Set
        End Property

        ''' <summary>
        ''' The existence flags are read-only. Only UpdateAreaSectionFlags changes them, and it
        ''' raises their notifications itself.
        ''' </summary>
        Public ReadOnly Property ShellSectionsExist() As Boolean
            Get
                Return m_ShellSectionsExist
            End Get
        End Property
        Public ReadOnly Property ShellLayersExist() As Boolean
            Get
                Return m_ShellLayersExist
            End Get
        End Property
        Public ReadOnly Property ConcreteShellObjectsExist() As Boolean
            Get
                Return m_ConcreteShellObjectsExist
            End Get
        End Property
        ''' <summary>
        ''' The form is usable only when a case or combo exists and at least one area object has a
        ''' concrete shell section as counted by UpdateAreaSectionFlags.
        ''' </summary>
        Public ReadOnly Property EnableForm As Boolean
            Get
                Return CaseOrComboExists AndAlso ConcreteShellObjectsExist
            End Get
        End Property


        ''' <summary>
        ''' Builds a new command on every read, with the averaging selection as it is at that
        ''' moment. That is why the Averaging setter and the reset notify this property after a
        ''' change.
        ''' </summary>
        Public ReadOnly Property SetAveragingGroupsCommand As SetAveragingGroupsCommandDelegate
            Get
                Return New SetAveragingGroupsCommandDelegate(AddressOf SetAveragingGroups, AveragingOverObjectsAndGroupsSelected)
            End Get
        End Property

        ''' <summary>
        ''' Plain delegate command whose action is ResetFormToDefaultValues.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As ViewModelBase.DelegateCommand
            Get
                Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' Builds a new command on each read, bound to ResetFormToCurrentWindowSettings.
        ''' </summary>
        Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
            Get
                Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
            End Get
        End Property

        ''' <summary>
        ''' Key this form supplies for translation lookups. It should stay in step with the strings
        ''' the txt* properties ask GetTranslation for.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "DisplayConcreteShellDesignResults"
            End Get
        End Property


        ''' <summary>
        ''' Each txt* label passes its English text to GetTranslation, so editing a literal changes
        ''' what is looked up, not only what is shown.
        ''' </summary>
        Public ReadOnly Property txtDisplayConcreteShellDesignResults() As String
            Get
                Return GetTranslation("Display Concrete Shell Design Results")
            End Get
        End Property

        Public ReadOnly Property txtContourRange() As String
            Get
                Return GetTranslation("Contour Range")
            End Get
        End Property

        Public ReadOnly Property txtAutomaticContourRange() As String
            Get
                Return GetTranslation("Automatic Contour Range")
            End Get
        End Property

        Public ReadOnly Property txtUserDefinedContourRange() As String
            Get
                Return GetTranslation("User Defined Contour Range")
            End Get
        End Property

        Public ReadOnly Property txtMinimumValueforUserContourRange() As String
            Get
                Return GetTranslation("Minimum Value for User Contour Range")
            End Get
        End Property

        Public ReadOnly Property txtMaximumValueforUserContourRange() As String
            Get
                Return GetTranslation("Maximum Value for User Contour Range")
            End Get
        End Property

        Public ReadOnly Property txtAveraging() As String
            Get
                Return GetTranslation("Averaging")
            End Get
        End Property

        Public ReadOnly Property txtAtAllJoints() As String
            Get
                Return GetTranslation("At All Joints")
            End Get
        End Property

        Public ReadOnly Property txtOverObjectsAndGroups() As String
            Get
                Return GetTranslation("Over Objects and Groups")
            End Get
        End Property

        Public ReadOnly Property txtSetGroups() As String
            Get
                Return GetTranslation("Set Groups...")
            End Get
        End Property

        Public ReadOnly Property txtMiscellaneousOptions() As String
            Get
                Return GetTranslation("Miscellaneous Options")
            End Get
        End Property

        Public ReadOnly Property txtShowDeformedShape() As String
            Get
                Return GetTranslation("Show Deformed Shape")
            End Get
        End Property

        Public ReadOnly Property txtShowContinuousContours() As String
            Get
                Return GetTranslation("Show Continuous Contours (Enhanced Graphics)")
            End Get
        End Property

        Public ReadOnly Property txtOutputType() As String
            Get
                Return GetTranslation("Output Type")
            End Get
        End Property

        Public ReadOnly Property txtTopDirection1() As String
            Get
                Return GetTranslation("Top - Direction 1")
            End Get
        End Property

        Public ReadOnly Property txtBottomDirection1() As String
            Get
                Return GetTranslation("Bottom - Direction 1")
            End Get
        End Property

        Public ReadOnly Property txtTopDirection2() As String
            Get
                Return GetTranslation("Top - Direction 2")
            End Get
        End Property

        Public ReadOnly Property txtBottomDirection2() As String
            Get
                Return GetTranslation("Bottom - Direction 2")
            End Get
        End Property

        Public ReadOnly Property txtComponent() As String
            Get
                Return GetTranslation("Component")
            End Get
        End Property

        Public ReadOnly Property txtN11() As String
            Get
                Return GetTranslation("N11")
            End Get
        End Property

        Public ReadOnly Property txtN22() As String
            Get
                Return GetTranslation("N22")
            End Get
        End Property

        Public ReadOnly Property txtN12() As String
            Get
                Return GetTranslation("N12")
            End Get
        End Property

        Public ReadOnly Property txtNDes() As String
            Get
                Return GetTranslation("NDes")
            End Get
        End Property

        Public ReadOnly Property txtNc() As String
            Get
                Return GetTranslation("Nc")
            End Get
        End Property

        Public ReadOnly Property txtfc() As String
            Get
                Return GetTranslation("fc")
            End Get
        End Property

        Public ReadOnly Property txtCrackPhi() As String
            Get
                Return GetTranslation("Crack Phi")
            End Get
        End Property

        Public ReadOnly Property txtCrackNcOverfc() As String
            Get
                Return GetTranslation("Crack Nc/fc")
            End Get
        End Property

        Public ReadOnly Property txtAs() As String
            Get
                Return GetTranslation("As")
            End Get
        End Property

        Public ReadOnly Property txtLayerThickness() As String
            Get
                Return GetTranslation("Layer Thickness")
            End Get
        End Property

        Public ReadOnly Property txtVoOverVRdc() As String
            Get
                Return GetTranslation("Vo/VRdc")
            End Get
        End Property

        Public ReadOnly Property txtVoOverVRdmax() As String
            Get
                Return GetTranslation("Vo/VRdmax")
            End Get
        End Property

        Public ReadOnly Property txtAswOverS() As String
            Get
                Return GetTranslation("Asw/s")
            End Get
        End Property

        Public ReadOnly Property txtFace() As String
            Get
                Return GetTranslation("Face")
            End Get
        End Property

        Public ReadOnly Property txtTop() As String
            Get
                Return GetTranslation("Top")
            End Get
        End Property

        Public ReadOnly Property txtBottom() As String
            Get
                Return GetTranslation("Bottom")
            End Get
        End Property

        Public ReadOnly Property txtDirection() As String
            Get
                Return GetTranslation("Direction")
            End Get
        End Property

        Public ReadOnly Property txtDirection1() As String
            Get
                Return GetTranslation("Direction 1")
            End Get
        End Property

        Public ReadOnly Property txtDirection2() As String
            Get
                Return GetTranslation("Direction 2")
            End Get
        End Property

        Public ReadOnly Property txtPrincipal() As String
            Get
                Return GetTranslation("Principal")
            End Get
        End Property
#End Region

#Region " SAP Data Help "
        ''' <summary>
        ''' Help topic opened from this form. It points to the shell forces and stresses topic.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Show_Forces_Stresses_Shells
            End Get
        End Property
#End Region

#Region " ZENLELIX.Spreadsheet.Help "
        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Show_Shell_Force_Stress_Plots
            End Get
        End Property
#End Region

#Region " Constructors "

        ''' <summary>
        ''' Both constructors run the base constructor first and then DoNewActions, so the Saved
        ''' values are applied after the base has set itself up.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            DoNewActions()
        End Sub
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()

        End Sub

#End Region


#Region " Protected Overridables "

        ''' <summary>
        ''' Returning True makes this form offer both envelope max and envelope min among the
        ''' multi-value choices.
        ''' </summary>
        Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
            Return True
        End Function

#End Region


#Region " Protected Overrides "

        ''' <summary>
        ''' These overrides give the base access to this class's own Shared values, since the Saved
        ''' fields are declared separately for each form class.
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
        ''' Asks through the callback whether the current display was produced by this form. The
        ''' property is assigned only on a change, so an unchanged state raises nothing from here.
        ''' </summary>
        Protected Overrides Sub CheckCurrentPWDataIsForForm()
            Dim bIsCurrentData As Boolean
            bIsCurrentData = CallBackDefinitions.IsCurrentDisplayConcreteShellDesignResults.Invoke()
            If bIsCurrentData <> Me._CurrentPWDataIsForForm Then
                Me.CurrentPWDataIsForForm = bIsCurrentData
            End If
        End Sub

        ''' <summary>
        ''' Applies the form. It validates the view if there is one, checks the step, and saves
        ''' every field to the Shared values. It then works out the step argument from the case type
        ''' and picks the contour bounds for the current units, then invokes the display callback.
        ''' After that step it re-checks whether the display now belongs to this form. Everything
        ''' past SaveSharedData reads the Saved values, not the fields.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

            Dim bDisplayName As Boolean
            Dim iMultiStepNumber As Integer
            Dim iStepType As Integer
            Dim iCaseNumber As Integer
            Dim bAutoContourType As Boolean
            Dim dUserContourMin As Double
            Dim dUserContourMax As Double

            ' With no view attached, validation is skipped and the apply goes ahead.
            If Me._View Is Nothing OrElse Me.ValidateView(Me._View) = True Then

                ' Runs before SaveSharedData, so any adjustment it makes to the step fields is
                ' what gets saved and used.
                Me.CheckStepNumber()

                Me.SaveSharedData()

                ' An empty or missing saved name stops the apply after saving. Nothing is
                ' displayed.
                If SavedSelectedCaseComboName IsNot Nothing AndAlso SavedSelectedCaseComboName <> "" Then
                    ' The display flag is True only for the phase angle steady state.
                    bDisplayName = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)
                    ' The default of 1 stays for envelope modes, for case types not listed, for
                    ' combos that are not multiStep, and when the name does not resolve.
                    iMultiStepNumber = 1
                    ' If the name does not resolve, the code below still runs and the callback is
                    ' invoked with step 1.
                    If CallBackDefinitions.GetCaseOrCombo.Invoke(SavedSelectedCaseComboName, iStepType, iCaseNumber) = True Then
                        If SavedMultiValueType = eMultiValueType.Steps Then
                            If iCaseNumber = 0 Then
                                ' Display name is a case
                                Select Case SAPData.AnalysisCase(iStepType).casetype
                                    ' Case types that are stepped by number use the saved step
                                    ' number directly.
                                    Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Linear, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearStatic, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_EnergyCalculation, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Staged, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearGeneral, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearGMRS, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Watcher
                                        iMultiStepNumber = SavedStepNumber
                                    ' Modal and cable cases use the saved mode number instead.
                                    Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Modal, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_CABLE

                                        iMultiStepNumber = SavedModeNumber
                                    ' For these types the saved time step value is converted to a
                                    ' step number. The arguments are the two values GetCaseOrCombo
                                    ' returned, in the same order ResetFormToCurrentWindowSettings
                                    ' passes them to ConvertCaseStepNumberToX.
                                    Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStaticMod, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Buckling, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_StaticLinMod, _
                                        CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStatic

                                        iMultiStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(iCaseNumber, iStepType, SavedTimeStep)
                                    ' Response spectrum cases convert the saved frequency, and PSD
                                    ' random vibration cases convert the saved RMS value.
                                    Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Response_Spectrum
                                        iMultiStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(iCaseNumber, iStepType, SavedFrequency)
                                    Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_PSDRandomVibration
                                        iMultiStepNumber = CallBackDefinitions.ConvertCaseXToStepNumber.Invoke(iCaseNumber, iStepType, SavedRMS)
                                    Case Else
                                        ' Do Nothing
                                End Select
                            Else
                                ' Display name is a combo
                                If SAPData.Combo(iStepType).multiStep Then
                                    iMultiStepNumber = SavedStepNumber
                                End If
                            End If
                        End If
                        ' Recomputed here so the units match the component that was just saved.
                        ' Both the fallback and the choice of bounds below depend on it.
                        Me.SetContourUnitsType()
                        ' A User range with both saved bounds at 0.0 falls back to Auto. Example:
                        ' fc with min 0 and max 0 becomes Auto, while fc with min 0 and max 50
                        ' stays User. The switch goes through the ContourRangeType setter so the
                        ' radio buttons update.
                        If Me._ContourRangeType = eContourRangeType.User Then
                            Select Case Me.m_ContourUnitsType
                                Case eContourUnitsType.Stress
                                    If SavedContourMinStress = 0.0 AndAlso SavedContourMaxStress = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.FOverL
                                    If SavedContourMinFOverL = 0.0 AndAlso SavedContourMaxFOverL = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.RebarAreasOverL
                                    If SavedContourMinRebarAreasOverL = 0.0 AndAlso SavedContourMaxRebarAreasOverL = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.RebarAreasOverLOverL
                                    If SavedContourMinRebarAreasOverLOverL = 0.0 AndAlso SavedContourMaxRebarAreasOverLOverL = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.Length
                                    If SavedContourMinLength = 0.0 AndAlso SavedContourMaxLength = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.StressRatio
                                    If SavedContourMinStressRatio = 0.0 AndAlso SavedContourMaxStressRatio = 0.0 Then
                                        Me.ContourRangeType = eContourRangeType.Auto
                                    End If
                            End Select

                            ' SaveSharedData already stored User, so the saved range type has to
                            ' be written again after a fallback.
                            SavedContourRangeType = Me._ContourRangeType
                        End If
                        ' The bounds are still chosen when the range is Auto. The callback
                        ' receives them, but the auto flag tells it to ignore them.
                        bAutoContourType = Me._ContourRangeType = eContourRangeType.Auto
                        dUserContourMin = 0.0
                        dUserContourMax = 0.0

                        Select Case Me.m_ContourUnitsType
                            Case eContourUnitsType.Stress
                                dUserContourMin = SavedContourMinStress
                                dUserContourMax = SavedContourMaxStress
                            Case eContourUnitsType.FOverL
                                dUserContourMin = SavedContourMinFOverL
                                dUserContourMax = SavedContourMaxFOverL
                            Case eContourUnitsType.RebarAreasOverL
                                dUserContourMin = SavedContourMinRebarAreasOverL
                                dUserContourMax = SavedContourMaxRebarAreasOverL
                            Case eContourUnitsType.RebarAreasOverLOverL
                                dUserContourMin = SavedContourMinRebarAreasOverLOverL
                                dUserContourMax = SavedContourMaxRebarAreasOverLOverL
                            Case eContourUnitsType.Length
                                dUserContourMin = SavedContourMinLength
                                dUserContourMax = SavedContourMaxLength
                            Case eContourUnitsType.StressRatio
                                dUserContourMin = SavedContourMinStressRatio
                                dUserContourMax = SavedContourMaxStressRatio
                        End Select

                        ' The arguments must follow the callback's signature.
                        ' GetCurrentDisplayConcreteShellDesignResults returns the same fields in
                        ' the same order, which is what lets ResetFormToCurrentWindowSettings map
                        ' them back.
                        CallBackDefinitions.DisplayConcreteShellDesignResults.Invoke(SavedSelectedCaseComboName, bDisplayName, _
                                SavedPhaseAngle, SavedMultiValueType, _
                                iMultiStepNumber, bAutoContourType, dUserContourMin, dUserContourMax, SavedAveraging, SavedShowDeformedShape, SavedShowContinuousContours, _
                                SavedComponentConcreteDesign, SavedFace, SavedDirection)

                        ' Runs after the display call, so the form's CurrentPWDataIsForForm state
                        ' reflects the display it has just produced.
                        Me.CheckCurrentPWDataIsForForm()
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Copies every field into its Shared counterpart. The base step fields and every contour
        ''' cValueDouble are read through .Value, so each of them must be assigned before Apply
        ''' runs.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()

            SavedSelectedCaseComboName = Me._SelectedCaseComboName
            SavedSteadyStateType = Me._SteadyStateType
            SavedPhaseAngle = Me.PhaseAngle.Value
            SavedMultiValueType = Me.MultiValueType
            SavedStepNumber = Me._StepNumber.Value
            SavedModeNumber = Me._ModeNumber.Value
            SavedTimeStep = Me._TimeStep.Value
            SavedFrequency = Me._Frequency.Value
            SavedRMS = Me._RMS.Value
            SavedComponentConcreteDesign = Me._ComponentConcreteDesign
            SavedAveraging = Me._Averaging
            SavedFace = Me._Face
            SavedDirection = Me._Direction
            SavedContourRangeType = Me._ContourRangeType
            SavedContourMinStress = Me._ContourMinStress.Value
            SavedContourMaxStress = Me._ContourMaxStress.Value
            SavedContourMinFOverL = Me._ContourMinFOverL.Value
            SavedContourMaxFOverL = Me._ContourMaxFOverL.Value
            SavedContourMinRebarAreasOverL = Me._ContourMinRebarAreasOverL.Value
            SavedContourMaxRebarAreasOverL = Me._ContourMaxRebarAreasOverL.Value
            SavedContourMinRebarAreasOverLOverL = Me._ContourMinRebarAreasOverLOverL.Value
            SavedContourMaxRebarAreasOverLOverL = Me._ContourMaxRebarAreasOverLOverL.Value
            SavedContourMinLength = Me._ContourMinLength.Value
            SavedContourMaxLength = Me._ContourMaxLength.Value
            SavedContourMinStressRatio = Me._ContourMinStressRatio.Value
            SavedContourMaxStressRatio = Me._ContourMaxStressRatio.Value
            SavedShowDeformedShape = Me._ShowDeformedShape
            SavedShowContinuousContours = Me._ShowContinuousContours
        End Sub

        ''' <summary>
        ''' Refreshes the Apply button. The command's CanExecute is raised, then the property is
        ''' re-notified by its literal name, which must match the property.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            Me.ApplyCommand.RaiseCanExecuteChanged()
            Me.OnPropertyChanged("ApplyCommand")
        End Sub

        ''' <summary>
        ''' Same pattern as UpdateApply, for the OK button.
        ''' </summary>
        Protected Overrides Sub UpdateOK()
            Me.OKCommand.RaiseCanExecuteChanged()
            Me.OnPropertyChanged("OKCommand")
        End Sub

        ''' <summary>
        ''' After a units change, every unit-bearing value is first notified so bound text is read
        ''' again. Each Value is then written back to itself so that validation runs on it again.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            'Force Reevaluation after units change
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.PhaseAngle))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.TimeStep))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Frequency))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStress))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStress))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinFOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxFOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverLOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverLOverL))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinLength))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxLength))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStressRatio))
            Me.OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStressRatio))
            Me.PhaseAngle.Value = Me.PhaseAngle.Value 'need to force reevaluation on validation
            Me.TimeStep.Value = Me.TimeStep.Value 'need to force reevaluation on validation
            Me.Frequency.Value = Me.Frequency.Value 'need to force reevaluation on validation
            Me.ContourMinStress.Value = Me.ContourMinStress.Value 'need to force reevaluation on validation
            Me.ContourMaxStress.Value = Me.ContourMaxStress.Value 'need to force reevaluation on validation
            Me.ContourMinFOverL.Value = Me.ContourMinFOverL.Value 'need to force reevaluation on validation
            Me.ContourMaxFOverL.Value = Me.ContourMaxFOverL.Value 'need to force reevaluation on validation
            Me.ContourMinRebarAreasOverL.Value = Me.ContourMinRebarAreasOverL.Value 'need to force reevaluation on validation
            Me.ContourMaxRebarAreasOverL.Value = Me.ContourMaxRebarAreasOverL.Value 'need to force reevaluation on validation
            Me.ContourMinRebarAreasOverLOverL.Value = Me.ContourMinRebarAreasOverLOverL.Value 'need to force reevaluation on validation
            Me.ContourMaxRebarAreasOverLOverL.Value = Me.ContourMaxRebarAreasOverLOverL.Value 'need to force reevaluation on validation
            Me.ContourMinLength.Value = Me.ContourMinLength.Value 'need to force reevaluation on validation
            Me.ContourMaxLength.Value = Me.ContourMaxLength.Value 'need to force reevaluation on validation
            Me.ContourMinStressRatio.Value = Me.ContourMinStressRatio.Value 'need to force reevaluation on validation
            Me.ContourMaxStressRatio.Value = Me.ContourMaxStressRatio.Value 'need to force reevaluation on validation

        End Sub

#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Handler for the shared AreaSectionsChanged event, attached in DoNewActions. It rescans
        ''' the sections whenever the event fires while this form is registered.
        ''' </summary>
        Protected Sub PropertiesChanged()
            ' The design sections have changed
            UpdateAreaSectionFlags()
        End Sub
        ''' <summary>
        ''' Refreshes the area object, shell section and material arrays in SAPData through
        ''' callbacks, then derives the three flags from them. Each flag is cleared first and can
        ''' only turn True during the scan. With no area objects, all three stay False and
        ''' EnableForm goes False. Example: one live object whose live section has SType 7 sets
        ''' ShellSectionsExist and ShellLayersExist but not ConcreteShellObjectsExist.
        ''' </summary>
        Private Sub UpdateAreaSectionFlags()
            CallBackDefinitions.GetAreaObjects.Invoke(SAPData.NumberAreaObjects, SAPData.AreaObjects)
            CallBackDefinitions.GetShellSections.Invoke(SAPData.NumberShellSections, SAPData.ShellSection)
            CallBackDefinitions.GetMaterials.Invoke(SAPData.NumberMaterials, SAPData.Material)
            m_ShellSectionsExist = False
            m_ShellLayersExist = False
            m_ConcreteShellObjectsExist = False
            ' The arrays are indexed from 1 to the count the callback returned, inclusive.
            For i As Integer = 1 To SAPData.NumberAreaObjects
                If SAPData.AreaObjects(i).alive Then
                    Dim iSectionIndex As Integer = SAPData.AreaObjects(i).prop
                    ' Only live area objects whose section is live and has ElementType 0 are
                    ' counted.
                    If (SAPData.ShellSection(iSectionIndex).alive) And (SAPData.ShellSection(iSectionIndex).ElementType = 0) Then
                        m_ShellSectionsExist = True
                        If SAPData.ShellSection(iSectionIndex).SType = 7 Then
                            m_ShellLayersExist = True
                        End If
                        ' Sections with SType 7 are never counted as concrete shell objects,
                        ' whatever their material. Other sections count when their material's
                        ' mtype is 2.
                        If (SAPData.ShellSection(iSectionIndex).SType <> 7) AndAlso (SAPData.Material(SAPData.ShellSection(iSectionIndex).Mindex).mtype = 2) Then
                            m_ConcreteShellObjectsExist = True
                        End If

                    End If
                End If
            Next i
            ' Notifies the three flags, which change only here.
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShellSectionsExist))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShellLayersExist))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ConcreteShellObjectsExist))
        End Sub

        ''' <summary>
        ''' Opens group selection through the callback. Nothing in this form reads the result.
        ''' </summary>
        Private Sub SetAveragingGroups()
            CallBackDefinitions.SelectGroupNames.Invoke()
        End Sub

#End Region

#Region " Private Methods Reset Form "
        ''' <summary>
        ''' Resets the fields to the same defaults the Shared initializers hold. The fields are
        ''' written directly rather than through their setters, so the setter steps
        ''' SetDirectionOption and SetContourUnitsType do not run here, and the contour bound pairs
        ''' keep their values. OnPropertyChangedForReset then raises the notifications. The Shared
        ''' values are left unchanged until the next Apply.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            Dim oldValue As String = SavedSelectedCaseComboName

            ' The saved name is emptied only while the list is rebuilt, as the existing note says,
            ' and restored right after. The last applied name is therefore not lost by a reset.
            SavedSelectedCaseComboName = "" 'will clear combo list
            UpdateCaseComboNameList("")

            SavedSelectedCaseComboName = oldValue
            Me._SteadyStateType = eSteadyStateType.Magnitude
            Me._PhaseAngle.Value = 0.0#
            Me._MultiValueType = eMultiValueType.Steps
            Me._StepNumber.Value = 1
            Me._ModeNumber.Value = 1
            Me._TimeStep.Value = 0.0#
            Me._Frequency.Value = 0.0#
            Me._RMS.Value = 0.0#
            Me._ComponentConcreteDesign = eComponentConcreteDesign.N11
            Me._Averaging = eAveraging.AtAllJoints
            Me._Face = eFace.Top
            Me._Direction = eDirection.Direction1
            Me._ContourRangeType = eContourRangeType.Auto

            Me._ShowDeformedShape = False
            Me._ShowContinuousContours = False

            ' The section flags are rescanned because the model may have changed since the form
            ' opened.
            UpdateAreaSectionFlags()

            OnPropertyChangedForReset()

        End Sub

        ''' <summary>
        ''' The reset methods write fields directly, so this method re-notifies every property the
        ''' view may show, including the base's case, step and multi-value properties. Each
        ''' command's CanExecuteChanged is raised before its property is re-notified, so the binding
        ''' re-reads a command whose state is already current.
        ''' </summary>
        Private Sub OnPropertyChangedForReset()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SelectedCaseComboName))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.CaseComboNameList))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.CaseOrComboExists))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.NoCaseOrComboExists))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SelectedCaseComboName))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SteadyStateCaseSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SteadyStateMagnitudeSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SteadyStatePhaseAngleSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.CaseWithStepLabelSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.CaseWithStepLabelHasEnvelopesSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.CaseWithStepLabelHasStepsSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsMultivalued))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsEnvelopes))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsStepNumber))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsModeNumber))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsTimeStep))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsFrequency))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsRMS))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultiValueType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowStepNumberTextBox))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowModeNumberTextBox))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowTimeStepTextBox))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowFrequencyTextBox))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowRMSTextBox))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowUpDownButton))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.StepText))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.StepUnitsText))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.StepUnitsTextIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.GetOneStepLabel))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsNotModalCase))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.IsNotModalOrBucklingCase))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultivaluedGroupBoxEnabled))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultiValueTypeIsEnvelope))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultiValueTypeIsSteps))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultiValueTypeIsEnvelopeMax))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MultiValueTypeIsEnvelopeMin))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.StepIsEnabled))
            MoveUpCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MoveUpCommand))
            MoveDownCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.MoveDownCommand))

            ' Called after the case and step notifications, so it works on the selection as reset
            ' and not on stale state.
            SetMultiValueTypeWhenNewCaseComboSelected()

            ' Item properties

            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Averaging))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingNoneSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingAtAllJointsSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.AveragingOverObjectsAndGroupsSelected))
            SetAveragingGroupsCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.SetAveragingGroupsCommand))


            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ComponentConcreteDesign))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.FaceActive))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.DirectionActive))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Face))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.Direction))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourRangeTypeUserSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursStressVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursFOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursRebarAreasOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursRebarAreasOverLOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursLengthVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursStressRatioVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStress))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStress))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxFOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinFOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxRebarAreasOverLOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinRebarAreasOverLOverL))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxLength))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinLength))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMaxStressRatio))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ContourMinStressRatio))



            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowDeformedShape))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ShowContinuousContours))

            ' OK and Apply are refreshed last, after every other piece of state has been notified.
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.OKCommand))
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Loads the settings of the display currently on screen through the callback and maps them
        ''' back onto the form. Every step field is first reset to its default, and only the one
        ''' that matches the case type receives the returned step or its converted value. Several
        ''' locals share names with their enum types, so inside this method eAveraging, eFace and
        ''' the others refer to the locals.
        ''' </summary>
        Private Sub ResetFormToCurrentWindowSettings()
            Dim sSelectedCaseComboName As String = ""
            Dim bDisplayName As Boolean
            Dim dPhaseAngle As Double
            Dim eMultiValueType As eMultiValueType
            Dim iMultiStepNumber As Integer
            Dim bAutoContourType As Boolean
            Dim dUserContourMin As Double
            Dim dUserContourMax As Double
            Dim eAveraging As eAveraging
            Dim bShowDeformedShape As Boolean
            Dim bShowContinuousContours As Boolean
            Dim eComponentConcreteDesign As eComponentConcreteDesign
            Dim eFace As eFace
            Dim eDirection As eDirection

            Dim iCaseID As Integer
            Dim iStepNumber As Integer

            CallBackDefinitions.GetCurrentDisplayConcreteShellDesignResults.Invoke(sSelectedCaseComboName, bDisplayName, _
                                      dPhaseAngle, eMultiValueType, iMultiStepNumber, bAutoContourType, dUserContourMin, dUserContourMax, eAveraging, bShowDeformedShape, _
                                      bShowContinuousContours, eComponentConcreteDesign, eFace, eDirection)

            Me._SelectedCaseComboName = sSelectedCaseComboName
            Me._SteadyStateType = eSteadyStateType.Magnitude
            If bDisplayName Then
                Me._SteadyStateType = eSteadyStateType.PhaseAngle
            End If
            Me._PhaseAngle.Value = dPhaseAngle
            Me._MultiValueType = eMultiValueType
            Me._StepNumber.Value = 1
            Me._ModeNumber.Value = 1
            Me._TimeStep.Value = 0.0#
            Me._Frequency.Value = 0.0#
            Me._RMS.Value = 0.0#
            ' Example: for a response spectrum case with returned step 3, Frequency gets the
            ' converted value of step 3, while StepNumber stays 1 and TimeStep stays 0.0.
            If CallBackDefinitions.GetCaseOrCombo.Invoke(Me._SelectedCaseComboName, iCaseID, iStepNumber) = True Then
                If iStepNumber = 0 Then
                    ' Return the case data.
                    Select Case SAPData.AnalysisCase(iCaseID).casetype
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Linear, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearStatic, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_EnergyCalculation, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Staged, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearGeneral, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_LinearGMRS, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Watcher
                            Me._StepNumber.Value = iMultiStepNumber
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Modal, CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_CABLE
                            Me._ModeNumber.Value = iMultiStepNumber
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStaticMod, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Buckling, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_StaticLinMod, _
                            CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_NonLinearStatic
                            Me._TimeStep.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(iStepNumber, iCaseID, iMultiStepNumber)
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_Response_Spectrum
                            Me._Frequency.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(iStepNumber, iCaseID, iMultiStepNumber)
                        Case CSIMDIForm.cEnumerations.eLoadCaseType.eCaseType_PSDRandomVibration
                            Me._RMS.Value = CallBackDefinitions.ConvertCaseStepNumberToX.Invoke(iStepNumber, iCaseID, iMultiStepNumber)
                        Case Else
                            ' Do nothing
                    End Select

                Else
                    ' For a combo, the returned step is kept only when the combo is multiStep.
                    If SAPData.Combo(iCaseID).multiStep Then
                        Me._StepNumber.Value = iMultiStepNumber
                    End If
                End If
            End If
            ' The range type follows the returned auto flag directly. No zero-bounds fallback is
            ' applied here.
            If bAutoContourType Then
                Me._ContourRangeType = eContourRangeType.Auto
            Else
                Me._ContourRangeType = eContourRangeType.User
            End If
            Me._Averaging = eAveraging
            Me._ShowDeformedShape = bShowDeformedShape
            Me._ShowContinuousContours = bShowContinuousContours
            ' The component is written directly, so SetDirectionOption does not run and the
            ' returned direction is kept as it is. It must be set before SetContourUnitsType,
            ' which reads it.
            Me._ComponentConcreteDesign = eComponentConcreteDesign
            ' Face and Direction go through their setters and notify. The other fields are covered
            ' by OnPropertyChangedForReset.
            Me.Face = eFace
            Me.Direction = eDirection
            Me.SetContourUnitsType()
            ' The returned bounds go only into the pair matching the recomputed units. The other
            ' pairs keep their values.
            Select Case Me.m_ContourUnitsType
                Case eContourUnitsType.Stress
                    Me._ContourMinStress.Value = dUserContourMin
                    Me._ContourMaxStress.Value = dUserContourMax
                Case eContourUnitsType.FOverL
                    Me._ContourMinFOverL.Value = dUserContourMin
                    Me._ContourMaxFOverL.Value = dUserContourMax
                Case eContourUnitsType.RebarAreasOverL
                    Me._ContourMinRebarAreasOverL.Value = dUserContourMin
                    Me._ContourMaxRebarAreasOverL.Value = dUserContourMax
                Case eContourUnitsType.RebarAreasOverLOverL
                    Me._ContourMinRebarAreasOverLOverL.Value = dUserContourMin
                    Me._ContourMaxRebarAreasOverLOverL.Value = dUserContourMax
                Case eContourUnitsType.Length
                    Me._ContourMinLength.Value = dUserContourMin
                    Me._ContourMaxLength.Value = dUserContourMax
                Case eContourUnitsType.StressRatio
                    Me._ContourMinStressRatio.Value = dUserContourMin
                    Me._ContourMaxStressRatio.Value = dUserContourMax
                Case Else
            End Select

            OnPropertyChangedForReset()
        End Sub
#End Region

#Region " Properties that call OnPropertyChanged when set "

        ''' <summary>
        ''' Keeps Direction valid for the component. As and NDes move off Principal to Direction 1
        ''' and otherwise keep their direction. Vo/VRdc, Vo/VRdmax and Crack Nc/fc are set to
        ''' Principal. Asw/s and the remaining components are left alone. Assigning through the
        ''' Direction property notifies the view.
        ''' </summary>
        Private Sub SetDirectionOption()
            Select Case Me._ComponentConcreteDesign

                Case eComponentConcreteDesign.Ast, eComponentConcreteDesign.NDes
                    If Me.Direction = eDirection.Principal Then
                        Me.Direction = eDirection.Direction1
                    End If
                Case eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.CrackNcOverfc
                    Me.Direction = eDirection.Principal
                Case Else
                    'do nothing
            End Select
        End Sub
        ''' <summary>
        ''' Maps the component to the units its contour bounds use. Every eComponentConcreteDesign
        ''' member has a case, so Case Else is reached only by values outside the enum and leaves
        ''' the previous units. All six visibility flags are re-notified, because any one of them
        ''' may have changed.
        ''' </summary>
        Private Sub SetContourUnitsType()
            Select Case Me._ComponentConcreteDesign
                Case eComponentConcreteDesign.fc
                    Me.m_ContourUnitsType = eContourUnitsType.Stress
                Case eComponentConcreteDesign.N11, eComponentConcreteDesign.N22, eComponentConcreteDesign.N12, eComponentConcreteDesign.Nc, eComponentConcreteDesign.NDes
                    Me.m_ContourUnitsType = eContourUnitsType.FOverL
                Case eComponentConcreteDesign.Ast
                    Me.m_ContourUnitsType = eContourUnitsType.RebarAreasOverL
                Case eComponentConcreteDesign.LayerThickness
                    Me.m_ContourUnitsType = eContourUnitsType.Length
                Case eComponentConcreteDesign.VoOverVRdc, eComponentConcreteDesign.VoOverVRdmax, eComponentConcreteDesign.CrackPhi, eComponentConcreteDesign.CrackNcOverfc
                    Me.m_ContourUnitsType = eContourUnitsType.StressRatio
                Case eComponentConcreteDesign.AswOverS
                    Me.m_ContourUnitsType = eContourUnitsType.RebarAreasOverLOverL
                Case Else
                    'do nothing
            End Select
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursStressVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursFOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursRebarAreasOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursRebarAreasOverLOverLVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursLengthVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayConcreteShellDesignResultsViewModel) obj.UserContoursStressRatioVisible))
        End Sub
#End Region

    End Class

End Namespace
