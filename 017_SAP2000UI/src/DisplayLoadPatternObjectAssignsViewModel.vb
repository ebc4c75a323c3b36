' Holds the state for a dialog that chooses which object load assignments to display: a load
' pattern, a coordinate system, a group, which objects to draw loads on, and per-object-type
' checkboxes for joints, frames, cables, tendons, areas, solids and links. Each drop-down is a
' list of strings paired with a selected string, and each checkbox is a Boolean, often paired with
' a display-type field. A Shared "Saved" field backs each setting, so the values outlive any one
' instance and a newly created view model can start from the last settings used. Both constructors
' hand the base class a view action and then run the same DoNewActions step.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay

#Region "Define Fields / Properties / Constructors"

#Region "Drop Down Lists"

    'Begin Drop Down Values
    Private _LoadPatternNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Starts as Nothing, unlike the list above it, which is created empty so code can add to it
    ''' without a null check.
    ''' </summary>
    Private _SelectedLoadPatternName As String

    ''' <summary>
    ''' Coordinate system names, kept as strings in the same list-plus-selection form as the load
    ''' pattern drop-down.
    ''' </summary>
    Private _CSysNameList As List(Of String) = New List(Of String)
    Private _SelectedCSysName As String

    Private _GroupNameList As List(Of String) = New List(Of String)
    Private _SelectedGroupName As String

    'Frame
    Private _FrameStrainComponentNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Frame strain choices are held as display strings; the saved default below is the description
    ''' of eFrameStrainComponent.Strain11, so a selection matches a list entry by its text, not by
    ''' its enum value.
    ''' </summary>
    Private _SelectedFrameStrainComponentName As String

    'Area
    Private _AreaUniformLoadContourDirectionNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' The area uniform load drop-downs below each have their own selection, so one can change
    ''' without touching the others.
    ''' </summary>
    Private _SelectedAreaUniformLoadContourDirectionName As String

    Private _AreaUniformToFrameDistributionNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is the description text of eAreaUniformToFrameDistribution.Both.
    ''' </summary>
    Private _SelectedAreaUniformToFrameDistributionName As String

    Private _AreaUniformToFrameContourDirectionNameList As List(Of String) = New List(Of String)
    Private _SelectedAreaUniformToFrameContourDirectionName As String

    Private _AreaSurfaceLoadFaceNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is an empty string, unlike the strain, wind and solid face drop-downs,
    ''' which default to an enum description.
    ''' </summary>
    Private _SelectedAreaSurfaceLoadFaceName As String

    Private _AreaStrainComponentNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is the description of eAreaStrainComponent.Strain11.
    ''' </summary>
    Private _SelectedAreaStrainComponentName As String

    Private _AreaWindPressureCoefficientSurfaceNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is the description of eAreaWindPressureCoefficientSurface.Windward.
    ''' </summary>
    Private _SelectedAreaWindPressureCoefficientSurfaceName As String

    'Solid
    Private _SolidSurfacePressureValueFaceNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is the description of eSolidSurfacePressureValueFace.Face1.
    ''' </summary>
    Private _SelectedSolidSurfacePressureValueFaceName As String

    Private _SolidStrainComponentNameList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Its saved default is the description of eSolidStrainComponent.Strain11.
    ''' </summary>
    Private _SelectedSolidStrainComponentName As String
#End Region

#Region "Radio Buttons One Of"

    ''' <summary>
    ''' One enum value backs the whole radio group, so only one option can be active at a time; its
    ''' saved default is eDisplayLoadsOnTheseObjects.All.
    ''' </summary>
    Private _DisplayLoadsOnTheseObjects As eDisplayLoadsOnTheseObjects

#End Region

