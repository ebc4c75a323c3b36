' Backs a dialog that chooses how shell forces, stresses, strains or concrete design values are
' contoured, and sends that choice to the host through CallBackDefinitions.DisplayShellStresses.
' Each setting lives in a private field behind a bound property, and its setter raises change
' notifications for that property and for every visibility flag derived from it. Several setters
' also recompute the contour units type, which decides which pair of user contour limits applies.
' Shared Saved* fields receive every setting in SaveSharedData and seed each new instance in
' DoNewActions, so choices carry across openings of the dialog within one process. Layer choices
' form chains of lists (section, then layer, then thickness location, or layer-only name, then
' location), each rebuilt from SAPData. Apply saves the settings, works out a step number from the
' case type, falls back to automatic contours when both saved limits are zero, and issues the
' display call.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.Core.UI
Imports CSIMDIForm
Imports System.ComponentModel

Namespace SAP2000UI
''' <summary>
''' The case/combo selection, steady state, step, phase angle and OK/Apply command plumbing come
''' from ViewModelBaseDisplayWithCaseComboSelection. Fields used here but not declared here, such as
''' _SelectedCaseComboName, _StepNumber and _PhaseAngle, belong to that base.
''' </summary>
Public Class DisplayShellStressesViewModel
    Inherits ViewModelBaseDisplayWithCaseComboSelection

    ''' <summary>
    ''' Instance copies of the settings the dialog edits. Each is loaded from its Saved* counterpart
    ''' in DoNewActions and written back in SaveSharedData, and Apply then works from the saved
    ''' copies rather than from these fields.
    ''' </summary>
    Private _DisplayType As eDisplayType
    Private _ComponentResultantForce As eComponentResultantForce
    Private _ComponentStress As eComponentStress
    Private _ComponentStrain As eComponentStrain
    Private _ComponentConcreteDesign As eComponentConcreteDesign
    Private _ShowFMaxAndFMinAsArrows As Boolean
    Private _ShowSMaxAndSMinAsArrows As Boolean
    Private _ShowEMaxAndEMinAsArrows As Boolean
    Private _NormalizeStressesByMaterialStrength As Boolean
    Private _StressAveraging As eStressAveraging
    Private _OutputType As eOutputType
    Private _ShellLayerDisplayType As eShellLayerDisplayType
    Private _ContourRangeType As eContourRangeType
    ''' <summary>
    ''' Ten user contour limits, a minimum and a maximum for each of the five contour units types.
    ''' Only the pair picked by m_ContourUnitsType is sent by Apply or filled by
    ''' ResetFormToCurrentWindowSettings. DoNewActions does not seed them; SetTextBox hands each
    ''' one, together with its saved value, to SetTextBoxDouble.
    ''' </summary>
    Private _ContourMinStressOutput As cValueDouble
    Private _ContourMaxStressOutput As cValueDouble
    Private _ContourMinFOverL As cValueDouble
    Private _ContourMaxFOverL As cValueDouble
    Private _ContourMinMomentOverL As cValueDouble
    Private _ContourMaxMomentOverL As cValueDouble
    Private _ContourMinRebarAreasOverL As cValueDouble
    Private _ContourMaxRebarAreasOverL As cValueDouble
    Private _ContourMinStrain As cValueDouble
    Private _ContourMaxStrain As cValueDouble
    Private _ShowDeformedShape As Boolean
    Private _ShowContinuousContours As Boolean
    ''' <summary>
    ''' Backing lists for the layer choosers. Only the Update*List methods change them, and the
    ''' matching read-only properties hand out copies.
    ''' </summary>
    Private _LayerAreaSectionPropertyNameList As New List(Of String)
    Private _SelectedLayerAreaSectionPropertyName As String
    ''' <summary>
    ''' _LayerNameList holds the layers of the selected section, and _LayerThicknessLocationNameList
    ''' holds the location labels for the selected layer of that section.
    ''' </summary>
    Private _LayerNameList As New List(Of String)
    Private _SelectedLayerName As String
    Private _LayerThicknessLocationNameList As New List(Of String)
    Private _SelectedLayerThicknessLocationName As String
    ''' <summary>
    ''' The LayerOnly pair lists each distinct layer name across all qualifying sections, and the
    ''' locations for the chosen name. It serves the LayerNameOnly display type and does not depend
    ''' on the section chosen above.
    ''' </summary>
    Private _LayerOnlyNameList As New List(Of String)
    Private _SelectedLayerOnlyName As String
    Private _LayerOnlyThicknessLocationNameList As New List(Of String)
    Private _SelectedLayerOnlyThicknessLocationName As String
    ''' <summary>
    ''' Shared fields are common to every instance, so the last applied settings survive closing and
    ''' reopening the dialog. The case/combo, step and phase values are Protected, and the base
    ''' class reads them through the GetSaved* overrides further down.
    ''' </summary>
    Protected Shared SavedSelectedCaseComboName As String = ""
    Protected Shared SavedSteadyStateType As eSteadyStateType = eSteadyStateType.Magnitude
    Protected Shared SavedPhaseAngle As Double = 0
    Protected Shared SavedMultiValueType As eMultiValueType = eMultiValueType.Steps
    ''' <summary>
    ''' Step and mode numbers start at 1, while time step, frequency and RMS start at 0. Apply
    ''' chooses among these by the type of the selected case.
    ''' </summary>
    Protected Shared SavedStepNumber As Integer = 1
    Protected Shared SavedModeNumber As Integer = 1
    Protected Shared SavedTimeStep As Double = 0
    Protected Shared SavedFrequency As Double = 0
    Protected Shared SavedRMS As Double = 0
    ''' <summary>
    ''' The private shared defaults match what ResetFormToDefaultValues assigns, for example
    ''' ResultantForces with F11 and automatic contours.
    ''' </summary>
    Private Shared SavedDisplayType As eDisplayType = eDisplayType.ResultantForces
    Private Shared SavedComponentResultantForce As eComponentResultantForce = eComponentResultantForce.F11
    Private Shared SavedComponentStress As eComponentStress = eComponentStress.S11
    Private Shared SavedComponentStrain As eComponentStrain = eComponentStrain.E11
    Private Shared SavedComponentConcreteDesign As eComponentConcreteDesign = eComponentConcreteDesign.N11
    Private Shared SavedShowFMaxAndFMinAsArrows As Boolean = False
    Private Shared SavedShowSMaxAndSMinAsArrows As Boolean = False
    Private Shared SavedShowEMaxAndEMinAsArrows As Boolean = False
    Private Shared SavedNormalizeStressesByMaterialStrength As Boolean = False
    Private Shared SavedStressAveraging As eStressAveraging = eStressAveraging.AtAllJoints
    Private Shared SavedOutputType As eOutputType = eOutputType.VisibleFace
    Private Shared SavedShellLayerDisplayType As eShellLayerDisplayType = eShellLayerDisplayType.AreaSectionAndLayerName
    Private Shared SavedContourRangeType As eContourRangeType = eContourRangeType.Auto
    ''' <summary>
    ''' Saved contour limits start at 0. Under a User range, Apply treats a pair that is both 0 as
    ''' unset and switches to Auto.
    ''' </summary>
    Private Shared SavedContourMinStressOutput As Double = 0
    Private Shared SavedContourMaxStressOutput As Double = 0
    Private Shared SavedContourMinFOverL As Double = 0
    Private Shared SavedContourMaxFOverL As Double = 0
    Private Shared SavedContourMinMomentOverL As Double = 0
    Private Shared SavedContourMaxMomentOverL As Double = 0
    Private Shared SavedContourMinRebarAreasOverL As Double = 0
    Private Shared SavedContourMaxRebarAreasOverL As Double = 0
    Private Shared SavedContourMinStrain As Double = 0
    Private Shared SavedContourMaxStrain As Double = 0
    Private Shared SavedShowDeformedShape As Boolean = False
    Private Shared SavedShowContinuousContours As Boolean = False
    ''' <summary>
    ''' Saved layer names start empty. The list rebuilds never choose an empty saved name; in that
    ''' case they take the first entry instead.
    ''' </summary>
    Private Shared SavedSelectedLayerAreaSectionPropertyName As String = ""
    Private Shared SavedSelectedLayerName As String = ""
    Private Shared SavedSelectedLayerThicknessLocationName As String = ""
    Private Shared SavedSelectedLayerOnlyName As String = ""
    Private Shared SavedSelectedLayerOnlyThicknessLocationName As String = ""
    ''' <summary>
    ''' True while the constructor path fills the layer lists. During that time the Update*List
    ''' methods write backing fields directly, instead of calling setters that would cascade into
    ''' further list rebuilds and notifications.
    ''' </summary>
    Private _FormIsLoading As Boolean = True

    ''' <summary>
    ''' Presence flags that UpdateAreaSectionFlags recomputes from the area objects, shell sections
    ''' and materials held in SAPData.
    ''' </summary>
    Private m_ShellSectionsExist As Boolean
    Private m_ShellLayersExist As Boolean
    Private m_ConcreteShellObjectsExist As Boolean

    ''' <summary>
    ''' Selects which pair of user contour limits is used and which UserContours*Visible flag can be
    ''' True. Only SetContourUnitsType assigns it.
    ''' </summary>
    Public Enum eContourUnitsType
        <cDescription("StressOutput")> StressOutput = 1
        <cDescription("FOverL")> FOverL = 2
        <cDescription("MomentOverL")> MomentOverL = 3
        <cDescription("RebarAreasOverL")> RebarAreasOverL = 4
        <cDescription("Strain")> Strain = 5
    End Enum

    ''' <summary>
    ''' Starts as StressOutput. DoNewActions recomputes it once the saved display type and
    ''' components are loaded.
    ''' </summary>
    Private m_ContourUnitsType As eContourUnitsType = eContourUnitsType.StressOutput

    ''' <summary>
    ''' Parameterless construction passes eViewAction.NotSpecified to the base constructor. Both
    ''' constructors then run DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Restores the instance fields from the shared saved values, subscribes to area section
    ''' changes, and builds the section and layer-only lists while _FormIsLoading is set. It then
    ''' computes the contour units type before the base version runs. The flag is cleared only after
    ''' both list builds, so the selections chosen there go straight into the backing fields.
    ''' </summary>
    Protected Overrides Sub DoNewActions()
        _SelectedCaseComboName = SavedSelectedCaseComboName
        _SteadyStateType = SavedSteadyStateType
        _MultiValueType = SavedMultiValueType
        _DisplayType = SavedDisplayType
        _ComponentResultantForce = SavedComponentResultantForce
        _ComponentStress = SavedComponentStress
        _ComponentStrain = SavedComponentStrain
        _ComponentConcreteDesign = SavedComponentConcreteDesign
        _ShowFMaxAndFMinAsArrows = SavedShowFMaxAndFMinAsArrows
        _ShowSMaxAndSMinAsArrows = SavedShowSMaxAndSMinAsArrows
        _ShowEMaxAndEMinAsArrows = SavedShowEMaxAndEMinAsArrows
        _NormalizeStressesByMaterialStrength = SavedNormalizeStressesByMaterialStrength
        _StressAveraging = SavedStressAveraging
        _OutputType = SavedOutputType
        _ShellLayerDisplayType = SavedShellLayerDisplayType
        _ContourRangeType = SavedContourRangeType
        _ShowDeformedShape = SavedShowDeformedShape
        _ShowContinuousContours = SavedShowContinuousContours
        _SelectedLayerAreaSectionPropertyName = SavedSelectedLayerAreaSectionPropertyName
        _SelectedLayerName = SavedSelectedLayerName
        _SelectedLayerThicknessLocationName = SavedSelectedLayerThicknessLocationName
        _SelectedLayerOnlyName = SavedSelectedLayerOnlyName
        _SelectedLayerOnlyThicknessLocationName = SavedSelectedLayerOnlyThicknessLocationName
        ' Keeps the lists in step with edits to area sections. RemoveEventHandlers detaches this
        ' same handler.
        AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
        _FormIsLoading = True
        ' Flags come first, so ShellSectionsExist and the other presence flags are current when
        ' the lists are built from the same SAPData refresh.
        UpdateAreaSectionFlags()
        ' Building the section list also builds the layer and thickness location lists beneath it
        ' through UpdateLayerNameList. The layer-only chain is separate and needs its own call.
        UpdateLayerAreaSectionPropertyNameList()
        UpdateLayerOnlyNameList()
        _FormIsLoading = False
        ' Runs after loading, so the UserContours*Visible flags match the restored display type
        ' and components.
        SetContourUnitsType()
        MyBase.DoNewActions()
    End Sub

    ''' <summary>
    ''' Creates the view for this dialog from ViewEnum.DisplayShellStresses, with no extra argument.
    ''' </summary>
    Protected Overrides Sub CreateViewNow()
        CreateView(ViewEnum.DisplayShellStresses, Nothing)
    End Sub

    ''' <summary>
    ''' The display type controls which component lists, output type choices and output location
    ''' panels are shown. Every flag derived from _DisplayType is therefore re-announced, and the
    ''' contour units type is recomputed because it depends on the display type.
    ''' </summary>
    Public Property DisplayType() As eDisplayType
        Get
            Return _DisplayType
        End Get
        Set(ByVal value As eDisplayType)
            _DisplayType = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeResultantForcesSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeShellStressesSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeShellLayerStressesOrStrainsSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeConcreteDesignSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStressIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStrainIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStressOrStrainIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.OutputTypeIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationIncludingAreaSection))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationWithoutAreaSection))
            ' The normalization label switches between stress and strain wording with the display
            ' type, so its text has to be refreshed here.
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.txtNormalizeStressesByMaterialStrength))
            SetContourUnitsType()
        End Set
    End Property

    Public ReadOnly Property DisplayTypeResultantForcesSelected As Boolean
        Get
            Return _DisplayType = eDisplayType.ResultantForces
        End Get
    End Property

    Public ReadOnly Property DisplayTypeShellStressesSelected As Boolean
        Get
            Return _DisplayType = eDisplayType.ShellStresses
        End Get
    End Property

    ''' <summary>
    ''' True for either of the two layer display types; the two separate checks act like an OrElse.
    ''' </summary>
    Public ReadOnly Property DisplayTypeShellLayerStressesOrStrainsSelected As Boolean
        Get
            Dim Result As Boolean = False
            If _DisplayType = eDisplayType.ShellLayerStresses Then
                Result = True
            End If
            If _DisplayType = eDisplayType.ShellLayerStrains Then
                Result = True
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DisplayTypeConcreteDesignSelected As Boolean
        Get
            Return _DisplayType = eDisplayType.ConcreteDesign
        End Get
    End Property

    ''' <summary>
    ''' Stress components show for ShellStresses and ShellLayerStresses, and strain components for
    ''' the two strain types. ResultantForces and ConcreteDesign use their own component lists.
    ''' </summary>
    Public ReadOnly Property ComponentStressIsVisible As Boolean
        Get
            Return _DisplayType = eDisplayType.ShellStresses OrElse _DisplayType = eDisplayType.ShellLayerStresses
        End Get
    End Property

    Public ReadOnly Property ComponentStrainIsVisible As Boolean
        Get
            Return _DisplayType = eDisplayType.ShellStrains OrElse _DisplayType = eDisplayType.ShellLayerStrains
        End Get
    End Property

    Public ReadOnly Property ComponentStressOrStrainIsVisible As Boolean
        Get
            Return ComponentStressIsVisible OrElse ComponentStrainIsVisible
        End Get
    End Property

    ''' <summary>
    ''' The face or maximum/minimum output choice applies only to ShellStresses, ShellStrains and
    ''' ConcreteDesign. Layer displays use the output location choosers instead.
    ''' </summary>
    Public ReadOnly Property OutputTypeIsVisible As Boolean
        Get
            Return _DisplayType = eDisplayType.ShellStresses OrElse _DisplayType = eDisplayType.ShellStrains OrElse _DisplayType = eDisplayType.ConcreteDesign
        End Get
    End Property

    ''' <summary>
    ''' The component decides between FOverL and MomentOverL contour units, so the units type is
    ''' recomputed here. The two arrow visibility flags also read this component.
    ''' </summary>
    Public Property ComponentResultantForce() As eComponentResultantForce
        Get
            Return _ComponentResultantForce
        End Get
        Set(ByVal value As eComponentResultantForce)
            _ComponentResultantForce = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentResultantForce))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowFMaxAndFMinAsArrowsIsVisible))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowMMaxAndMMinAsArrowsIsVisible))
            SetContourUnitsType()
        End Set
    End Property

    ''' <summary>
    ''' Setting a stress component also sets the strain component to the member with the same
    ''' numeric value. For example, SMax (4) becomes EMax (4) and S13 (13) becomes G13 (13), so
    ''' switching between stress and strain displays keeps the same choice. Notifications for both
    ''' sides are raised. The units type is not recomputed, because for these displays it depends
    ''' only on the display type.
    ''' </summary>
    Public Property ComponentStress() As eComponentStress
        Get
            Return _ComponentStress
        End Get
        Set(ByVal value As eComponentStress)
            _ComponentStress = value
            _ComponentStrain = CType(value, eComponentStrain) 'the enum values are the same, we just need to set the corresponding value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStress))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrowsIsVisible))

            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStrain))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrowsIsVisible))
        End Set
    End Property

    ''' <summary>
    ''' Mirror of ComponentStress: the stress component follows the strain component by numeric
    ''' value, for example G12 (3) becomes S12 (3) and GMaxV (15) becomes SMaxV (15).
    ''' </summary>
    Public Property ComponentStrain() As eComponentStrain
        Get
            Return _ComponentStrain
        End Get
        Set(ByVal value As eComponentStrain)
            _ComponentStrain = value
            _ComponentStress = CType(value, eComponentStress) 'the enum values are the same, we just need to set the corresponding value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStrain))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrowsIsVisible))

            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStress))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrowsIsVisible))
        End Set
    End Property

    ''' <summary>
    ''' Concrete design components map to three contour units types (FOverL, RebarAreasOverL and
    ''' StressOutput), so every change recomputes the units type.
    ''' </summary>
    Public Property ComponentConcreteDesign() As eComponentConcreteDesign
        Get
            Return _ComponentConcreteDesign
        End Get
        Set(ByVal value As eComponentConcreteDesign)
            _ComponentConcreteDesign = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentConcreteDesign))
            SetContourUnitsType()
        End Set
    End Property

    ''' <summary>
    ''' Stored and announced only; its value travels to the host through the saved copy in Apply.
    ''' </summary>
    Public Property ShowFMaxAndFMinAsArrows As Boolean
        Get
            Return _ShowFMaxAndFMinAsArrows
        End Get
        Set(ByVal value As Boolean)
            _ShowFMaxAndFMinAsArrows = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowFMaxAndFMinAsArrows))
        End Set
    End Property

    ''' <summary>
    ''' The stress and strain arrow options act as one stored choice. Setting either one sets both
    ''' fields and announces both properties.
    ''' </summary>
    Public Property ShowSMaxAndSMinAsArrows As Boolean
        Get
            Return _ShowSMaxAndSMinAsArrows
        End Get
        Set(ByVal value As Boolean)
            _ShowSMaxAndSMinAsArrows = value
            _ShowEMaxAndEMinAsArrows = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrows))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrows))
        End Set
    End Property

    Public Property ShowEMaxAndEMinAsArrows As Boolean
        Get
            Return _ShowEMaxAndEMinAsArrows
        End Get
        Set(ByVal value As Boolean)
            _ShowEMaxAndEMinAsArrows = value
            _ShowSMaxAndSMinAsArrows = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrows))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrows))
        End Set
    End Property

    ''' <summary>
    ''' Arrow options apply only to the principal components. For example, this flag is True for
    ''' FMax or FMin and False for F11, and the MMax/MMin variant below reads the same
    ''' _ComponentResultantForce.
    ''' </summary>
    Public ReadOnly Property ShowFMaxAndFMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentResultantForce = eComponentResultantForce.FMax OrElse _ComponentResultantForce = eComponentResultantForce.FMin
        End Get
    End Property

    Public ReadOnly Property ShowMMaxAndMMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentResultantForce = eComponentResultantForce.MMax OrElse _ComponentResultantForce = eComponentResultantForce.MMin
        End Get
    End Property

    Public ReadOnly Property ShowSMaxAndSMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentStress = eComponentStress.SMax OrElse _ComponentStress = eComponentStress.SMin
        End Get
    End Property

    Public ReadOnly Property ShowEMaxAndEMinAsArrowsIsVisible As Boolean
        Get
            Return _ComponentStrain = eComponentStrain.EMax OrElse _ComponentStrain = eComponentStrain.EMin
        End Get
    End Property

    ''' <summary>
    ''' The label for this option changes with the display type, but the value itself is a single
    ''' flag shared by stress and strain displays.
    ''' </summary>
    Public Property NormalizeStressesByMaterialStrength As Boolean
        Get
            Return _NormalizeStressesByMaterialStrength
        End Get
        Set(ByVal value As Boolean)
            _NormalizeStressesByMaterialStrength = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.NormalizeStressesByMaterialStrength))
        End Set
    End Property

    ''' <summary>
    ''' Besides the three radio flags, the Set Groups command depends on this value. Its getter
    ''' builds a new command holding a snapshot of StressAveragingOverObjectsAndGroupsSelected, so
    ''' the command property change is raised to make the binding fetch a fresh instance. The
    ''' RaiseCanExecuteChanged call acts on a separate new instance from that same getter.
    ''' </summary>
    Public Property StressAveraging() As eStressAveraging
        Get
            Return _StressAveraging
        End Get
        Set(ByVal value As eStressAveraging)
            _StressAveraging = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveraging))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingNoneSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingAtAllJointsSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingOverObjectsAndGroupsSelected))
            SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SetStressAveragingGroupsCommand))
        End Set
    End Property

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

    Public Property OutputType() As eOutputType
        Get
            Return _OutputType
        End Get
        Set(ByVal value As eOutputType)
            _OutputType = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.OutputType))
        End Set
    End Property

    ''' <summary>
    ''' The output location panels depend on both this value and the display type, so they are
    ''' re-announced here as well as from DisplayType.
    ''' </summary>
    Public Property ShellLayerDisplayType() As eShellLayerDisplayType
        Get
            Return _ShellLayerDisplayType
        End Get
        Set(ByVal value As eShellLayerDisplayType)
            _ShellLayerDisplayType = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayTypeAreaSectionAndLayerNameSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayTypeLayerNameOnlySelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationIncludingAreaSection))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationWithoutAreaSection))
        End Set
    End Property

    Public ReadOnly Property ShellLayerDisplayTypeAreaSectionAndLayerNameSelected As Boolean
        Get
            Return _ShellLayerDisplayType = eShellLayerDisplayType.AreaSectionAndLayerName
        End Get
    End Property

    Public ReadOnly Property ShellLayerDisplayTypeLayerNameOnlySelected As Boolean
        Get
            Return _ShellLayerDisplayType = eShellLayerDisplayType.LayerNameOnly
        End Get
    End Property

    ''' <summary>
    ''' True only for a layer display grouped by section and layer name, for example
    ''' ShellLayerStrains with AreaSectionAndLayerName. The companion property below covers
    ''' LayerNameOnly in the same way.
    ''' </summary>
    Public ReadOnly Property ShowOutputLocationIncludingAreaSection As Boolean
        Get
            Dim Result As Boolean = False
            If _ShellLayerDisplayType = eShellLayerDisplayType.AreaSectionAndLayerName Then
                If _DisplayType = eDisplayType.ShellLayerStresses OrElse _DisplayType = eDisplayType.ShellLayerStrains Then
                    Result = True
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ShowOutputLocationWithoutAreaSection As Boolean
        Get
            Dim Result As Boolean = False
            If _ShellLayerDisplayType = eShellLayerDisplayType.LayerNameOnly Then
                If _DisplayType = eDisplayType.ShellLayerStresses OrElse _DisplayType = eDisplayType.ShellLayerStrains Then
                    Result = True
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Switching between Auto and User changes whether a limit pair is shown. SetContourUnitsType
    ''' is called here for its notifications of the five UserContours*Visible flags.
    ''' </summary>
    Public Property ContourRangeType() As eContourRangeType
        Get
            Return _ContourRangeType
        End Get
        Set(ByVal value As eContourRangeType)
            _ContourRangeType = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeType))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeTypeAutoSelected))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeTypeUserSelected))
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
    ''' At most one of these five flags is True at a time, since each one needs a User range and a
    ''' different value of m_ContourUnitsType.
    ''' </summary>
    Public ReadOnly Property UserContoursStressOutputVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.StressOutput
        End Get
    End Property

    Public ReadOnly Property UserContoursFOverLVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.FOverL
        End Get
    End Property

    Public ReadOnly Property UserContoursMomentOverLVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.MomentOverL
        End Get
    End Property

    Public ReadOnly Property UserContoursRebarAreasOverLVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.RebarAreasOverL
        End Get
    End Property

    Public ReadOnly Property UserContoursStrainVisible As Boolean
        Get
            Return _ContourRangeType = eContourRangeType.User AndAlso m_ContourUnitsType = eContourUnitsType.Strain
        End Get
    End Property

    ''' <summary>
    ''' Each limit reads a display unit type, a text box unit converter and two validation rules
    ''' from its attributes, and both members of a pair carry the same unit type value. The
    ''' StressOutput pair serves shell stresses, layer stresses and the Sc concrete component.
    ''' </summary>
    <UnitType(CType(43, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMinStressOutput() As cValueDouble
        Get
            Return _ContourMinStressOutput
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMinStressOutput = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStressOutput))
        End Set
    End Property

    <UnitType(CType(43, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMaxStressOutput() As cValueDouble
        Get
            Return _ContourMaxStressOutput
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMaxStressOutput = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStressOutput))
        End Set
    End Property

    ''' <summary>
    ''' The FOverL pair serves the resultant F and V components and the concrete N and Fc
    ''' components.
    ''' </summary>
    <UnitType(CType(33, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMinFOverL() As cValueDouble
        Get
            Return _ContourMinFOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMinFOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinFOverL))
        End Set
    End Property

    <UnitType(CType(33, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMaxFOverL() As cValueDouble
        Get
            Return _ContourMaxFOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMaxFOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxFOverL))
        End Set
    End Property

    ''' <summary>
    ''' The MomentOverL pair serves the resultant M11, M22, M12, MMax and MMin components.
    ''' </summary>
    <UnitType(CType(36, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMinMomentOverL() As cValueDouble
        Get
            Return _ContourMinMomentOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMinMomentOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinMomentOverL))
        End Set
    End Property

    <UnitType(CType(36, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMaxMomentOverL() As cValueDouble
        Get
            Return _ContourMaxMomentOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMaxMomentOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxMomentOverL))
        End Set
    End Property

    ''' <summary>
    ''' The RebarAreasOverL pair serves only the ASt1 and ASt2 concrete components.
    ''' </summary>
    <UnitType(CType(18, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMinRebarAreasOverL() As cValueDouble
        Get
            Return _ContourMinRebarAreasOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMinRebarAreasOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinRebarAreasOverL))
        End Set
    End Property

    <UnitType(CType(18, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMaxRebarAreasOverL() As cValueDouble
        Get
            Return _ContourMaxRebarAreasOverL
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMaxRebarAreasOverL = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxRebarAreasOverL))
        End Set
    End Property

    ''' <summary>
    ''' The Strain pair serves both the ShellStrains and ShellLayerStrains display types.
    ''' </summary>
    <UnitType(CType(44, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMinStrain() As cValueDouble
        Get
            Return _ContourMinStrain
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMinStrain = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStrain))
        End Set
    End Property

    <UnitType(CType(44, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property ContourMaxStrain() As cValueDouble
        Get
            Return _ContourMaxStrain
        End Get
        Set(ByVal value As cValueDouble)
            _ContourMaxStrain = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStrain))
        End Set
    End Property

    Public Property ShowDeformedShape As Boolean
        Get
            Return _ShowDeformedShape
        End Get
        Set(ByVal value As Boolean)
            _ShowDeformedShape = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowDeformedShape))
        End Set
    End Property

    Public Property ShowContinuousContours As Boolean
        Get
            Return _ShowContinuousContours
        End Get
        Set(ByVal value As Boolean)
            _ShowContinuousContours = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowContinuousContours))
        End Set
    End Property

    Public ReadOnly Property LayerAreaSectionPropertyNameList() As List(Of String)
        Get
            'this read only property is used to display the list of LayerAreaSectionPropertyNames, 
            'NOTE - this property doesn't set the _LayerAreaSectionPropertyNameList variable
            'that is done in the UpdateLayerAreaSectionPropertyNameList subroutine.
            Dim result As New List(Of String)
            ' Copying element by element gives the binding a new list object on each read, so
            ' raising the property change after a rebuild makes it show the new contents.
            For i As Integer = 0 To _LayerAreaSectionPropertyNameList.Count - 1
                result.Add(_LayerAreaSectionPropertyNameList(i))
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Choosing a section rebuilds the layer names for that section, which in turn picks a layer
    ''' and rebuilds its thickness locations. The layer list and layer selection are re-announced
    ''' afterwards. Assigning Nothing runs the same rebuild.
    ''' </summary>
    Public Property SelectedLayerAreaSectionPropertyName As String
        Get
            Return _SelectedLayerAreaSectionPropertyName
        End Get
        Set(ByVal value As String)
            _SelectedLayerAreaSectionPropertyName = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerAreaSectionPropertyName))
            UpdateLayerNameList()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.LayerNameList))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerName))
        End Set
    End Property

    Public ReadOnly Property LayerNameList As List(Of String)
        Get
            'this read only property is used to display the list of LayerNames, 
            'NOTE - this property doesn't set the _LayerNameList variable
            'that is done in the UpdateLayerNameList subroutine.
            Dim result As New List(Of String)
            For i As Integer = 0 To _LayerNameList.Count - 1
                result.Add(_LayerNameList(i))
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Choosing a layer rebuilds the thickness locations for the section and layer now selected,
    ''' then announces the new list and location.
    ''' </summary>
    Public Property SelectedLayerName As String
        Get
            Return _SelectedLayerName
        End Get
        Set(ByVal value As String)
            _SelectedLayerName = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerName))
            UpdateLayerThicknessLocationNameList()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.LayerThicknessLocationNameList))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerThicknessLocationName))
        End Set
    End Property

    Public ReadOnly Property LayerThicknessLocationNameList As List(Of String)
        Get
            'this read only property is used to display the list of LayerThicknessLocationNameList, 
            'NOTE - this property doesn't set the _LayerThicknessLocationNameList variable
            'that is done in the UpdateLayerThicknessLocationNameList subroutine.
            Dim result As New List(Of String)
            For i As Integer = 0 To _LayerThicknessLocationNameList.Count - 1
                result.Add(_LayerThicknessLocationNameList(i))
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A plain label string; changing it rebuilds nothing and only raises its own notification.
    ''' </summary>
    Public Property SelectedLayerThicknessLocationName As String
        Get
            Return _SelectedLayerThicknessLocationName
        End Get
        Set(ByVal value As String)
            _SelectedLayerThicknessLocationName = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerThicknessLocationName))
        End Set
    End Property

    Public ReadOnly Property LayerOnlyNameList() As List(Of String)
        Get
            'this read only property is used to display the list of LayerOnlyNames, 
            'NOTE - this property doesn't set the _LayerOnlyNameList variable
            'that is done in the UpdateLayerOnlyNameList subroutine.
            Dim result As New List(Of String)
            For i As Integer = 0 To _LayerOnlyNameList.Count - 1
                result.Add(_LayerOnlyNameList(i))
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Choosing a layer-only name rebuilds the location list from every section that contains a
    ''' layer with that name.
    ''' </summary>
    Public Property SelectedLayerOnlyName As String
        Get
            Return _SelectedLayerOnlyName
        End Get
        Set(ByVal value As String)
            _SelectedLayerOnlyName = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerOnlyName))
            UpdateLayerOnlyThicknessLocationNameList()
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.LayerOnlyThicknessLocationNameList))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerOnlyThicknessLocationName))
        End Set
    End Property

    Public ReadOnly Property LayerOnlyThicknessLocationNameList() As List(Of String)
        Get
            'this read only property is used to display the list of LayerOnlyThicknessLocationNameList, 
            'NOTE - this property doesn't set the _LayerOnlyThicknessLocationNameList variable
            'that is done in the UpdateLayerOnlyThicknessLocationNameList subroutine.
            Dim result As New List(Of String)
            For i As Integer = 0 To _LayerOnlyThicknessLocationNameList.Count - 1
                result.Add(_LayerOnlyThicknessLocationNameList(i))
            Next
            Return result
        End Get
    End Property

    Public Property SelectedLayerOnlyThicknessLocationName As String
        Get
            Return _SelectedLayerOnlyThicknessLocationName
        End Get
        Set(ByVal value As String)
            _SelectedLayerOnlyThicknessLocationName = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerOnlyThicknessLocationName))
        End Set
    End Property

    ''' <summary>
    ''' Read-only presence flags; UpdateAreaSectionFlags raises their notifications after
    ''' recomputing them.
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
    ''' A new command object is built on each read, capturing whether OverObjectsAndGroups is
    ''' selected at that moment. CanExecute returns that captured value, so the Set Groups action is
    ''' available only while that averaging mode is chosen.
    ''' </summary>
    Public ReadOnly Property SetStressAveragingGroupsCommand() As SetStressAveragingGroupsCommandDelegate
        Get
            Return New SetStressAveragingGroupsCommandDelegate(AddressOf SetStressAveragingGroups, _
                                                               StressAveragingOverObjectsAndGroupsSelected)
        End Get
    End Property

    ''' <summary>
    ''' A plain command with no CanExecute override in this class; the reset to defaults can be
    ''' requested at any time.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Uses a delegate whose CanExecute answers True in every state.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property

    ''' <summary>
    ''' Returned to the base as this view model's translation key. The txt* properties below pass
    ''' their English text to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayShellStresses"
        End Get
    End Property

#Region "Translation text properties"
    Public ReadOnly Property txtDisplayShellStresses() As String
        Get
            Return GetTranslation("Display Shell Stresses")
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

    Public ReadOnly Property txtStressAveraging() As String
        Get
            Return GetTranslation("Stress Averaging")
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

    Public ReadOnly Property txtComponentType() As String
        Get
            Return GetTranslation("Component Type")
        End Get
    End Property

    Public ReadOnly Property txtResultantForces() As String
        Get
            Return GetTranslation("Resultant Forces")
        End Get
    End Property

    Public ReadOnly Property txtShellStresses() As String
        Get
            Return GetTranslation("Shell Stresses")
        End Get
    End Property

    Public ReadOnly Property txtShellStrains() As String
        Get
            Return GetTranslation("Shell Strains")
        End Get
    End Property

    Public ReadOnly Property txtShellLayerStresses() As String
        Get
            Return GetTranslation("Shell Layer Stresses")
        End Get
    End Property

    Public ReadOnly Property txtShellLayerStrains() As String
        Get
            Return GetTranslation("Shell Layer Strains")
        End Get
    End Property

    Public ReadOnly Property txtConcreteDesign() As String
        Get
            Return GetTranslation("Concrete Design")
        End Get
    End Property

    ''' <summary>
    ''' The wording follows ComponentStrainIsVisible. For example, ShellLayerStrains gets the strain
    ''' text with Fy/E and f'c/E, while every display type without strain components gets the stress
    ''' text.
    ''' </summary>
    Public ReadOnly Property txtNormalizeStressesByMaterialStrength() As String
        Get
            If ComponentStrainIsVisible Then
                Return GetTranslation("Normalize Strains by Material Strength (Fy/E and f'c/E)")
            Else
                Return GetTranslation("Normalize Stresses by Material Strength (Fy and f'c)")
            End If
        End Get
    End Property

    Public ReadOnly Property txtOutputType() As String
        Get
            Return GetTranslation("Output Type")
        End Get
    End Property

    Public ReadOnly Property txtVisibleFace() As String
        Get
            Return GetTranslation("Visible Face")
        End Get
    End Property

    Public ReadOnly Property txtTopFace() As String
        Get
            Return GetTranslation("Top Face")
        End Get
    End Property

    Public ReadOnly Property txtBottomFace() As String
        Get
            Return GetTranslation("Bottom Face")
        End Get
    End Property

    Public ReadOnly Property txtMaximum() As String
        Get
            Return GetTranslation("Maximum")
        End Get
    End Property

    Public ReadOnly Property txtMinimum() As String
        Get
            Return GetTranslation("Minimum")
        End Get
    End Property

    Public ReadOnly Property txtAbsoluteMaximum() As String
        Get
            Return GetTranslation("Absolute Maximum")
        End Get
    End Property

    Public ReadOnly Property txtShellLayerStressDisplayType() As String
        Get
            Return GetTranslation("Shell Layer Stress Display Type")
        End Get
    End Property

    Public ReadOnly Property txtByShellSectionAndLayerName() As String
        Get
            Return GetTranslation("By Shell Section and Layer Name")
        End Get
    End Property

    Public ReadOnly Property txtByLayerNameOnly() As String
        Get
            Return GetTranslation("By Layer Name Only")
        End Get
    End Property

    Public ReadOnly Property txtOutputLocation() As String
        Get
            Return GetTranslation("Output Location")
        End Get
    End Property

    Public ReadOnly Property txtShellSectionProperty() As String
        Get
            Return GetTranslation("Shell Section Property")
        End Get
    End Property

    Public ReadOnly Property txtLayerName() As String
        Get
            Return GetTranslation("Layer Name")
        End Get
    End Property

    Public ReadOnly Property txtThicknessLocation() As String
        Get
            Return GetTranslation("Thickness Location")
        End Get
    End Property

    Public ReadOnly Property txtComponent() As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property

    ''' <summary>
    ''' Component labels pass each component's short name for translation, matching the cDescription
    ''' text on the enum members at the end of the class.
    ''' </summary>
    Public ReadOnly Property txtF11() As String
        Get
            Return GetTranslation("F11")
        End Get
    End Property

    Public ReadOnly Property txtF22() As String
        Get
            Return GetTranslation("F22")
        End Get
    End Property

    Public ReadOnly Property txtF12() As String
        Get
            Return GetTranslation("F12")
        End Get
    End Property

    Public ReadOnly Property txtFMax() As String
        Get
            Return GetTranslation("FMax")
        End Get
    End Property

    Public ReadOnly Property txtFMin() As String
        Get
            Return GetTranslation("FMin")
        End Get
    End Property

    Public ReadOnly Property txtFVM() As String
        Get
            Return GetTranslation("FVM")
        End Get
    End Property

    Public ReadOnly Property txtM11() As String
        Get
            Return GetTranslation("M11")
        End Get
    End Property

    Public ReadOnly Property txtM22() As String
        Get
            Return GetTranslation("M22")
        End Get
    End Property

    Public ReadOnly Property txtM12() As String
        Get
            Return GetTranslation("M12")
        End Get
    End Property

    Public ReadOnly Property txtMMax() As String
        Get
            Return GetTranslation("MMax")
        End Get
    End Property

    Public ReadOnly Property txtMMin() As String
        Get
            Return GetTranslation("MMin")
        End Get
    End Property

    Public ReadOnly Property txtV13() As String
        Get
            Return GetTranslation("V13")
        End Get
    End Property

    Public ReadOnly Property txtV23() As String
        Get
            Return GetTranslation("V23")
        End Get
    End Property

    Public ReadOnly Property txtVMax() As String
        Get
            Return GetTranslation("VMax")
        End Get
    End Property

    Public ReadOnly Property txtShowFMaxAndFMinAsArrows() As String
        Get
            Return GetTranslation("Show FMax and FMin as Arrows")
        End Get
    End Property

    Public ReadOnly Property txtShowMMaxAndMMinAsArrows() As String
        Get
            Return GetTranslation("Show MMax and MMin as Arrows")
        End Get
    End Property

    Public ReadOnly Property txtShowSMaxAndSMinAsArrows() As String
        Get
            Return GetTranslation("Show SMax and SMin as Arrows")
        End Get
    End Property

    Public ReadOnly Property txtShowEMaxAndEMinAsArrows() As String
        Get
            Return GetTranslation("Show EMax and EMin as Arrows")
        End Get
    End Property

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

    Public ReadOnly Property txtS12() As String
        Get
            Return GetTranslation("S12")
        End Get
    End Property

    Public ReadOnly Property txtSMax() As String
        Get
            Return GetTranslation("SMax")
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

    Public ReadOnly Property txtSMaxV() As String
        Get
            Return GetTranslation("SMaxV")
        End Get
    End Property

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

    Public ReadOnly Property txtG12() As String
        Get
            Return GetTranslation("G12")
        End Get
    End Property

    Public ReadOnly Property txtEMax() As String
        Get
            Return GetTranslation("EMax")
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

    Public ReadOnly Property txtGMaxV() As String
        Get
            Return GetTranslation("GMaxV")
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

    Public ReadOnly Property txtNMax() As String
        Get
            Return GetTranslation("NMax")
        End Get
    End Property

    Public ReadOnly Property txtNMin() As String
        Get
            Return GetTranslation("NMin")
        End Get
    End Property

    Public ReadOnly Property txtNDes1() As String
        Get
            Return GetTranslation("NDes1")
        End Get
    End Property

    Public ReadOnly Property txtNDes2() As String
        Get
            Return GetTranslation("NDes2")
        End Get
    End Property

    Public ReadOnly Property txtASt1() As String
        Get
            Return GetTranslation("ASt1")
        End Get
    End Property

    Public ReadOnly Property txtASt2() As String
        Get
            Return GetTranslation("ASt2")
        End Get
    End Property

    Public ReadOnly Property txtFc() As String
        Get
            Return GetTranslation("Fc")
        End Get
    End Property

    Public ReadOnly Property txtSc() As String
        Get
            Return GetTranslation("Sc")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Help topics this dialog reports, one for each help system enum the base asks about.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Show_Forces_Stresses_Shells
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Show_Shell_Force_Stress_Plots
        End Get
    End Property

    ''' <summary>
    ''' Answers True regardless of the selected case or combo.
    ''' </summary>
    Protected Overrides Function IncludesEnvelopeMaxAndEnvelopeMin() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' These overrides give the base class the values of this class's shared saved fields, which
    ''' base class code has no direct reference to.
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
    ''' Asks the host whether its current display is a shell stress display. CurrentPWDataIsForForm
    ''' is assigned only when the answer differs from the stored _CurrentPWDataIsForForm, so its
    ''' setter runs only on a change.
    ''' </summary>
    Protected Overrides Sub CheckCurrentPWDataIsForForm()
        Dim CurrentDisplayIsDisplayShellStresses As Boolean = CallBackDefinitions.IsCurrentDisplayShellStresses()

        If CurrentDisplayIsDisplayShellStresses <> _CurrentPWDataIsForForm Then
            CurrentPWDataIsForForm = CurrentDisplayIsDisplayShellStresses
        End If
    End Sub

    ''' <summary>
    ''' Runs only when there is no view or the view validates. Settings are saved before any test on
    ''' the case name, so the shared values are updated even when nothing is drawn. Drawing needs a
    ''' non-empty saved case/combo name that GetCaseOrCombo can resolve.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If Me._View Is Nothing OrElse MyBase.ValidateView(Me._View) Then
            Dim StepNumber As Integer
            Dim SteadyState As Boolean
            Dim Calc As Integer
            Dim Load As Integer
            Dim UseMaxContour As Boolean
            Dim MaxContour As Double
            Dim MinContour As Double

            ' Order matters here: SaveSharedData copies the values after CheckStepNumber has run,
            ' and everything below reads only the shared copies.
            CheckStepNumber()
            SaveSharedData()

            If Not SavedSelectedCaseComboName Is Nothing Then
                If SavedSelectedCaseComboName <> "" Then
                    ' Only a PhaseAngle steady state type is passed as True; Magnitude gives
                    ' False.
                    SteadyState = (SavedSteadyStateType = eSteadyStateType.PhaseAngle)
                    'first set default values
                    StepNumber = 1
                    ' GetCaseOrCombo fills Load with an index and Calc with a kind. A Calc of 0
                    ' takes the analysis case branch, and any other value takes the combo branch.
                    ' If the name cannot be resolved, no display call is made.
                    If CallBackDefinitions.GetCaseOrCombo(SavedSelectedCaseComboName, Load, Calc) Then
                        ' Only the Steps multi-value type picks a step. Envelopes, and any case
                        ' type not listed below, keep StepNumber at 1.
                        If SavedMultiValueType = eMultiValueType.Steps Then
                            If Calc = 0 Then
                                'provide step number for certain load cases
                                Select Case SAPData.AnalysisCase(Load).casetype
                                    ' These case types use the saved step number directly; for
                                    ' example, a staged construction case with saved step 5 sends
                                    ' 5.
                                    Case cEnumerations.eLoadCaseType.LinearStatic, _
                                        cEnumerations.eLoadCaseType.NLStatic, _
                                        cEnumerations.eLoadCaseType.Response_Spectrum, _
                                        cEnumerations.eLoadCaseType.Moving, _
                                        cEnumerations.eLoadCaseType.LinearMultiStepStatic, _
                                        cEnumerations.eLoadCaseType.StagedConstruction, _
                                        cEnumerations.eLoadCaseType.NLMultiStepStatic
                                        StepNumber = SavedStepNumber
                                    ' Modal and buckling cases send the saved mode number as the
                                    ' step, for example mode 3 sends 3.
                                    Case cEnumerations.eLoadCaseType.Modal, _
                                        cEnumerations.eLoadCaseType.Buckling
                                        StepNumber = SavedModeNumber
                                    ' History cases keep a saved time step value rather than a
                                    ' step index. ConvertCaseXToStepNumber turns that value into
                                    ' the step index for this case.
                                    Case cEnumerations.eLoadCaseType.LinearModHistory, _
                                        cEnumerations.eLoadCaseType.NLModHistory, _
                                        cEnumerations.eLoadCaseType.LinearDirectHistory, _
                                        cEnumerations.eLoadCaseType.NLDirectHistory
                                        StepNumber = _
                                            CallBackDefinitions.ConvertCaseXToStepNumber(Calc, Load, _
                                                                                         SavedTimeStep)
                                    ' Frequency response and random response cases convert their
                                    ' saved frequency or RMS value to a step index in the same
                                    ' way.
                                    Case cEnumerations.eLoadCaseType.Freq_Response
                                        StepNumber = _
                                            CallBackDefinitions.ConvertCaseXToStepNumber(Calc, Load, _
                                                                                         SavedFrequency)
                                    Case cEnumerations.eLoadCaseType.Random_Response
                                        StepNumber = _
                                            CallBackDefinitions.ConvertCaseXToStepNumber(Calc, Load, _
                                                                                         SavedRMS)
                                End Select
                            Else        'Combo
                                ' A combo uses the saved step number only when it is multi-step;
                                ' otherwise the step stays 1.
                                If SAPData.Combo(Load).multiStep Then
                                    StepNumber = SavedStepNumber
                                End If
                            End If
                        End If

                        ' Recomputed from the instance fields, which equal the saved values just
                        ' copied, so the limit pair chosen below matches what the form shows.
                        SetContourUnitsType()
                        ' The check runs only for a User range, since an Auto range ignores the
                        ' limits anyway.
                        If _ContourRangeType = eContourRangeType.User Then
                            'if the contour units type has changed to one with
                            'default values of 0 and 0, set the contour range type
                            'to automatic
                            Select Case m_ContourUnitsType
                                Case eContourUnitsType.StressOutput
                                    ' For example, a User range on a ShellStresses display with
                                    ' both saved stress limits at 0 falls back to Auto, while a
                                    ' minimum of -10 with a maximum of 0 stays User.
                                    If SavedContourMinStressOutput = 0 AndAlso
                                        SavedContourMaxStressOutput = 0 Then
                                        ' Set through the property so the radio buttons and the
                                        ' UserContours*Visible flags refresh on screen.
                                        ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.FOverL
                                    If SavedContourMinFOverL = 0 AndAlso
                                        SavedContourMaxFOverL = 0 Then
                                        ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.MomentOverL
                                    If SavedContourMinMomentOverL = 0 AndAlso
                                        SavedContourMaxMomentOverL = 0 Then
                                        ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.RebarAreasOverL
                                    If SavedContourMinRebarAreasOverL = 0 AndAlso
                                        SavedContourMaxRebarAreasOverL = 0 Then
                                        ContourRangeType = eContourRangeType.Auto
                                    End If
                                Case eContourUnitsType.Strain
                                    If SavedContourMinStrain = 0 AndAlso
                                        SavedContourMaxStrain = 0 Then
                                        ContourRangeType = eContourRangeType.Auto
                                    End If
                            End Select

                            ' The shared copy was taken before the fallback, so it is updated here
                            ' to keep the next opening of the dialog in line with what was drawn.
                            SavedContourRangeType = _ContourRangeType
                        End If

                        ' The host takes a flag rather than the range type: True means automatic
                        ' limits. The minimum and maximum are still passed for the current units
                        ' type.
                        UseMaxContour = (_ContourRangeType = eContourRangeType.Auto)

                        MinContour = 0
                        MaxContour = 0
                        ' Only the limit pair for the current units type is sent. The other four
                        ' pairs stay saved for when the units type changes back.
                        Select Case m_ContourUnitsType
                            Case eContourUnitsType.StressOutput
                                MinContour = SavedContourMinStressOutput
                                MaxContour = SavedContourMaxStressOutput
                            Case eContourUnitsType.FOverL
                                MinContour = SavedContourMinFOverL
                                MaxContour = SavedContourMaxFOverL
                            Case eContourUnitsType.MomentOverL
                                MinContour = SavedContourMinMomentOverL
                                MaxContour = SavedContourMaxMomentOverL
                            Case eContourUnitsType.RebarAreasOverL
                                MinContour = SavedContourMinRebarAreasOverL
                                MaxContour = SavedContourMaxRebarAreasOverL
                            Case eContourUnitsType.Strain
                                MinContour = SavedContourMinStrain
                                MaxContour = SavedContourMaxStrain
                        End Select

                        ' The display call receives the saved copies, not the instance fields, so
                        ' what is drawn matches what was just stored.
                        CallBackDefinitions.DisplayShellStresses(SavedSelectedCaseComboName, SteadyState, _
                                                                 SavedPhaseAngle, SavedMultiValueType, _
                                                                 StepNumber, _
                                                                 UseMaxContour, MinContour, MaxContour, _
                                                                 SavedStressAveraging, SavedShowDeformedShape, _
                                                                 SavedShowContinuousContours, _
                                                                 SavedDisplayType, SavedComponentResultantForce, _
                                                                 SavedComponentStress, SavedComponentStrain, _
                                                                 SavedComponentConcreteDesign, _
                                                                 SavedShowFMaxAndFMinAsArrows, _
                                                                 SavedShowSMaxAndSMinAsArrows, _
                                                                 SavedShowEMaxAndEMinAsArrows, _
                                                                 SavedNormalizeStressesByMaterialStrength, _
                                                                 SavedOutputType, _
                                                                 SavedShellLayerDisplayType, _
                                                                 SavedSelectedLayerAreaSectionPropertyName, _
                                                                 SavedSelectedLayerName, _
                                                                 SavedSelectedLayerThicknessLocationName, _
                                                                 SavedSelectedLayerOnlyName, _
                                                                 SavedSelectedLayerOnlyThicknessLocationName)
                        ' After drawing, the host is asked again whether its current display is
                        ' this one.
                        CheckCurrentPWDataIsForForm()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every instance setting into the shared fields. The cValueDouble fields contribute
    ''' their Value, so each of the ten contour limit objects and the base step objects must be set
    ''' before this runs.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCaseComboName = _SelectedCaseComboName
        SavedSteadyStateType = _SteadyStateType
        ' PhaseAngle and MultiValueType are read through properties; the other step values come
        ' from the base backing fields.
        SavedPhaseAngle = PhaseAngle.Value
        SavedMultiValueType = MultiValueType
        SavedStepNumber = _StepNumber.Value
        SavedModeNumber = _ModeNumber.Value
        SavedTimeStep = _TimeStep.Value
        SavedFrequency = _Frequency.Value
        SavedRMS = _RMS.Value
        SavedDisplayType = _DisplayType
        SavedComponentResultantForce = _ComponentResultantForce
        SavedComponentStress = _ComponentStress
        SavedComponentStrain = _ComponentStrain
        SavedComponentConcreteDesign = _ComponentConcreteDesign
        SavedShowFMaxAndFMinAsArrows = _ShowFMaxAndFMinAsArrows
        SavedShowSMaxAndSMinAsArrows = _ShowSMaxAndSMinAsArrows
        SavedShowEMaxAndEMinAsArrows = _ShowEMaxAndEMinAsArrows
        SavedNormalizeStressesByMaterialStrength = _NormalizeStressesByMaterialStrength
        SavedStressAveraging = _StressAveraging
        SavedOutputType = _OutputType
        SavedShellLayerDisplayType = _ShellLayerDisplayType
        SavedContourRangeType = _ContourRangeType
        SavedContourMinStressOutput = _ContourMinStressOutput.Value
        SavedContourMaxStressOutput = _ContourMaxStressOutput.Value
        SavedContourMinFOverL = _ContourMinFOverL.Value
        SavedContourMaxFOverL = _ContourMaxFOverL.Value
        SavedContourMinMomentOverL = _ContourMinMomentOverL.Value
        SavedContourMaxMomentOverL = _ContourMaxMomentOverL.Value
        SavedContourMinRebarAreasOverL = _ContourMinRebarAreasOverL.Value
        SavedContourMaxRebarAreasOverL = _ContourMaxRebarAreasOverL.Value
        SavedContourMinStrain = _ContourMinStrain.Value
        SavedContourMaxStrain = _ContourMaxStrain.Value
        SavedShowDeformedShape = _ShowDeformedShape
        SavedShowContinuousContours = _ShowContinuousContours
        SavedSelectedLayerAreaSectionPropertyName = _SelectedLayerAreaSectionPropertyName
        SavedSelectedLayerName = _SelectedLayerName
        SavedSelectedLayerThicknessLocationName = _SelectedLayerThicknessLocationName
        SavedSelectedLayerOnlyName = _SelectedLayerOnlyName
        SavedSelectedLayerOnlyThicknessLocationName = _SelectedLayerOnlyThicknessLocationName
    End Sub

    ''' <summary>
    ''' Refreshes the Apply command's enabled state and announces the property so bindings query it
    ''' again. UpdateOK does the same for OK.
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
    ''' Re-announces the unit-bearing values so their text boxes redraw in the new units. It then
    ''' assigns each Value to itself, which runs the cValueDouble Value setter once more for every
    ''' listed field.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.PhaseAngle))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.TimeStep))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.Frequency))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStressOutput))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStressOutput))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinFOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxFOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinMomentOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxMomentOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinRebarAreasOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxRebarAreasOverL))

        PhaseAngle.Value = PhaseAngle.Value
        TimeStep.Value = TimeStep.Value
        Frequency.Value = Frequency.Value
        ContourMinStressOutput.Value = ContourMinStressOutput.Value
        ContourMaxStressOutput.Value = ContourMaxStressOutput.Value
        ContourMinFOverL.Value = ContourMinFOverL.Value
        ContourMaxFOverL.Value = ContourMaxFOverL.Value
        ContourMinMomentOverL.Value = ContourMinMomentOverL.Value
        ContourMaxMomentOverL.Value = ContourMaxMomentOverL.Value
        ContourMinRebarAreasOverL.Value = ContourMinRebarAreasOverL.Value
        ContourMaxRebarAreasOverL.Value = ContourMaxRebarAreasOverL.Value
    End Sub

    ''' <summary>
    ''' Handler for Events.AreaSectionsChanged. It refreshes the presence flags and rebuilds the
    ''' section list, passing the current section so it stays selected if it still exists. The
    ''' layer-only chain is not rebuilt here.
    ''' </summary>
    Protected Sub PropertiesChanged()
        UpdateAreaSectionFlags()
        UpdateLayerAreaSectionPropertyNameList(_SelectedLayerAreaSectionPropertyName)
    End Sub

    ''' <summary>
    ''' The callbacks are given SAPData's count and array for area objects, shell sections and
    ''' materials, and the alive area objects are then scanned. Indexing runs from 1 to the count,
    ''' as in every SAPData loop in this class.
    ''' </summary>
    Private Sub UpdateAreaSectionFlags()
        CallBackDefinitions.GetAreaObjects(SAPData.NumberAreaObjects, SAPData.AreaObjects)
        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)
        CallBackDefinitions.GetMaterials(SAPData.NumberMaterials, SAPData.Material)

        m_ShellSectionsExist = False
        m_ShellLayersExist = False
        m_ConcreteShellObjectsExist = False

        For AreaCount As Integer = 1 To SAPData.NumberAreaObjects
            If SAPData.AreaObjects(AreaCount).alive Then
                Dim PropX As Integer = SAPData.AreaObjects(AreaCount).prop
                ' An area object counts only if its section is alive and has ElementType 0. A
                ' section with SType 7 sets the layers flag. Any other SType sets the concrete
                ' flag when its material's mtype is 2, so a single object never sets both.
                If SAPData.ShellSection(PropX).alive And SAPData.ShellSection(PropX).ElementType = 0 Then
                    m_ShellSectionsExist = True
                    If SAPData.ShellSection(PropX).SType = 7 Then
                        m_ShellLayersExist = True
                    End If
                    If SAPData.ShellSection(PropX).SType <> 7 AndAlso
                       SAPData.Material(SAPData.ShellSection(PropX).Mindex).mtype = 2 Then
                        m_ConcreteShellObjectsExist = True
                    End If
                End If
            End If
        Next

        ' All three flags are announced after each scan, whether or not they changed.
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellSectionsExist))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayersExist))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ConcreteShellObjectsExist))
    End Sub

    ''' <summary>
    ''' Lists the names of alive sections with ElementType 0, type 0 or 1 and SType 7, in SAPData
    ''' order. The selection is desiredSelectedName if it is non-empty and listed, else the saved
    ''' shared name if listed, else the first entry. For example, list {A, B} with desired C and
    ''' saved B selects B.
    ''' </summary>
    Private Sub UpdateLayerAreaSectionPropertyNameList(Optional ByVal desiredSelectedName As String = "")
        _LayerAreaSectionPropertyNameList.Clear()

        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)
        For PropCount As Integer = 1 To SAPData.NumberShellSections
            If SAPData.ShellSection(PropCount).alive Then
                If SAPData.ShellSection(PropCount).ElementType = 0 Then
                    If SAPData.ShellSection(PropCount).type = 0 OrElse _
                        SAPData.ShellSection(PropCount).type = 1 Then
                        If SAPData.ShellSection(PropCount).SType = 7 Then
                            _LayerAreaSectionPropertyNameList.Add(SAPData.ShellSection(PropCount).name)
                        End If
                    End If
                End If
            End If
        Next

        If _LayerAreaSectionPropertyNameList.Count > 0 Then
            Dim NewSelectedName As String = ""
            If desiredSelectedName <> "" AndAlso _LayerAreaSectionPropertyNameList.Contains(desiredSelectedName) Then
                NewSelectedName = desiredSelectedName
            Else
                If SavedSelectedLayerAreaSectionPropertyName <> "" AndAlso _LayerAreaSectionPropertyNameList.Contains(SavedSelectedLayerAreaSectionPropertyName) Then
                    NewSelectedName = SavedSelectedLayerAreaSectionPropertyName
                End If
            End If
            If NewSelectedName <> "" Then
                ' During loading the backing field is written directly. Afterwards the setter
                ' runs, which also rebuilds the layer list and raises notifications.
                If _FormIsLoading Then
                    _SelectedLayerAreaSectionPropertyName = NewSelectedName
                Else
                    SelectedLayerAreaSectionPropertyName = NewSelectedName
                End If
            Else
                If _FormIsLoading Then
                    ' LayerAreaSectionPropertyNameList returns a copy, so its element 0 is the
                    ' first name just added.
                    _SelectedLayerAreaSectionPropertyName = LayerAreaSectionPropertyNameList(0)
                Else
                    SelectedLayerAreaSectionPropertyName = LayerAreaSectionPropertyNameList(0)
                End If
            End If

            ' Rebuilds the layer list again, now preferring the current layer name, so a layer
            ' with the same name in the new section stays selected.
            UpdateLayerNameList(_SelectedLayerName)
        Else
            ' With no qualifying section, the layer list is emptied and the selection set to
            ' Nothing through the setter. A ShellLayerStresses display is switched to
            ' ResultantForces; only that display type is checked.
            _LayerNameList.Clear()
            SelectedLayerAreaSectionPropertyName = Nothing

            If DisplayType = eDisplayType.ShellLayerStresses Then
                DisplayType = eDisplayType.ResultantForces
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the selected section by name and lists its layers in order 1 to NumberLayers, then
    ''' applies the same desired, saved, first-entry selection rule. Nothing is listed unless that
    ''' section's SType is 7.
    ''' </summary>
    Private Sub UpdateLayerNameList(Optional ByVal desiredSelectedName As String = "")
        _LayerNameList.Clear()

        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)
        ' GetIndex searches the NumberShellSections sections for the selected name, and its result
        ' indexes SAPData.ShellSection directly.
        Dim Prop As Integer = CallBackDefinitions.GetIndex("ShellSection", SAPData.NumberShellSections, _SelectedLayerAreaSectionPropertyName)
        If SAPData.ShellSection(Prop).SType = 7 Then
            For i As Integer = 1 To SAPData.ShellSection(Prop).NumberLayers
                _LayerNameList.Add(SAPData.ShellSection(Prop).Layer(i).name)
            Next

            If _LayerNameList.Count > 0 Then
                Dim NewSelectedName As String = ""
                If desiredSelectedName <> "" AndAlso _LayerNameList.Contains(desiredSelectedName) Then
                    NewSelectedName = desiredSelectedName
                Else
                    If SavedSelectedLayerName <> "" AndAlso _LayerNameList.Contains(SavedSelectedLayerName) Then
                        NewSelectedName = SavedSelectedLayerName
                    End If
                End If
                If NewSelectedName <> "" Then
                    If _FormIsLoading Then
                        _SelectedLayerName = NewSelectedName
                    Else
                        SelectedLayerName = NewSelectedName
                    End If
                Else
                    If _FormIsLoading Then
                        _SelectedLayerName = LayerNameList(0)
                    Else
                        SelectedLayerName = LayerNameList(0)
                    End If
                End If

                ' Rebuilds locations preferring the current location label, so the Mid entry, for
                ' example, stays chosen when the new layer also lists it.
                UpdateLayerThicknessLocationNameList(_SelectedLayerThicknessLocationName)
            Else
                _LayerThicknessLocationNameList.Clear()
                SelectedLayerName = Nothing

                If DisplayType = eDisplayType.ShellLayerStresses Then
                    DisplayType = eDisplayType.ResultantForces
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the thickness location labels for the selected layer of the selected section.
    ''' </summary>
    Private Sub UpdateLayerThicknessLocationNameList(Optional ByVal desiredSelectedName As String = "")
        _LayerThicknessLocationNameList.Clear()

        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)
        Dim AreaSectionIndex As Integer = CallBackDefinitions.GetIndex("ShellSection", SAPData.NumberShellSections, _SelectedLayerAreaSectionPropertyName)
        Dim LayerIndex As Integer = 1
        For lay As Integer = 1 To SAPData.ShellSection(AreaSectionIndex).NumberLayers
            ' The first layer whose name StrCompX accepts against the selected name is used; if
            ' none matches, LayerIndex stays 1.
            If StrCompX(SAPData.ShellSection(AreaSectionIndex).Layer(lay).name, _SelectedLayerName) Then
                LayerIndex = lay
                Exit For
            End If
        Next
        Dim Label As String = "" ' leading zero on first column
        Dim LayerIntegrationPointLocation As Double
        ' Labels run from top to bottom: Top, then integration points from the highest index down,
        ' then Bot, with a Mid entry between the two halves when the count is even. With 4 points
        ' the list is Top, IP4, IP3, Mid, IP2, IP1, Bot; with 3 points it is Top, IP3, IP2, IP1,
        ' Bot.
        _LayerThicknessLocationNameList.Add(" 1.0000" + "   Top")
        ' Integration point entries are added only for a positive section index; otherwise the
        ' list holds just Top and Bot.
        If AreaSectionIndex > 0 Then
            ' Zero counts as even. A layer with 0 points runs neither loop (0 down to 1 with Step
            ' -1 does nothing) and yields Top, Mid, Bot.
            If IsEven(SAPData.ShellSection(AreaSectionIndex).Layer(LayerIndex).NumIntegrationPts) Then
                ' Upper half: with 4 points the loop runs I = 4 down to CInt(4/2)+1 = 3.
                For I As Integer = SAPData.ShellSection(AreaSectionIndex).Layer(LayerIndex).NumIntegrationPts To _
                    CInt(SAPData.ShellSection(AreaSectionIndex).Layer(LayerIndex).NumIntegrationPts / 2) + 1 Step -1
                    LayerIntegrationPointLocation = _
                        CallBackDefinitions.GetShellLayerIntegrationPointLocation(AreaSectionIndex, LayerIndex, I)
                    ' Non-negative locations get a leading space so their text lines up with
                    ' negative values, which start with a minus sign.
                    If LayerIntegrationPointLocation >= 0 Then
                        Label = " " ' leading spaces if positive
                    Else
                        Label = ""
                    End If
                    _LayerThicknessLocationNameList.Add(Label + CallBackDefinitions.FloatTxt(LayerIntegrationPointLocation) + _
                                                       "   IP" + CStr(I))
                Next
                _LayerThicknessLocationNameList.Add(" 0.0000" + "   Mid")
                ' Lower half: with 4 points the loop runs I = 2 down to 1.
                For I As Integer = CInt(SAPData.ShellSection(AreaSectionIndex).Layer(LayerIndex).NumIntegrationPts / 2) To 1 Step -1
                    LayerIntegrationPointLocation = _
                        CallBackDefinitions.GetShellLayerIntegrationPointLocation(AreaSectionIndex, LayerIndex, I)
                    If LayerIntegrationPointLocation >= 0 Then
                        Label = " " ' leading spaces if positive
                    Else
                        Label = ""
                    End If
                    _LayerThicknessLocationNameList.Add(Label + CallBackDefinitions.FloatTxt(LayerIntegrationPointLocation) + _
                                                       "   IP" + CStr(I))
                Next
            Else
                ' An odd count has no Mid entry of its own; every point is listed from the highest
                ' index down.
                For I As Integer = SAPData.ShellSection(AreaSectionIndex).Layer(LayerIndex).NumIntegrationPts To 1 Step -1
                    LayerIntegrationPointLocation = _
                        CallBackDefinitions.GetShellLayerIntegrationPointLocation(AreaSectionIndex, LayerIndex, I)
                    If LayerIntegrationPointLocation >= 0 Then
                        Label = " " ' leading spaces if positive
                    Else
                        Label = ""
                    End If
                    _LayerThicknessLocationNameList.Add(Label + CallBackDefinitions.FloatTxt(LayerIntegrationPointLocation) + _
                                                       "   IP" + CStr(I))
                Next
            End If
        End If
        _LayerThicknessLocationNameList.Add("-1.0000" + "   Bot")

        ' Selection follows the same rule as the other lists and matches the full label text, so a
        ' saved label is kept only when both the location text and the IP number match.
        If _LayerThicknessLocationNameList.Count > 0 Then
            Dim NewSelectedName As String = ""
            If desiredSelectedName <> "" AndAlso _LayerThicknessLocationNameList.Contains(desiredSelectedName) Then
                NewSelectedName = desiredSelectedName
            Else
                If SavedSelectedLayerThicknessLocationName <> "" AndAlso _LayerThicknessLocationNameList.Contains(SavedSelectedLayerThicknessLocationName) Then
                    NewSelectedName = SavedSelectedLayerThicknessLocationName
                End If
            End If
            If NewSelectedName <> "" Then
                If _FormIsLoading Then
                    _SelectedLayerThicknessLocationName = NewSelectedName
                Else
                    SelectedLayerThicknessLocationName = NewSelectedName
                End If
            Else
                If _FormIsLoading Then
                    _SelectedLayerThicknessLocationName = LayerThicknessLocationNameList(0)
                Else
                    SelectedLayerThicknessLocationName = LayerThicknessLocationNameList(0)
                End If
            End If
        Else
            _LayerThicknessLocationNameList.Clear()
            SelectedLayerThicknessLocationName = Nothing

            If DisplayType = eDisplayType.ShellLayerStresses Then
                DisplayType = eDisplayType.ResultantForces
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects each distinct layer name across all qualifying sections, in order of first
    ''' appearance, using List.Contains, which compares names case-sensitively. For example,
    ''' sections with layers {L1, L2} and {L2, L3} give {L1, L2, L3}.
    ''' </summary>
    Private Sub UpdateLayerOnlyNameList(Optional ByVal desiredSelectedName As String = "")
        _LayerOnlyNameList.Clear()

        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)
        For PropCount As Integer = 1 To SAPData.NumberShellSections
            If SAPData.ShellSection(PropCount).alive Then
                If SAPData.ShellSection(PropCount).ElementType = 0 Then
                    If SAPData.ShellSection(PropCount).type = 0 OrElse _
                        SAPData.ShellSection(PropCount).type = 1 Then
                        If SAPData.ShellSection(PropCount).SType = 7 Then
                            For Layer As Integer = 1 To SAPData.ShellSection(PropCount).NumberLayers
                                If Not _LayerOnlyNameList.Contains(SAPData.ShellSection(PropCount).Layer(Layer).name) Then
                                    _LayerOnlyNameList.Add(SAPData.ShellSection(PropCount).Layer(Layer).name)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next

        If _LayerOnlyNameList.Count > 0 Then
            Dim NewSelectedName As String = ""
            If desiredSelectedName <> "" AndAlso _LayerOnlyNameList.Contains(desiredSelectedName) Then
                NewSelectedName = desiredSelectedName
            Else
                If SavedSelectedLayerOnlyName <> "" AndAlso _LayerOnlyNameList.Contains(SavedSelectedLayerOnlyName) Then
                    NewSelectedName = SavedSelectedLayerOnlyName
                End If
            End If
            If NewSelectedName <> "" Then
                If _FormIsLoading Then
                    _SelectedLayerOnlyName = NewSelectedName
                Else
                    SelectedLayerOnlyName = NewSelectedName
                End If
            Else
                If _FormIsLoading Then
                    _SelectedLayerOnlyName = LayerOnlyNameList(0)
                Else
                    SelectedLayerOnlyName = LayerOnlyNameList(0)
                End If
            End If

            ' Rebuilds the locations preferring the current layer-only location label.
            UpdateLayerOnlyThicknessLocationNameList(_SelectedLayerOnlyThicknessLocationName)
        Else
            _LayerOnlyThicknessLocationNameList.Clear()
            SelectedLayerOnlyName = Nothing

            If DisplayType = eDisplayType.ShellLayerStresses Then
                DisplayType = eDisplayType.ResultantForces
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds location labels for a layer name that may appear in many sections. The detailed list
    ''' needs every matching layer to share one integration point count. The first match supplies
    ''' that count and the section and layer indices (Temp, Other) used to read the locations.
    ''' </summary>
    Private Sub UpdateLayerOnlyThicknessLocationNameList(Optional ByVal desiredSelectedName As String = "")
        Dim Temp As Integer
        Dim Other As Integer

        _LayerOnlyThicknessLocationNameList.Clear()

        CallBackDefinitions.GetShellSections(SAPData.NumberShellSections, SAPData.ShellSection)

        Dim Found As Boolean = False
        Dim Good As Boolean = False
        Dim Label As String = ""
        Dim IntP As Integer = 0

        For SectionCount As Integer = 1 To SAPData.NumberShellSections
            If SAPData.ShellSection(SectionCount).alive AndAlso _
                SAPData.ShellSection(SectionCount).ElementType = 0 AndAlso _
                SAPData.ShellSection(SectionCount).SType = 7 Then
                If SAPData.ShellSection(SectionCount).type = 0 OrElse _
                    SAPData.ShellSection(SectionCount).type = 1 Then
                    For LayerCount As Integer = 1 To SAPData.ShellSection(SectionCount).NumberLayers
                        Label = SAPData.ShellSection(SectionCount).Layer(LayerCount).name
                        ' Matching here calls StrCompX with CompareMethod.Text and treats 0 as a
                        ' match, unlike the List.Contains test used when collecting the names.
                        If StrCompX(_SelectedLayerOnlyName, Label, CompareMethod.Text) = 0 Then
                            If Not Found Then
                                IntP = SAPData.ShellSection(SectionCount).Layer(LayerCount).NumIntegrationPts
                                Temp = SectionCount
                                Other = LayerCount
                                Found = True
                                Good = True
                            Else
                                ' A later match with a different count clears Good and leaves this
                                ' section's layer loop. Found stays True, so Good cannot become
                                ' True again. For example, counts 3 and 3 keep the detailed list,
                                ' but 3 and 5 do not.
                                If IntP <> SAPData.ShellSection(SectionCount).Layer(LayerCount).NumIntegrationPts Then
                                    Good = False
                                    Exit For 'can not do it
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next

        ' Uses the same label layout as UpdateLayerThicknessLocationNameList, with locations read
        ' from the first matching layer.
        If Good Then
            Dim L As String = "" ' leading zero on first column
            Dim E As Double

            _LayerOnlyThicknessLocationNameList.Add(" 1.0000" + "   Top")
            If IsEven(IntP) Then
                For I As Integer = IntP To CInt(IntP / 2) + 1 Step -1
                    E = CallBackDefinitions.GetShellLayerIntegrationPointLocation(Temp, Other, I)
                    If E >= 0 Then
                        L = " " ' leading spaces if positive
                    Else
                        L = ""
                    End If
                    _LayerOnlyThicknessLocationNameList.Add(L + CallBackDefinitions.FloatTxt(E) + "   IP" + CStr(I))
                Next
                _LayerOnlyThicknessLocationNameList.Add(" 0.0000" + "   Mid")
                For I As Integer = CInt(IntP / 2) To 1 Step -1
                    E = CallBackDefinitions.GetShellLayerIntegrationPointLocation(Temp, Other, I)
                    If E >= 0 Then
                        L = " " ' leading spaces if positive
                    Else
                        L = ""
                    End If
                    _LayerOnlyThicknessLocationNameList.Add(L + CallBackDefinitions.FloatTxt(E) + "   IP" + CStr(I))
                Next
            Else
                For I As Integer = IntP To 1 Step -1
                    E = CallBackDefinitions.GetShellLayerIntegrationPointLocation(Temp, Other, I)
                    If E >= 0 Then
                        L = " " ' leading spaces if positive
                    Else
                        L = ""
                    End If
                    _LayerOnlyThicknessLocationNameList.Add(L + CallBackDefinitions.FloatTxt(E) + "   IP" + CStr(I))
                Next
            End If
            _LayerOnlyThicknessLocationNameList.Add("-1.0000" + "   Bot")
        Else
            ' With no match, or with mixed counts, only Top, Mid and Bot are offered.
            _LayerOnlyThicknessLocationNameList.Add(" 1.0000" + "   Top")
            _LayerOnlyThicknessLocationNameList.Add(" 0.0000" + "   Mid")
            _LayerOnlyThicknessLocationNameList.Add("-1.0000" + "   Bot")
        End If

        ' Applies the same desired, saved, first-entry selection rule as the other lists.
        If _LayerOnlyThicknessLocationNameList.Count > 0 Then
            Dim NewSelectedName As String = ""
            If desiredSelectedName <> "" AndAlso _LayerOnlyThicknessLocationNameList.Contains(desiredSelectedName) Then
                NewSelectedName = desiredSelectedName
            Else
                If SavedSelectedLayerOnlyThicknessLocationName <> "" AndAlso _LayerOnlyThicknessLocationNameList.Contains(SavedSelectedLayerOnlyThicknessLocationName) Then
                    NewSelectedName = SavedSelectedLayerOnlyThicknessLocationName
                End If
            End If
            If NewSelectedName <> "" Then
                If _FormIsLoading Then
                    _SelectedLayerOnlyThicknessLocationName = NewSelectedName
                Else
                    SelectedLayerOnlyThicknessLocationName = NewSelectedName
                End If
            Else
                If _FormIsLoading Then
                    _SelectedLayerOnlyThicknessLocationName = LayerOnlyThicknessLocationNameList(0)
                Else
                    SelectedLayerOnlyThicknessLocationName = LayerOnlyThicknessLocationNameList(0)
                End If
            End If
        Else
            _LayerOnlyThicknessLocationNameList.Clear()
            SelectedLayerOnlyThicknessLocationName = Nothing

            If DisplayType = eDisplayType.ShellLayerStresses Then
                DisplayType = eDisplayType.ResultantForces
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands group selection to the host. It is reachable only while the command's captured
    ''' CanExecute value is True.
    ''' </summary>
    Private Sub SetStressAveragingGroups()
        CallBackDefinitions.SelectGroupNames()
    End Sub

    ''' <summary>
    ''' Resets every setting except the contour limits to the same defaults as the shared
    ''' initialisers. It writes backing fields directly and announces everything at the end through
    ''' OnPropertyChangedForReset.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        ' The saved case/combo name is blanked only while UpdateCaseComboNameList runs and then
        ' put back, so the reset leaves the shared value unchanged.
        Dim CurrentCaseComboName As String = SavedSelectedCaseComboName
        SavedSelectedCaseComboName = ""
        UpdateCaseComboNameList("")
        SavedSelectedCaseComboName = CurrentCaseComboName

        _SteadyStateType = eSteadyStateType.Magnitude
        _PhaseAngle.Value = 0

        _MultiValueType = eMultiValueType.Steps
        _StepNumber.Value = 1
        _ModeNumber.Value = 1

        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0

        _DisplayType = eDisplayType.ResultantForces
        _ComponentResultantForce = eComponentResultantForce.F11
        _ComponentStress = eComponentStress.S11
        _ComponentStrain = eComponentStrain.E11
        _ComponentConcreteDesign = eComponentConcreteDesign.N11
        _ShowFMaxAndFMinAsArrows = False
        _ShowSMaxAndSMinAsArrows = False
        _ShowEMaxAndEMinAsArrows = False
        _NormalizeStressesByMaterialStrength = False
        _StressAveraging = eStressAveraging.AtAllJoints
        _OutputType = eOutputType.VisibleFace
        _ShellLayerDisplayType = eShellLayerDisplayType.AreaSectionAndLayerName
        _ContourRangeType = eContourRangeType.Auto
        _ShowDeformedShape = False
        _ShowContinuousContours = False

        ' The lists are rebuilt with _FormIsLoading False, so selections go through the setters.
        ' With no desired name, each list falls back to its saved shared name when that name is
        ' still present, else to its first entry. Each shared name is captured before its rebuild
        ' and restored after it.
        UpdateAreaSectionFlags()

        Dim CurrentAreaSection As String = SavedSelectedLayerAreaSectionPropertyName
        UpdateLayerAreaSectionPropertyNameList()
        SavedSelectedLayerAreaSectionPropertyName = CurrentAreaSection

        Dim CurrentLayerName As String = SavedSelectedLayerName
        UpdateLayerNameList()
        SavedSelectedLayerName = CurrentLayerName

        Dim CurrentThicknessLocation As String = SavedSelectedLayerThicknessLocationName
        UpdateLayerThicknessLocationNameList()
        SavedSelectedLayerThicknessLocationName = CurrentThicknessLocation

        Dim CurrentLayerOnly As String = SavedSelectedLayerOnlyName
        UpdateLayerOnlyNameList()
        SavedSelectedLayerOnlyName = CurrentLayerOnly

        Dim CurrentLayerOnlyThicknessLocation As String = SavedSelectedLayerOnlyThicknessLocationName
        UpdateLayerOnlyThicknessLocationNameList()
        SavedSelectedLayerOnlyThicknessLocationName = CurrentLayerOnlyThicknessLocation

        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Raises change notifications for every bound property, base ones included, after fields were
    ''' written without setters. Command states are refreshed alongside.
    ''' </summary>
    Private Sub OnPropertyChangedForReset()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.CaseComboNameList))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.CaseOrComboExists))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.NoCaseOrComboExists))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ResetFormtoCurrentWindowSettingsIsEnabled))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedCaseComboName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SteadyStateCaseSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SteadyStateMagnitudeSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SteadyStatePhaseAngleSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.CaseWithStepLabelSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.CaseWithStepLabelHasEnvelopesSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.CaseWithStepLabelHasStepsSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsMultivalued))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsEnvelopes))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsStepNumber))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsModeNumber))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsTimeStep))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsFrequency))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsRMS))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultiValueType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowStepNumberTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowModeNumberTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowTimeStepTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowFrequencyTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowRMSTextBox))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowUpDownButton))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StepText))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StepUnitsText))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StepUnitsTextIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.GetOneStepLabel))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsNotModalCase))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.IsNotModalOrBucklingCase))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultivaluedGroupBoxEnabled))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultiValueTypeIsEnvelope))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultiValueTypeIsSteps))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultiValueTypeIsEnvelopeMax))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MultiValueTypeIsEnvelopeMin))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StepIsEnabled))
        MoveUpCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MoveUpCommand))
        MoveDownCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.MoveDownCommand))
        ' Runs after the case/combo and step notifications and before the display setting
        ' notifications.
        SetMultiValueTypeWhenNewCaseComboSelected()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeResultantForcesSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeShellStressesSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeShellLayerStressesOrStrainsSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.DisplayTypeConcreteDesignSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStressIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStrainIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStressOrStrainIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowFMaxAndFMinAsArrows))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrows))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrows))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.OutputTypeIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationIncludingAreaSection))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowOutputLocationWithoutAreaSection))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentResultantForce))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStress))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentStrain))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ComponentConcreteDesign))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowFMaxAndFMinAsArrowsIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowMMaxAndMMinAsArrowsIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowSMaxAndSMinAsArrowsIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowEMaxAndEMinAsArrowsIsVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.NormalizeStressesByMaterialStrength))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveraging))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingNoneSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingAtAllJointsSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StressAveragingOverObjectsAndGroupsSelected))
        SetStressAveragingGroupsCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SetStressAveragingGroupsCommand))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.OutputType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayTypeAreaSectionAndLayerNameSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShellLayerDisplayTypeLayerNameOnlySelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeType))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeTypeAutoSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourRangeTypeUserSelected))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursStressOutputVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursFOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursMomentOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursRebarAreasOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursStrainVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStressOutput))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStressOutput))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxFOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinFOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxMomentOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinMomentOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxRebarAreasOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinRebarAreasOverL))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowDeformedShape))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ShowContinuousContours))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerAreaSectionPropertyName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerThicknessLocationName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerOnlyName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.SelectedLayerOnlyThicknessLocationName))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.txtNormalizeStressesByMaterialStrength))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.OKCommand))
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Reads the settings of the current display from the host through ByRef arguments and loads
    ''' them into the form. The locals share names with properties, so Me.OutputType is needed below
    ''' to reach the property.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()
        Dim CaseComboName As String = ""
        Dim SteadyState As Boolean
        Dim PhaseAngle As Double
        Dim MultiValue As eMultiValueType
        Dim StepNumber As Integer
        Dim UseMaxContour As Boolean
        Dim MaxContour As Double
        Dim MinContour As Double
        Dim StressAveraging As eStressAveraging
        Dim ShowDeformedShape As Boolean
        Dim ShowContinuousContours As Boolean
        Dim DisplayType As eDisplayType
        Dim ComponentResultantForce As eComponentResultantForce
        Dim ComponentStress As eComponentStress
        Dim ComponentStrain As eComponentStrain
        Dim ComponentConcreteDesign As eComponentConcreteDesign
        Dim ShowFMaxAndFMinAsArrows As Boolean
        Dim ShowSMaxAndSMinAsArrows As Boolean
        Dim ShowEMaxAndEMinAsArrows As Boolean
        Dim NormalizeStressesByMaterialStrength As Boolean
        Dim OutputType As eOutputType
        Dim ShellLayerDisplayType As eShellLayerDisplayType
        Dim SelectedLayerAreaSectionPropertyName As String = ""
        Dim SelectedLayerName As String = ""
        Dim SelectedLayerThicknessLocationName As String = ""
        Dim SelectedLayerOnlyName As String = ""
        Dim SelectedLayerOnlyThicknessLocationName As String = ""

        CallBackDefinitions.GetCurrentDisplayShellStresses(CaseComboName, SteadyState, PhaseAngle, MultiValue, _
                                                           StepNumber, UseMaxContour, MinContour, MaxContour, _
                                                           StressAveraging, ShowDeformedShape, _
                                                           ShowContinuousContours, _
                                                           DisplayType, ComponentResultantForce, _
                                                           ComponentStress, ComponentStrain, _
                                                           ComponentConcreteDesign, _
                                                           ShowFMaxAndFMinAsArrows, _
                                                           ShowSMaxAndSMinAsArrows, _
                                                           ShowEMaxAndEMinAsArrows, _
                                                           NormalizeStressesByMaterialStrength, _
                                                           OutputType, ShellLayerDisplayType, _
                                                           SelectedLayerAreaSectionPropertyName, _
                                                           SelectedLayerName, _
                                                           SelectedLayerThicknessLocationName, _
                                                           SelectedLayerOnlyName, _
                                                           SelectedLayerOnlyThicknessLocationName)

        ' Written straight to the field; OnPropertyChangedForReset at the end announces it.
        _SelectedCaseComboName = CaseComboName

        _SteadyStateType = eSteadyStateType.Magnitude
        If SteadyState Then _SteadyStateType = eSteadyStateType.PhaseAngle
        _PhaseAngle.Value = PhaseAngle

        _MultiValueType = MultiValue
        ' All step fields are reset first, and only the one matching the case type is then filled,
        ' the inverse of Apply's mapping. For example, a modal case with step 3 sets ModeNumber to
        ' 3 and leaves StepNumber at 1.
        _StepNumber.Value = 1
        _ModeNumber.Value = 1
        _TimeStep.Value = 0
        _Frequency.Value = 0
        _RMS.Value = 0

        Dim caseX As Integer
        Dim calc As Integer
        If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) Then
            If calc = 0 Then
                Select Case SAPData.AnalysisCase(caseX).casetype
                    Case cEnumerations.eLoadCaseType.LinearStatic,
                        cEnumerations.eLoadCaseType.NLStatic,
                        cEnumerations.eLoadCaseType.Response_Spectrum,
                        cEnumerations.eLoadCaseType.Moving,
                        cEnumerations.eLoadCaseType.LinearMultiStepStatic,
                        cEnumerations.eLoadCaseType.StagedConstruction,
                        cEnumerations.eLoadCaseType.NLMultiStepStatic
                        _StepNumber.Value = StepNumber
                    Case cEnumerations.eLoadCaseType.Modal,
                        cEnumerations.eLoadCaseType.Buckling
                        _ModeNumber.Value = StepNumber
                    Case cEnumerations.eLoadCaseType.LinearModHistory,
                        cEnumerations.eLoadCaseType.NLModHistory,
                        cEnumerations.eLoadCaseType.LinearDirectHistory,
                        cEnumerations.eLoadCaseType.NLDirectHistory
                        ' ConvertCaseStepNumberToX turns the step index back into a time step,
                        ' frequency or RMS value for the case.
                        _TimeStep.Value = _
                            CallBackDefinitions.ConvertCaseStepNumberToX(calc, caseX, StepNumber)
                    Case cEnumerations.eLoadCaseType.Freq_Response
                        _Frequency.Value = _
                            CallBackDefinitions.ConvertCaseStepNumberToX(calc, caseX, StepNumber)
                    Case cEnumerations.eLoadCaseType.Random_Response
                        _RMS.Value = _
                            CallBackDefinitions.ConvertCaseStepNumberToX(calc, caseX, StepNumber)
                End Select
            Else    'combo
                If SAPData.Combo(caseX).multiStep Then
                    _StepNumber.Value = StepNumber
                End If
            End If
        End If

        ' The host reports automatic limits as UseMaxContour True, which maps to Auto; False maps
        ' to User.
        If UseMaxContour Then
            _ContourRangeType = eContourRangeType.Auto
        Else
            _ContourRangeType = eContourRangeType.User
        End If

        _StressAveraging = StressAveraging
        _ShowDeformedShape = ShowDeformedShape
        _ShowContinuousContours = ShowContinuousContours
        _DisplayType = DisplayType
        _ComponentResultantForce = ComponentResultantForce
        _ComponentStress = ComponentStress
        _ComponentStrain = ComponentStrain
        _ComponentConcreteDesign = ComponentConcreteDesign
        _ShowFMaxAndFMinAsArrows = ShowFMaxAndFMinAsArrows
        _ShowSMaxAndSMinAsArrows = ShowSMaxAndSMinAsArrows
        _ShowEMaxAndEMinAsArrows = ShowEMaxAndEMinAsArrows
        _NormalizeStressesByMaterialStrength = NormalizeStressesByMaterialStrength
        ' OutputType goes through its setter and raises its own notification; the other fields are
        ' written directly.
        Me.OutputType = OutputType
        _ShellLayerDisplayType = ShellLayerDisplayType

        ' Layer selections are taken as reported, without rebuilding the lists or checking the
        ' names against them.
        _SelectedLayerAreaSectionPropertyName = SelectedLayerAreaSectionPropertyName
        _SelectedLayerName = SelectedLayerName
        _SelectedLayerThicknessLocationName = SelectedLayerThicknessLocationName
        _SelectedLayerOnlyName = SelectedLayerOnlyName
        _SelectedLayerOnlyThicknessLocationName = SelectedLayerOnlyThicknessLocationName

        ' Must follow the display type and component assignments, because the units type picks
        ' which limit pair receives MinContour and MaxContour. For example, ConcreteDesign with
        ' ASt1 fills the RebarAreasOverL pair.
        SetContourUnitsType()
        Select Case m_ContourUnitsType
            Case eContourUnitsType.StressOutput
                _ContourMinStressOutput.Value = MinContour
                _ContourMaxStressOutput.Value = MaxContour
            Case eContourUnitsType.FOverL
                _ContourMinFOverL.Value = MinContour
                _ContourMaxFOverL.Value = MaxContour
            Case eContourUnitsType.MomentOverL
                _ContourMinMomentOverL.Value = MinContour
                _ContourMaxMomentOverL.Value = MaxContour
            Case eContourUnitsType.RebarAreasOverL
                _ContourMinRebarAreasOverL.Value = MinContour
                _ContourMaxRebarAreasOverL.Value = MaxContour
            Case eContourUnitsType.Strain
                _ContourMinStrain.Value = MinContour
                _ContourMaxStrain.Value = MaxContour
        End Select
        OnPropertyChangedForReset()
    End Sub

    ''' <summary>
    ''' Maps display type and component to a contour units type. Resultant F and V components use
    ''' FOverL and M components use MomentOverL; stress displays use StressOutput and strain
    ''' displays use Strain. Concrete N components and Fc use FOverL, ASt1/ASt2 use RebarAreasOverL,
    ''' and Sc uses StressOutput. A component outside the listed cases leaves the previous units
    ''' type in place.
    ''' </summary>
    Private Sub SetContourUnitsType()
        Select Case _DisplayType
            Case eDisplayType.ResultantForces
                Select Case _ComponentResultantForce
                    Case eComponentResultantForce.F11, eComponentResultantForce.F22, eComponentResultantForce.F12, _
                        eComponentResultantForce.FMax, eComponentResultantForce.FMin, eComponentResultantForce.FVM, _
                        eComponentResultantForce.V13, eComponentResultantForce.V23, eComponentResultantForce.VMax
                        m_ContourUnitsType = eContourUnitsType.FOverL
                    Case eComponentResultantForce.M11, eComponentResultantForce.M22, eComponentResultantForce.M12, _
                        eComponentResultantForce.MMax, eComponentResultantForce.MMin
                        m_ContourUnitsType = eContourUnitsType.MomentOverL
                End Select
            Case eDisplayType.ShellStresses
                m_ContourUnitsType = eContourUnitsType.StressOutput
            Case eDisplayType.ShellStrains
                m_ContourUnitsType = eContourUnitsType.Strain
            Case eDisplayType.ShellLayerStresses
                m_ContourUnitsType = eContourUnitsType.StressOutput
            Case eDisplayType.ShellLayerStrains
                m_ContourUnitsType = eContourUnitsType.Strain
            Case eDisplayType.ConcreteDesign
                Select Case _ComponentConcreteDesign
                    Case eComponentConcreteDesign.N11, eComponentConcreteDesign.N22, eComponentConcreteDesign.N12, _
                        eComponentConcreteDesign.NMax, eComponentConcreteDesign.NMin, eComponentConcreteDesign.NDes1, _
                        eComponentConcreteDesign.NDes2, eComponentConcreteDesign.Fc
                        m_ContourUnitsType = eContourUnitsType.FOverL
                    Case eComponentConcreteDesign.ASt1, eComponentConcreteDesign.ASt2
                        m_ContourUnitsType = eContourUnitsType.RebarAreasOverL
                    Case eComponentConcreteDesign.Sc
                        m_ContourUnitsType = eContourUnitsType.StressOutput
                End Select
        End Select

        ' The five visibility flags are re-announced on every call, since they depend on the units
        ' type.
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursStressOutputVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursFOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursMomentOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursRebarAreasOverLVisible))
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.UserContoursStrainVisible))
    End Sub

    ''' <summary>
    ''' Tests with Mod 2, so 0 counts as even.
    ''' </summary>
    Private Function IsEven(ByVal x As Integer) As Boolean
        If x Mod 2 = 0 Then 'even
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Answers from the selected case or combo. NLStatic, Moving and the multi-step static types
    ''' are multi-valued only when j1Step differs from j2Step. Modal, history, buckling and
    ''' frequency response cases are multi-valued for any selection, and the remaining types, such
    ''' as LinearStatic, never are. Combos are multi-valued when doublevalue or multiStep is set,
    ''' and an unresolved name gives False.
    ''' </summary>
    Public Overrides ReadOnly Property IsMultivalued As Boolean
        Get
            Dim caseX As Integer
            Dim calc As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) Then
                If calc = 0 Then
                    Select Case SAPData.AnalysisCase(caseX).casetype
                        Case cEnumerations.eLoadCaseType.NLStatic, _
                            cEnumerations.eLoadCaseType.Moving, _
                            cEnumerations.eLoadCaseType.LinearMultiStepStatic, _
                            cEnumerations.eLoadCaseType.StagedConstruction, _
                            cEnumerations.eLoadCaseType.NLMultiStepStatic
                            Return (SAPData.AnalysisCase(caseX).j1Step <> SAPData.AnalysisCase(caseX).j2Step)
                        Case cEnumerations.eLoadCaseType.Modal, _
                            cEnumerations.eLoadCaseType.LinearModHistory, _
                            cEnumerations.eLoadCaseType.NLModHistory, _
                            cEnumerations.eLoadCaseType.LinearDirectHistory, _
                            cEnumerations.eLoadCaseType.NLDirectHistory, _
                            cEnumerations.eLoadCaseType.Buckling, _
                            cEnumerations.eLoadCaseType.Freq_Response
                            Return True
                        Case Else
                            Return False
                    End Select
                Else
                    Return (SAPData.Combo(caseX).doublevalue OrElse _
                            SAPData.Combo(caseX).multiStep)
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only when the name resolves, the selection is multi-valued and CaseOrComboExists is
    ''' True; both branches apply the same test.
    ''' </summary>
    Public Overrides ReadOnly Property MultivaluedGroupBoxEnabled() As Boolean
        Get
            Dim caseX As Integer
            Dim calc As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) Then
                If calc = 0 Then
                    Return ((IsMultivalued = True) AndAlso (CaseOrComboExists = True))
                Else
                    Return ((IsMultivalued = True) AndAlso (CaseOrComboExists = True))
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only StepIsEnabled is refreshed here when the case or combo changes.
    ''' </summary>
    Public Overrides Sub CaseComboWasChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.StepIsEnabled))
    End Sub

    ''' <summary>
    ''' Steps are enabled for every analysis case type except Moving, for combos only when they are
    ''' multi-step, and never for an unresolved name.
    ''' </summary>
    Public ReadOnly Property StepIsEnabled() As Boolean
        Get
            Dim caseX As Integer
            Dim calc As Integer
            If CallBackDefinitions.GetCaseOrCombo(_SelectedCaseComboName, caseX, calc) Then
                If calc = 0 Then
                    Select Case SAPData.AnalysisCase(caseX).casetype
                        Case cEnumerations.eLoadCaseType.Moving
                            Return False
                        Case Else
                            Return True
                    End Select
                Else
                    Return SAPData.Combo(caseX).multiStep
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Detaches the AreaSectionsChanged handler added in DoNewActions, after the base removes its
    ''' own handlers.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged
    End Sub

    ''' <summary>
    ''' Routes each contour limit text box to SetTextBoxDouble with its saved shared value and
    ''' backing cValueDouble; any other property name goes to the base. Returns False for a missing
    ''' text box and True for every handled limit.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim ThisType As Type = GetType(DisplayShellStressesViewModel)

        Select Case propertyName
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStressOutput)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStressOutput), _
                                 SavedContourMinStressOutput, _ContourMinStressOutput)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStressOutput)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStressOutput), _
                                 SavedContourMaxStressOutput, _ContourMaxStressOutput)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinFOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinFOverL), _
                                 SavedContourMinFOverL, _ContourMinFOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxFOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxFOverL), _
                                 SavedContourMaxFOverL, _ContourMaxFOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinMomentOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinMomentOverL), _
                                 SavedContourMinMomentOverL, _ContourMinMomentOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxMomentOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxMomentOverL), _
                                 SavedContourMaxMomentOverL, _ContourMaxMomentOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinRebarAreasOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinRebarAreasOverL), _
                                 SavedContourMinRebarAreasOverL, _ContourMinRebarAreasOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxRebarAreasOverL)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxRebarAreasOverL), _
                                 SavedContourMaxRebarAreasOverL, _ContourMaxRebarAreasOverL)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStrain)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMinStrain), _
                                 SavedContourMinStrain, _ContourMinStrain)
                Return True
            Case GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStrain)
                SetTextBoxDouble(oneTextBox, propertyName, ThisType, _
                                 GetPropertyName(Function(obj As DisplayShellStressesViewModel) obj.ContourMaxStrain), _
                                 SavedContourMaxStrain, _ContourMaxStrain)
                Return True

            Case Else
                Return MyBase.SetTextBox(oneTextBox, propertyName)
        End Select
    End Function

    ''' <summary>
    ''' DelegateCommand whose CanExecute returns a flag fixed at construction. A new instance is
    ''' needed to change the answer, and the SetStressAveragingGroupsCommand getter builds one on
    ''' every read.
    ''' </summary>
    Public Class SetStressAveragingGroupsCommandDelegate
        Inherits DelegateCommand

        Private _stressAveragingOverObjectsAndGroupsSelected As Boolean
        Sub New(ByVal action As Action, _
                ByVal stressAveragingOverObjectsAndGroupsSelected As Boolean)
            MyBase.New(action)
            _stressAveragingOverObjectsAndGroupsSelected = stressAveragingOverObjectsAndGroupsSelected
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _stressAveragingOverObjectsAndGroupsSelected
        End Function
    End Class

    ''' <summary>
    ''' Command whose CanExecute answers True in every state.
    ''' </summary>
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand

        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Attribute placed on the enum members of this class; MyType returns
    ''' DisplayShellStressesViewModel to the base attribute class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(DisplayShellStressesViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Values are not contiguous: no member has 6, 11 or 12.
    ''' </summary>
    Public Enum eComponentConcreteDesign
        <cDescription("N11")> N11 = 1
        <cDescription("N22")> N22 = 2
        <cDescription("N12")> N12 = 3
        <cDescription("NMax")> NMax = 4
        <cDescription("NMin")> NMin = 5
        <cDescription("NDes1")> NDes1 = 7
        <cDescription("NDes2")> NDes2 = 8
        <cDescription("ASt1")> ASt1 = 9
        <cDescription("ASt2")> ASt2 = 10
        <cDescription("Fc")> Fc = 13
        <cDescription("Sc")> Sc = 14
    End Enum

    ''' <summary>
    ''' No member has the value 12.
    ''' </summary>
    Public Enum eComponentResultantForce
        <cDescription("F11")> F11 = 1
        <cDescription("F22")> F22 = 2
        <cDescription("F12")> F12 = 3
        <cDescription("FMax")> FMax = 4
        <cDescription("FMin")> FMin = 5
        <cDescription("FVM")> FVM = 6
        <cDescription("M11")> M11 = 7
        <cDescription("M22")> M22 = 8
        <cDescription("M12")> M12 = 9
        <cDescription("MMax")> MMax = 10
        <cDescription("MMin")> MMin = 11
        <cDescription("V13")> V13 = 13
        <cDescription("V23")> V23 = 14
        <cDescription("VMax")> VMax = 15
    End Enum

    ''' <summary>
    ''' Values match eComponentStress member for member (1 to 6 and 13 to 15). The ComponentStress
    ''' and ComponentStrain setters rely on this when they cast between the two enums.
    ''' </summary>
    Public Enum eComponentStrain
        <cDescription("E11")> E11 = 1
        <cDescription("E22")> E22 = 2
        <cDescription("G12")> G12 = 3
        <cDescription("EMax")> EMax = 4
        <cDescription("EMin")> EMin = 5
        <cDescription("EVM")> EVM = 6
        <cDescription("G13")> G13 = 13
        <cDescription("G23")> G23 = 14
        <cDescription("GMaxV")> GMaxV = 15
    End Enum

    ''' <summary>
    ''' Same numeric layout as eComponentStrain, which is the counterpart used in the casts.
    ''' </summary>
    Public Enum eComponentStress
        <cDescription("S11")> S11 = 1
        <cDescription("S22")> S22 = 2
        <cDescription("S12")> S12 = 3
        <cDescription("SMax")> SMax = 4
        <cDescription("SMin")> SMin = 5
        <cDescription("SVM")> SVM = 6
        <cDescription("S13")> S13 = 13
        <cDescription("S23")> S23 = 14
        <cDescription("SMaxV")> SMaxV = 15
    End Enum

    Public Enum eContourRangeType
        <cDescription("Auto")> Auto = 1
        <cDescription("User")> User = 2
    End Enum

    ''' <summary>
    ''' ShellStrains (5) and ShellLayerStrains (6) come after ConcreteDesign (4) in value, although
    ''' the visibility flags group them with the matching stress types.
    ''' </summary>
    Public Enum eDisplayType
        <cDescription("Resultant Forces")> ResultantForces = 1
        <cDescription("Shell Stresses")> ShellStresses = 2
        <cDescription("Shell Layer Stresses")> ShellLayerStresses = 3
        <cDescription("Concrete Design")> ConcreteDesign = 4
        <cDescription("Shell Strains")> ShellStrains = 5
        <cDescription("Shell Layer Strains")> ShellLayerStrains = 6
    End Enum

    Public Enum eOutputType
        <cDescription("Visible Face")> VisibleFace = 1
        <cDescription("Top Face")> TopFace = 2
        <cDescription("Bottom Face")> BottomFace = 3
        <cDescription("Maximum")> Maximum = 4
        <cDescription("Minimum")> Minimum = 5
        <cDescription("Absolute Maximum")> AbsoluteMaximum = 6
    End Enum

    Public Enum eShellLayerDisplayType
        <cDescription("By Area Section and Layer Name")> AreaSectionAndLayerName = 1
        <cDescription("By Layer Name Only")> LayerNameOnly = 2
    End Enum

    ''' <summary>
    ''' Each member drives one radio flag, and only OverObjectsAndGroups enables the Set Groups
    ''' command.
    ''' </summary>
    Public Enum eStressAveraging
        <cDescription("None")> None = 1
        <cDescription("At All Joints")> AtAllJoints = 2
        <cDescription("Over Objects and Groups")> OverObjectsAndGroups = 3
    End Enum

End Class
End Namespace
