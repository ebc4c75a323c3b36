' Sets up the view model behind a dialog that chooses which load-pattern assignments to display on
' joints, frames, cables, tendons, areas, solids and links, and exposes the choices as bindable
' properties. DoNewActions runs once. It copies the Saved-prefixed values straight into backing
' fields, fills the fixed option lists from enum descriptions, creates the view and hooks the
' tab-control, model-change and activation events. It then reselects the last tab, runs the
' activation handler and finally clears _formLoading. The list properties hand out fresh copies of
' their backing lists, while the selected-name properties simply store strings. Check-box setters
' notify and call UpdateApply, display-type setters notify and pass a contour flag to
' CheckContours, and the coordinate-system setter rebuilds both contour-direction lists.
Option Strict Off
Option Explicit On
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter

Imports SAP2000UI.SAP2000UIModeless
Imports SAP2000UI.modGlobal
Imports SAP2000UI.modSap2000

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay

    ''' <summary>
    ''' Writes backing fields instead of the public properties, so no setter side effects run during
    ''' setup: no OnPropertyChanged, UpdateApply, CheckContours or list rebuild. This matters
    ''' because the view does not exist yet. The steps must stay in this order: the fields and lists
    ''' are filled first, then the view is created and bound, event handlers are attached, the last
    ''' tab is restored, FormActivated runs, and only then is _formLoading cleared.
    ''' </summary>
    Private Sub DoNewActions()

        ' To add UI text and lists

        _LocalText = GetTranslation("Object Local")
        ' Only these two captions go through GetTranslation; the Top and Bottom captions below are
        ' assigned as literal strings.
        _CurrentDisplaySystemText = GetTranslation("Current Display System")
        _TopText = "Top"
        _BottomText = "Bottom"

        ' The user's previous combobox selections are restored as plain strings. Nothing here
        ' checks that they still appear in the current name lists.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysName = SavedSelectedCSysName
        _SelectedGroupName = SavedSelectedGroupName
        _SelectedFrameStrainComponentName = SavedSelectedFrameStrainComponentName
        _SelectedAreaUniformLoadContourDirectionName = SavedSelectedAreaUniformLoadContourDirectionName
        _SelectedAreaUniformToFrameDistributionName = SavedSelectedAreaUniformToFrameDistributionName
        _SelectedAreaUniformToFrameContourDirectionName = SavedSelectedAreaUniformToFrameContourDirectionName
        _SelectedAreaSurfaceLoadFaceName = SavedSelectedAreaSurfaceLoadFaceName
        _SelectedAreaStrainComponentName = SavedSelectedAreaStrainComponentName
        _SelectedAreaWindPressureCoefficientSurfaceName = SavedSelectedAreaWindPressureCoefficientSurfaceName
        _SelectedSolidSurfacePressureValueFaceName = SavedSelectedSolidSurfacePressureValueFaceName
        _SelectedSolidStrainComponentName = SavedSelectedSolidStrainComponentName

        ' The object-scope choice is restored without raising the change notifications its
        ' property setter would send.
        _DisplayLoadsOnTheseObjects = SavedDisplayLoadsOnTheseObjects

        ' The check-box and display-type states for every object type are restored from the saved
        ' values, one backing field per property, grouped by object type.
        _IsJointForces = SavedIsJointForces
        _IsJointDisplacements = SavedIsJointDisplacements
        _JointShowLoadingValues = SavedJointShowLoadingValues

        _IsFrameSpanLoadingForce = SavedIsFrameSpanLoadingForce
        _IsFrameSpanLoadingMoment = SavedIsFrameSpanLoadingMoment
        _IsFrameGravityMultiplier = SavedIsFrameGravityMultiplier
        _IsFrameTemperature = SavedIsFrameTemperature
        _FrameTemperatureDisplayType = SavedFrameTemperatureDisplayType
        _IsFrameTemperatureGradient22 = SavedIsFrameTemperatureGradient22
        _FrameTemperatureGradient22DisplayType = SavedFrameTemperatureGradient22DisplayType
        _IsFrameTemperatureGradient33 = SavedIsFrameTemperatureGradient33
        _FrameTemperatureGradient33DisplayType = SavedFrameTemperatureGradient33DisplayType
        _IsFrameDeformationLoad = SavedIsFrameDeformationLoad
        _IsFrameTargetForce = SavedIsFrameTargetForce
        _IsFrameStrainLoad = SavedIsFrameStrainLoad
        _IsFrameOpenStructureWindLoad = SavedIsFrameOpenStructureWindLoad
        _IsFrameSpanWaveLoad = SavedIsFrameSpanWaveLoad
        _FrameShowSpanLoadingValues = SavedFrameShowSpanLoadingValues

        _IsCableSpanLoadingForce = SavedIsCableSpanLoadingForce
        _IsCableSpanLoadingMoment = SavedIsCableSpanLoadingMoment
        _IsCableGravityMultiplier = SavedIsCableGravityMultiplier
        _IsCableTemperature = SavedIsCableTemperature
        _CableTemperatureDisplayType = SavedCableTemperatureDisplayType
        _IsCableDeformationLoad = SavedIsCableDeformationLoad
        _IsCableTargetForce = SavedIsCableTargetForce
        _IsCableStrainLoad = SavedIsCableStrainLoad
        _CableShowSpanLoadingValues = SavedCableShowSpanLoadingValues

        _IsTendonAppliedLoadData = SavedIsTendonAppliedLoadData
        _IsTendonCalculatedLoadData = SavedIsTendonCalculatedLoadData
        _IsTendonGravityMultiplier = SavedIsTendonGravityMultiplier
        _IsTendonTemperature = SavedIsTendonTemperature
        _TendonTemperatureDisplayType = SavedTendonTemperatureDisplayType
        _IsTendonDeformationLoad = SavedIsTendonDeformationLoad
        _IsTendonTargetForce = SavedIsTendonTargetForce
        _IsTendonStrainLoad = SavedIsTendonStrainLoad
        _TendonShowCalculatedLoadingValues = SavedTendonShowCalculatedLoadingValues

        _IsAreaUniformLoad = SavedIsAreaUniformLoad
        _AreaUniformLoadDisplayType = SavedAreaUniformLoadDisplayType
        _IsAreaUniformToFrameLoad = SavedIsAreaUniformToFrameLoad
        _AreaUniformToFrameDisplayType = SavedAreaUniformToFrameDisplayType
        _IsAreaGravityMultiplier = SavedIsAreaGravityMultiplier
        _IsAreaSurfacePressure = SavedIsAreaSurfacePressure
        _AreaSurfacePressureDisplayType = SavedAreaSurfacePressureDisplayType
        _IsAreaPorePressure = SavedIsAreaPorePressure
        _AreaPorePressureDisplayType = SavedAreaPorePressureDisplayType
        _IsAreaTemperature = SavedIsAreaTemperature
        _AreaTemperatureDisplayType = SavedAreaTemperatureDisplayType
        _IsAreaTemperatureGradient33 = SavedIsAreaTemperatureGradient33
        _AreaTemperatureGradient33DisplayType = SavedAreaTemperatureGradient33DisplayType
        _IsAreaStrainLoad = SavedIsAreaStrainLoad
        _IsAreaRotateLoad = SavedIsAreaRotateLoad
        _IsAreaWindPressureCoefficient = SavedIsAreaWindPressureCoefficient
        _AreaWindPressureCoefficientDisplayType = SavedAreaWindPressureCoefficientDisplayType

        _IsSolidGravityMultiplier = SavedIsSolidGravityMultiplier
        _IsSolidSurfacePressure = SavedIsSolidSurfacePressure
        _SolidSurfacePressureDisplayType = SavedSolidSurfacePressureDisplayType
        _IsSolidPorePressure = SavedIsSolidPorePressure
        _SolidPorePressureDisplayType = SavedSolidPorePressureDisplayType
        _IsSolidTemperature = SavedIsSolidTemperature
        _SolidTemperatureDisplayType = SavedSolidTemperatureDisplayType
        _IsSolidStrainLoad = SavedIsSolidStrainLoad

        _IsLinkGravityMultiplier = SavedIsLinkGravityMultiplier

        ' Entries are appended in this order, and that order is the order the bound list shows,
        ' because each list property copies its list index by index. The displayed text is each
        ' enum member's description as returned by GetEnumDescription, not the member name.
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain11))
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain12))
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain13))
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature1))
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature2))
        _FrameStrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature3))

        ' Three fixed distribution choices, appended in enum order One Way, Two Way, Both.
        _AreaUniformToFrameDistributionNameList.Add(GetEnumDescription(eAreaUniformToFrameDistribution.OneWay))
        _AreaUniformToFrameDistributionNameList.Add(GetEnumDescription(eAreaUniformToFrameDistribution.TwoWay))
        _AreaUniformToFrameDistributionNameList.Add(GetEnumDescription(eAreaUniformToFrameDistribution.Both))

        ' Nine area strain and curvature components; note that Strain22 is added before Strain12
        ' here, unlike the frame list above.
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain11))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain22))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain12))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain13))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain23))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Strain33))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Curvature11))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Curvature22))
        _AreaStrainComponentNameList.Add(GetEnumDescription(eAreaStrainComponent.Curvature12))

        ' Three fixed wind-pressure-coefficient surface choices.
        _AreaWindPressureCoefficientSurfaceNameList.Add(GetEnumDescription(eAreaWindPressureCoefficientSurface.Windward))
        _AreaWindPressureCoefficientSurfaceNameList.Add(GetEnumDescription(eAreaWindPressureCoefficientSurface.Other))
        _AreaWindPressureCoefficientSurfaceNameList.Add(GetEnumDescription(eAreaWindPressureCoefficientSurface.All))

        ' Six solid faces, appended Face1 through Face6 so list index 0 holds the first face.
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face1))
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face2))
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face3))
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face4))
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face5))
        _SolidSurfacePressureValueFaceNameList.Add(GetEnumDescription(eSolidSurfacePressureValueFace.Face6))

        ' Six solid strain components, with the three normal strains added before the three shear
        ' strains.
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain11))
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain22))
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain33))
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain12))
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain13))
        _SolidStrainComponentNameList.Add(GetEnumDescription(eSolidStrainComponent.Strain23))

        ' Unlike the fixed lists above, the area surface-load face list is produced by a helper
        ' rather than by direct enum adds.
        UpdateAreaSurfaceLoadFaceNameList("")

        ' To create the view.

        CreateView(ViewEnum.DisplayLoadPatternObjectAssigns)

        ' Looks up the tab control inside the newly created view and stores it in myTabControl;
        ' the code below checks it for Nothing before every use.
        EnumVisualForTabControl(View, myTabControl)

        If myTabControl IsNot Nothing Then
            ' Hooked before the last tab is restored, so the SelectedIndex change made below also
            ' reaches TabControl_SelectionChanged.
            AddHandler myTabControl.SelectionChanged, AddressOf TabControl_SelectionChanged
        End If

        ' These three subscriptions are made without any condition, unlike the tab-control and
        ' view handlers.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.GroupsChanged, AddressOf GroupsChanged

        If View IsNot Nothing Then
            ' Activated is only hooked when CreateView produced a view.
            AddHandler View.Activated, AddressOf FormActivated
        End If

        If myTabControl IsNot Nothing Then
            ' Reselects the tab whose header text matches LastTab under StrCompX. Items that are
            ' not TabItem instances are skipped, and the first match ends the loop. If no header
            ' matches, the selection is left as the view set it. For example, with three tabs
            ' where the second header matches, SelectedIndex becomes 1.
            If LastTab <> "" Then
                For iTab As Integer = 0 To myTabControl.Items.Count - 1
                    Dim myTabItem As TabItem = TryCast(myTabControl.Items(iTab), TabItem)
                    If myTabItem IsNot Nothing Then
                        If StrCompX(myTabItem.Header.ToString, LastTab) Then
                            ' This runs while _formLoading has not yet been cleared. WPF raises
                            ' SelectionChanged only if the index actually differs from the current
                            ' one.
                            myTabControl.SelectedIndex = iTab
                            Exit For
                        End If
                    End If
                Next iTab
            End If
        End If

        ' Calls the activation handler directly with Nothing for both sender and event arguments,
        ' so the first display gets the same refresh as a later window activation. FormActivated
        ' must therefore not rely on either argument.
        FormActivated(Nothing, Nothing)

        ' Cleared last, so every step above, including the FormActivated call and any
        ' SelectionChanged raised by restoring the tab, runs before the flag becomes False.
        _formLoading = False

    End Sub

    ''' <summary>
    ''' Each Get builds and returns a new list by copying _LoadPatternNameList entry by entry.
    ''' Changes a caller makes to the returned list never reach the backing list. For example, with
    ''' 3 names the loop runs idx 0 to 2 and copies all 3; with an empty backing list the loop bound
    ''' is -1, so an empty list comes back.
    ''' </summary>
    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            ' This list holds the existing Load Pattern names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _LoadPatternNameList.Count - 1
                mylist.Add(_LoadPatternNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    ''' <summary>
    ''' The setter only stores the name. It raises no PropertyChanged and does not call UpdateApply,
    ''' unlike the check-box properties further down.
    ''' </summary>
    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            _SelectedLoadPatternName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a fresh copy of the coordinate-system names, built the same way as
    ''' LoadPatternNameList.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            ' This list holds the coordinate system
            ' entries in the combobox
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _CSysNameList.Count - 1
                mylist.Add(_CSysNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    ''' <summary>
    ''' Changing the coordinate system rebuilds both area contour-direction lists, passing each
    ''' list's current selection to its update method. The setter itself raises no PropertyChanged.
    ''' </summary>
    Public Property SelectedCSysName As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value

            UpdateAreaUniformLoadContourDirectionNameList(_SelectedAreaUniformLoadContourDirectionName)
            UpdateAreaUniformToFrameContourDirectionNameList(_SelectedAreaUniformToFrameContourDirectionName)

        End Set
    End Property

    ''' <summary>
    ''' Returns a fresh copy of the group names in their stored order.
    ''' </summary>
    Public ReadOnly Property GroupNameList As List(Of String)
        Get
            ' This list holds the Group names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _GroupNameList.Count - 1
                mylist.Add(_GroupNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    ''' <summary>
    ''' Only stores the group name; whether it is used depends on DisplayLoadsOnTheseObjects.
    ''' </summary>
    Public Property SelectedGroupName As String
        Get
            Return _SelectedGroupName
        End Get
        Set(value As String)
            _SelectedGroupName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the six frame strain descriptions that DoNewActions appended.
    ''' </summary>
    Public ReadOnly Property FrameStrainComponentNameList As List(Of String)
        Get
            ' This list holds the existing Frame StrainComponent names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _FrameStrainComponentNameList.Count - 1
                mylist.Add(_FrameStrainComponentNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedFrameStrainComponentName As String
        Get
            Return _SelectedFrameStrainComponentName
        End Get
        Set(value As String)
            _SelectedFrameStrainComponentName = value
        End Set
    End Property

    ''' <summary>
    ''' This list is not filled with fixed entries in DoNewActions; its contents come from
    ''' UpdateAreaUniformLoadContourDirectionNameList, which the SelectedCSysName setter calls.
    ''' </summary>
    Public ReadOnly Property AreaUniformLoadContourDirectionNameList As List(Of String)
        Get
            ' This list holds the Area ContourDirections
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaUniformLoadContourDirectionNameList.Count - 1
                mylist.Add(_AreaUniformLoadContourDirectionNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaUniformLoadContourDirectionName As String
        Get
            Return _SelectedAreaUniformLoadContourDirectionName
        End Get
        Set(value As String)
            _SelectedAreaUniformLoadContourDirectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the three distribution descriptions added during setup.
    ''' </summary>
    Public ReadOnly Property AreaUniformToFrameDistributionNameList As List(Of String)
        Get
            ' This list holds the Area distributions
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaUniformToFrameDistributionNameList.Count - 1
                mylist.Add(_AreaUniformToFrameDistributionNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaUniformToFrameDistributionName As String
        Get
            Return _SelectedAreaUniformToFrameDistributionName
        End Get
        Set(value As String)
            _SelectedAreaUniformToFrameDistributionName = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by UpdateAreaUniformToFrameContourDirectionNameList, which also runs whenever
    ''' SelectedCSysName is set.
    ''' </summary>
    Public ReadOnly Property AreaUniformToFrameContourDirectionNameList As List(Of String)
        Get
            ' This list holds the contour directions
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaUniformToFrameContourDirectionNameList.Count - 1
                mylist.Add(_AreaUniformToFrameContourDirectionNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaUniformToFrameContourDirectionName As String
        Get
            Return _SelectedAreaUniformToFrameContourDirectionName
        End Get
        Set(value As String)
            _SelectedAreaUniformToFrameContourDirectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Contents come from UpdateAreaSurfaceLoadFaceNameList, first called at the end of the list
    ''' setup in DoNewActions.
    ''' </summary>
    Public ReadOnly Property AreaSurfaceLoadFaceNameList As List(Of String)
        Get
            ' This list holds the face names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaSurfaceLoadFaceNameList.Count - 1
                mylist.Add(_AreaSurfaceLoadFaceNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaSurfaceLoadFaceName As String
        Get
            Return _SelectedAreaSurfaceLoadFaceName
        End Get
        Set(value As String)
            _SelectedAreaSurfaceLoadFaceName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the nine area strain and curvature descriptions, in the order they were
    ''' added.
    ''' </summary>
    Public ReadOnly Property AreaStrainComponentNameList As List(Of String)
        Get
            ' This list holds the StrainComponent Names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaStrainComponentNameList.Count - 1
                mylist.Add(_AreaStrainComponentNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaStrainComponentName As String
        Get
            Return _SelectedAreaStrainComponentName
        End Get
        Set(value As String)
            _SelectedAreaStrainComponentName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the three wind-pressure surface descriptions.
    ''' </summary>
    Public ReadOnly Property AreaWindPressureCoefficientSurfaceNameList As List(Of String)
        Get
            ' This list holds the Surface Names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _AreaWindPressureCoefficientSurfaceNameList.Count - 1
                mylist.Add(_AreaWindPressureCoefficientSurfaceNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedAreaWindPressureCoefficientSurfaceName As String
        Get
            Return _SelectedAreaWindPressureCoefficientSurfaceName
        End Get
        Set(value As String)
            _SelectedAreaWindPressureCoefficientSurfaceName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the six solid face descriptions, Face1 first.
    ''' </summary>
    Public ReadOnly Property SolidSurfacePressureValueFaceNameList As List(Of String)
        Get
            ' This list holds the face Names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _SolidSurfacePressureValueFaceNameList.Count - 1
                mylist.Add(_SolidSurfacePressureValueFaceNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedSolidSurfacePressureValueFaceName As String
        Get
            Return _SelectedSolidSurfacePressureValueFaceName
        End Get
        Set(value As String)
            _SelectedSolidSurfacePressureValueFaceName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the six solid strain descriptions.
    ''' </summary>
    Public ReadOnly Property SolidStrainComponentNameList As List(Of String)
        Get
            ' This list holds the StrainComponent Names
            Dim mylist As New List(Of String)
            For idx As Integer = 0 To _SolidStrainComponentNameList.Count - 1
                mylist.Add(_SolidStrainComponentNameList(idx))
            Next
            Return mylist
        End Get
    End Property

    Public Property SelectedSolidStrainComponentName As String
        Get
            Return _SelectedSolidStrainComponentName
        End Get
        Set(value As String)
            _SelectedSolidStrainComponentName = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the object scope also raises a change for DisplayLoadsOnObjectsInGroupSelected, so
    ''' bindings on that property re-read it whenever the scope changes. This setter does not call
    ''' UpdateApply.
    ''' </summary>
    Public Property DisplayLoadsOnTheseObjects As eDisplayLoadsOnTheseObjects
        Get
            Return _DisplayLoadsOnTheseObjects
        End Get
        Set(value As eDisplayLoadsOnTheseObjects)
            _DisplayLoadsOnTheseObjects = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.DisplayLoadsOnTheseObjects))
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.DisplayLoadsOnObjectsInGroupSelected))
        End Set
    End Property

    ''' <summary>
    ''' Check-box pattern used by most Is-prefixed properties: store the value, notify the binding,
    ''' then call UpdateApply so the apply state is reevaluated against the new set of checked load
    ''' types.
    ''' </summary>
    Public Property IsJointForces As Boolean
        Get
            Return _IsJointForces
        End Get
        Set(value As Boolean)
            _IsJointForces = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsJointForces))
            UpdateApply()
        End Set
    End Property

    Public Property IsJointDisplacements As Boolean
        Get
            Return _IsJointDisplacements
        End Get
        Set(value As Boolean)
            _IsJointDisplacements = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsJointDisplacements))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the load-type check boxes, the show-values option only notifies; it does not call
    ''' UpdateApply.
    ''' </summary>
    Public Property JointShowLoadingValues As Boolean
        Get
            Return _JointShowLoadingValues
        End Get
        Set(value As Boolean)
            _JointShowLoadingValues = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.JointShowLoadingValues))
        End Set
    End Property

    ''' <summary>
    ''' Same store, notify and UpdateApply sequence as the joint check boxes.
    ''' </summary>
    Public Property IsFrameSpanLoadingForce As Boolean
        Get
            Return _IsFrameSpanLoadingForce
        End Get
        Set(value As Boolean)
            _IsFrameSpanLoadingForce = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameSpanLoadingForce))
            UpdateApply()
        End Set
    End Property

    Public Property IsFrameSpanLoadingMoment As Boolean
        Get
            Return _IsFrameSpanLoadingMoment
        End Get
        Set(value As Boolean)
            _IsFrameSpanLoadingMoment = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameSpanLoadingMoment))
            UpdateApply()
        End Set
    End Property

    Public Property IsFrameGravityMultiplier As Boolean
        Get
            Return _IsFrameGravityMultiplier
        End Get
        Set(value As Boolean)
            _IsFrameGravityMultiplier = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameGravityMultiplier))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' Turning frame temperature display on or off goes through UpdateApply; how it is drawn is set
    ''' separately by FrameTemperatureDisplayType.
    ''' </summary>
    Public Property IsFrameTemperature As Boolean
        Get
            Return _IsFrameTemperature
        End Get
        Set(value As Boolean)
            _IsFrameTemperature = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameTemperature))
            UpdateApply()
        End Set
    End Property

    ''' <summary>
    ''' After notifying, the setter derives a contour flag and passes it to CheckContours together
    ''' with this property's name. For example, setting the value to eDisplayType.Contours gives
    ''' showContours = True, and any other eDisplayType value gives False. No UpdateApply call is
    ''' made here.
    ''' </summary>
    Public Property FrameTemperatureDisplayType As eDisplayType
        Get
            Return _FrameTemperatureDisplayType
        End Get
        Set(value As eDisplayType)
            _FrameTemperatureDisplayType = value
            Dim propertyName As String = GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameTemperatureDisplayType)
            OnPropertyChanged(propertyName)
            Dim showContours As Boolean = _FrameTemperatureDisplayType = eDisplayType.Contours
            CheckContours(showContours, propertyName)
        End Set
    End Property

    ''' <summary>
    ''' Gradient 22 has its own check box and its own display type, separate from plain frame
    ''' temperature.
    ''' </summary>
    Public Property IsFrameTemperatureGradient22 As Boolean
        Get
            Return _IsFrameTemperatureGradient22
        End Get
        Set(value As Boolean)
            _IsFrameTemperatureGradient22 = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameTemperatureGradient22))
            UpdateApply()
        End Set
    End Property

    Public Property FrameTemperatureGradient22DisplayType As eDisplayType
        Get
            Return _FrameTemperatureGradient22DisplayType
        End Get
        Set(value As eDisplayType)
            ' Same contour check as FrameTemperatureDisplayType, but reported under this
            ' property's name so CheckContours can tell which setting changed.
            _FrameTemperatureGradient22DisplayType = value
            Dim propertyName As String = GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameTemperatureGradient22DisplayType)
            OnPropertyChanged(propertyName)
            Dim showContours As Boolean = _FrameTemperatureGradient22DisplayType = eDisplayType.Contours
            CheckContours(showContours, propertyName)
        End Set
    End Property

    Public Property IsFrameTemperatureGradient33 As Boolean
        Get
            Return _IsFrameTemperatureGradient33
        End Get
        Set(value As Boolean)
            ' Gradient 33 check box, following the same store, notify and UpdateApply sequence as
            ' gradient 22.
            _IsFrameTemperatureGradient33 = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameTemperatureGradient33))
            UpdateApply()
        End Set
    End Property

    Public Property FrameTemperatureGradient33DisplayType As eDisplayType
        Get
            Return _FrameTemperatureGradient33DisplayType
        End Get
        Set(value As eDisplayType)
            ' The contour flag is True only for eDisplayType.Contours and is passed to
            ' CheckContours together with this property's name.
            _FrameTemperatureGradient33DisplayType = value
            Dim propertyName As String = GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameTemperatureGradient33DisplayType)
            OnPropertyChanged(propertyName)
            Dim showContours As Boolean = _FrameTemperatureGradient33DisplayType = eDisplayType.Contours
            CheckContours(showContours, propertyName)
        End Set
    End Property

    ''' <summary>
    ''' Frame deformation load check box; it triggers UpdateApply like the other frame load types.
    ''' </summary>
    Public Property IsFrameDeformationLoad As Boolean
        Get
            Return _IsFrameDeformationLoad
        End Get
        Set(value As Boolean)
            _IsFrameDeformationLoad = value
            OnPropertyChanged(GetPropertyName(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.IsFrameDeformationLoad))
            UpdateApply()
        End Set
    End Property

End Class
End Namespace