#Region "Checkboxes Any Number"
    ''' <summary>
    ''' Unlike the radio group, any number of these flags may be True at once.
    ''' </summary>
    Private _IsJointForces As Boolean
    Private _IsJointDisplacements As Boolean
    Private _JointShowLoadingValues As Boolean

    Private _IsFrameSpanLoadingForce As Boolean
    Private _IsFrameSpanLoadingMoment As Boolean
    Private _IsFrameGravityMultiplier As Boolean
    Private _IsFrameTemperature As Boolean
    ''' <summary>
    ''' An eDisplayType field sits next to its checkbox flag, so the display choice is kept even
    ''' while the flag is False.
    ''' </summary>
    Private _FrameTemperatureDisplayType As eDisplayType
    Private _IsFrameTemperatureGradient22 As Boolean
    Private _FrameTemperatureGradient22DisplayType As eDisplayType

    Private _IsFrameTemperatureGradient33 As Boolean
    Private _FrameTemperatureGradient33DisplayType As eDisplayType

    Private _IsFrameDeformationLoad As Boolean
    Private _IsFrameTargetForce As Boolean
    Private _IsFrameStrainLoad As Boolean
    ''' <summary>
    ''' An enum value held beside the string selection _SelectedFrameStrainComponentName.
    ''' </summary>
    Private _FrameStrainComponent As eFrameStrainComponent

    Private _IsFrameOpenStructureWindLoad As Boolean
    Private _IsFrameSpanWaveLoad As Boolean

    'We are using form field validation for this
    Private _FrameSpanWaveLoadStep As cValueInteger

    ''' <summary>
    ''' Its saved default is True, while the load-type flags default to False, so values are shown
    ''' as soon as a load type is turned on.
    ''' </summary>
    Private _FrameShowSpanLoadingValues As Boolean

    Private _IsCableSpanLoadingForce As Boolean
    Private _IsCableSpanLoadingMoment As Boolean
    Private _IsCableGravityMultiplier As Boolean
    Private _IsCableTemperature As Boolean
    Private _CableTemperatureDisplayType As eDisplayType
    Private _IsCableDeformationLoad As Boolean
    Private _IsCableTargetForce As Boolean
    Private _IsCableStrainLoad As Boolean
    ''' <summary>
    ''' Its saved default is True, like the frame and joint show-values flags.
    ''' </summary>
    Private _CableShowSpanLoadingValues As Boolean

    Private _IsTendonAppliedLoadData As Boolean
    Private _IsTendonCalculatedLoadData As Boolean
    Private _IsTendonGravityMultiplier As Boolean
    Private _IsTendonTemperature As Boolean
    Private _TendonTemperatureDisplayType As eDisplayType
    Private _IsTendonDeformationLoad As Boolean
    Private _IsTendonTargetForce As Boolean
    Private _IsTendonStrainLoad As Boolean
    ''' <summary>
    ''' Its saved default is True; this tendon flag refers to calculated loading values.
    ''' </summary>
    Private _TendonShowCalculatedLoadingValues As Boolean

    Private _IsAreaUniformLoad As Boolean
    ''' <summary>
    ''' Uses eAreaUniformLoadDisplayType rather than eDisplayType; its saved default is Values.
    ''' </summary>
    Private _AreaUniformLoadDisplayType As eAreaUniformLoadDisplayType

    Private _IsAreaUniformToFrameLoad As Boolean
    ''' <summary>
    ''' Has the same enum type and default as the area uniform load display type, but is stored
    ''' apart from it.
    ''' </summary>
    Private _AreaUniformToFrameDisplayType As eAreaUniformLoadDisplayType

    Private _IsAreaGravityMultiplier As Boolean
    Private _IsAreaSurfacePressure As Boolean
    Private _AreaSurfacePressureDisplayType As eDisplayType
    Private _IsAreaPorePressure As Boolean
    Private _AreaPorePressureDisplayType As eDisplayType
    Private _IsAreaTemperature As Boolean
    Private _AreaTemperatureDisplayType As eDisplayType
    Private _IsAreaTemperatureGradient33 As Boolean
    Private _AreaTemperatureGradient33DisplayType As eDisplayType
    Private _IsAreaStrainLoad As Boolean
    Private _IsAreaRotateLoad As Boolean
    Private _IsAreaWindPressureCoefficient As Boolean
    Private _AreaWindPressureCoefficientDisplayType As eDisplayType

    Private _IsSolidGravityMultiplier As Boolean
    Private _IsSolidSurfacePressure As Boolean
    Private _SolidSurfacePressureDisplayType As eDisplayType
    Private _IsSolidPorePressure As Boolean
    Private _SolidPorePressureDisplayType As eDisplayType
    Private _IsSolidTemperature As Boolean
    Private _SolidTemperatureDisplayType As eDisplayType
    Private _IsSolidStrainLoad As Boolean

    ''' <summary>
    ''' Links have only a gravity multiplier flag here.
    ''' </summary>
    Private _IsLinkGravityMultiplier As Boolean

#End Region

#End Region

#Region "Display Properties"

    'The shared properties store the view settings between presses
    Private Shared SavedSelectedLoadPatternName As String = ""
    ''' <summary>
    ''' The Shared fields belong to the class, not to an instance, so each new dialog instance sees
    ''' the values the previous one left; they are reset only when the process restarts.
    ''' </summary>
    Private Shared SavedSelectedCSysName As String = ""
    Private Shared SavedSelectedGroupName As String = ""

    ''' <summary>
    ''' Defaults are built once, when the class is first initialised, from enum descriptions, so
    ''' they follow any change to the description text.
    ''' </summary>
    Private Shared SavedSelectedFrameStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Strain11, False)

    Private Shared SavedSelectedAreaUniformLoadContourDirectionName As String = ""
    Private Shared SavedSelectedAreaUniformToFrameDistributionName As String = cEnumTypeConverter.GetEnumDescription(eAreaUniformToFrameDistribution.Both, False)

    Private Shared SavedSelectedAreaUniformToFrameContourDirectionName As String = ""
    Private Shared SavedSelectedAreaSurfaceLoadFaceName As String = ""
    Private Shared SavedSelectedAreaStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain11, False)
    Private Shared SavedSelectedAreaWindPressureCoefficientSurfaceName As String = cEnumTypeConverter.GetEnumDescription(eAreaWindPressureCoefficientSurface.Windward, False)

    Private Shared SavedSelectedSolidSurfacePressureValueFaceName As String = cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face1, False)
    Private Shared SavedSelectedSolidStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain11, False)

    ''' <summary>
    ''' The Saved fields mirror the instance fields one for one; a setting added to the form needs
    ''' both fields, or it will not carry over to the next opening.
    ''' </summary>
    Private Shared SavedDisplayLoadsOnTheseObjects As eDisplayLoadsOnTheseObjects = eDisplayLoadsOnTheseObjects.All
    Private Shared SavedIsJointForces As Boolean = False
    Private Shared SavedIsJointDisplacements As Boolean = False
    Private Shared SavedJointShowLoadingValues As Boolean = True

    Private Shared SavedIsFrameSpanLoadingForce As Boolean = False
    Private Shared SavedIsFrameSpanLoadingMoment As Boolean = False
    Private Shared SavedIsFrameGravityMultiplier As Boolean = False
    Private Shared SavedIsFrameTemperature As Boolean = False
    Private Shared SavedFrameTemperatureDisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsFrameTemperatureGradient22 As Boolean = False
    Private Shared SavedFrameTemperatureGradient22DisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsFrameTemperatureGradient33 As Boolean = False
    Private Shared SavedFrameTemperatureGradient33DisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsFrameDeformationLoad As Boolean = False
    Private Shared SavedIsFrameTargetForce As Boolean = False
    Private Shared SavedIsFrameStrainLoad As Boolean = False
    ''' <summary>
    ''' Has no initializer, so it holds the default value of eFrameStrainComponent until something
    ''' assigns it.
    ''' </summary>
    Private Shared SavedFrameStrainComponent As eFrameStrainComponent
    Private Shared SavedIsFrameOpenStructureWindLoad As Boolean = False
    Private Shared SavedIsFrameSpanWaveLoad As Boolean = False
    ''' <summary>
    ''' Saved as a plain Integer with a default of 1, while the live field is a cValueInteger used
    ''' for form validation, so the value has to be moved between the two types.
    ''' </summary>
    Private Shared SavedFrameSpanWaveLoadStep As Integer = 1
    Private Shared SavedFrameShowSpanLoadingValues As Boolean = True

    Private Shared SavedIsCableSpanLoadingForce As Boolean = False
    Private Shared SavedIsCableSpanLoadingMoment As Boolean = False
    Private Shared SavedIsCableGravityMultiplier As Boolean = False
    Private Shared SavedIsCableTemperature As Boolean = False
    Private Shared SavedCableTemperatureDisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsCableDeformationLoad As Boolean = False
    Private Shared SavedIsCableTargetForce As Boolean = False
    Private Shared SavedIsCableStrainLoad As Boolean = False
    Private Shared SavedCableShowSpanLoadingValues As Boolean = True

    Private Shared SavedIsTendonAppliedLoadData As Boolean = False
    Private Shared SavedIsTendonCalculatedLoadData As Boolean = False
    Private Shared SavedIsTendonGravityMultiplier As Boolean = False
    Private Shared SavedIsTendonTemperature As Boolean = False
    Private Shared SavedTendonTemperatureDisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsTendonDeformationLoad As Boolean = False
    Private Shared SavedIsTendonTargetForce As Boolean = False
    Private Shared SavedIsTendonStrainLoad As Boolean = False
    Private Shared SavedTendonShowCalculatedLoadingValues As Boolean = True

    Private Shared SavedIsAreaUniformLoad As Boolean = False
    Private Shared SavedAreaUniformLoadDisplayType As eAreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Values
    Private Shared SavedIsAreaUniformToFrameLoad As Boolean = False
    Private Shared SavedAreaUniformToFrameDisplayType As eAreaUniformLoadDisplayType = eAreaUniformLoadDisplayType.Values

    Private Shared SavedIsAreaGravityMultiplier As Boolean = False
    Private Shared SavedIsAreaSurfacePressure As Boolean = False
    Private Shared SavedAreaSurfacePressureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsAreaPorePressure As Boolean = False
    Private Shared SavedAreaPorePressureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsAreaTemperature As Boolean = False
    Private Shared SavedAreaTemperatureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsAreaTemperatureGradient33 As Boolean = False
    Private Shared SavedAreaTemperatureGradient33DisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsAreaStrainLoad As Boolean = False
    Private Shared SavedIsAreaRotateLoad As Boolean = False
    Private Shared SavedIsAreaWindPressureCoefficient As Boolean = False
    Private Shared SavedAreaWindPressureCoefficientDisplayType As eDisplayType = eDisplayType.Values

    Private Shared SavedIsSolidGravityMultiplier As Boolean = False
    Private Shared SavedIsSolidSurfacePressure As Boolean = False
    Private Shared SavedSolidSurfacePressureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsSolidPorePressure As Boolean = False
    Private Shared SavedSolidPorePressureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsSolidTemperature As Boolean = False
    Private Shared SavedSolidTemperatureDisplayType As eDisplayType = eDisplayType.Values
    Private Shared SavedIsSolidStrainLoad As Boolean = False

    Private Shared SavedIsLinkGravityMultiplier As Boolean = False

    ''' <summary>
    ''' Instance-only text fields with no Shared copies, so they do not carry over between
    ''' instances.
    ''' </summary>
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

    ''' <summary>
    ''' Also instance-only text; no Saved counterpart is declared for either field.
    ''' </summary>
    Private _TopText As String
    Private _BottomText As String

    ''' <summary>
    ''' Shared like the Saved settings, so it survives between instances, while the TabControl
    ''' reference below is per instance.
    ''' </summary>
    Private Shared LastTab As String
    ''' <summary>
    ''' Holds a WPF TabControl by reference; its type ties this view model to
    ''' System.Windows.Controls.
    ''' </summary>
    Private myTabControl As System.Windows.Controls.TabControl
#End Region

#Region "Constructors"

    ''' <summary>
    ''' True when the instance is created, letting other code tell the setup phase apart from later
    ''' user changes.
    ''' </summary>
    Private _formLoading As Boolean = True

    ''' <summary>
    ''' Passes -1 to the base class in place of an explicit view action, then runs the same setup as
    ''' the other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Passes the caller's eViewAction straight to the base class; because both constructors end in
    ''' DoNewActions, setup changes need to be made in one place only.
    ''' </summary>
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

#End Region

End Class
End Namespace
