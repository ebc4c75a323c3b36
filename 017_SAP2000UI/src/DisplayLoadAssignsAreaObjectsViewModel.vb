Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Drives a dialog that picks which kind of area load assign to show for one load pattern, with a
''' coordinate system, direction, frame distribution, pressure face, strain component or wind
''' surface, and passes numeric codes for these choices to a display callback. Construction restores
''' the last applied choices from shared fields, fills the fixed lists and attaches model events.
''' Each refresh rebuilds the dependent lists and keeps an earlier choice only while it is still
''' offered. Coordinate systems settle before the direction lists, and the assign refresh decides
''' whether LoadType must move. Apply saves every choice to the shared fields first, then maps those
''' saved labels to the callback's eight codes.
''' </summary>
Public Class DisplayLoadAssignsAreaObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns

#Region "Enums"
    ''' <summary>
    ''' The integer values are passed straight to the display callback as the load type, so members
    ''' must keep their numbers.
    ''' </summary>
    Enum eLoadType
        ''' <summary>
        ''' The cDescription attribute here resolves to cDescriptionAttribute, defined at the end of
        ''' this class. For eLoadType the description is only a label, because LoadType is saved and
        ''' restored as the enum itself and never as its text.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load Contours")>
        UniformLoadContours = 1
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load Values")>
        UniformLoadValues = 2
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load Resultants")>
        UniformLoadResultants = 3
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load to Frame Contours")>
        UniformLoadToFrameContours = 4
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load to Frame Values")>
        UniformLoadToFrameValues = 5
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Uniform Load to Frame Resultants")>
        UniformLoadToFrameResultants = 6
        ''' <summary>
        ''' For this type Apply takes the coordinate system from the gravity selection. It sends
        ''' direction code 10 and distribution code 3, because it is neither a contour type nor a
        ''' uniform-to-frame type.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Gravity Multipliers")>
        GravityMultipliers = 7
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Surface Pressure Contours")>
        SurfacePressureContours = 8
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Surface Pressure Values")>
        SurfacePressureValues = 9
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Pore Pressure Contours")>
        PorePressureContours = 10
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Pore Pressure Values")>
        PorePressureValues = 11
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Temperature Contours")>
        TemperatureContours = 12
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Temperature Values")>
        TemperatureValues = 13
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Temperature Gradient 3-3 Contours")>
        TemperatureGradient33Contours = 14
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Temperature Gradient 3-3 Values")>
        TemperatureGradient33Values = 15
        ''' <summary>
        ''' ResetToDefaultAssignmentType picks this member directly when strain assigns exist, since
        ''' it has no separate Contours or Values variant.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain Loads")>
        StrainLoads = 16
        ''' <summary>
        ''' Like StrainLoads, this single member is the reset target when only rotate assigns exist
        ''' for the pattern.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Rotate Loads")>
        RotateLoads = 17
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Wind Pressure Coefficient Contours")>
        WindPressureCoefficientContours = 18
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Wind Pressure Coefficient Values")>
        WindPressureCoefficientValues = 19
    End Enum

    ''' <summary>
    ''' Values are sent as the direction number. The Update...DirectionNameList methods pick which
    ''' members a coordinate system offers: Local 1 to 3 for area local, X, Y and Z otherwise, plus
    ''' Gravity only for system 1.
    ''' </summary>
    Enum eAreaUniformLoadContourDirection
        ''' <summary>
        ''' Local 1 to 3 are listed only when the contour system resolves to code -1, the area local
        ''' entry. Apply sends the same -1 as the system number.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Local 1")>
        Local1 = 1
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Local 2")>
        Local2 = 2
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Local 3")>
        Local3 = 3
        ''' <summary>
        ''' X, Y and Z are listed for every system except area local, including the current display
        ''' system once it is resolved to a real number.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("X")>
        X = 4
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Y")>
        Y = 5
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Z")>
        Z = 6
        ''' <summary>
        ''' Gravity is 10, not 7, so the values are not contiguous. Apply also uses 10 as the
        ''' direction for every type that has no direction choice.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Gravity")>
        Gravity = 10
    End Enum

    ''' <summary>
    ''' Both is labelled "All". Saved selections hold this label, so changing a description breaks
    ''' restoring a choice and the lookup in Apply.
    ''' </summary>
    Enum eAreaUniformToFrameDistribution
        ''' <summary>
        ''' One Way, Two Way and All are also the three fixed entries of the distribution list built
        ''' in DoNewActions, in this order.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("One Way")>
        OneWay = 1
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Two Way")>
        TwoWay = 2
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("All")>
        Both = 3
    End Enum

    ''' <summary>
    ''' Declaration order is the display order, not the value order: Strain13 to Strain33 are 13 to
    ''' 15 and the curvatures are 7 to 9. The value, not the position, is sent.
    ''' </summary>
    Enum eAreaStrainComponent
        ''' <summary>
        ''' Strain11 also seeds the shared default strain selection, so it is the component chosen
        ''' before any Apply when the pattern has it.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain11")>
        Strain11 = 1
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain22")>
        Strain22 = 2
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain12")>
        Strain12 = 3
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain13")>
        Strain13 = 13
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain23")>
        Strain23 = 14
        ''' <summary>
        ''' The full label, including the text in parentheses, is the string that is saved and
        ''' mapped back in Apply. Shortening it changes the key.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Strain33 (not for shells)")>
        Strain33 = 15
        ''' <summary>
        ''' The curvatures are 7 to 9 while 4 to 6 and 10 to 12 belong to no member. A label
        ''' therefore reaches its number only through its description, never through its position in
        ''' the list.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Curvature11")>
        Curvature11 = 7
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Curvature22")>
        Curvature22 = 8
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Curvature12")>
        Curvature12 = 9
    End Enum
    ''' <summary>
    ''' Surface choice for the wind pressure coefficient display. Its value, 1 to 3, becomes the
    ''' last callback argument. DoNewActions fills the list in this order, and no other method of
    ''' this class adds to it or clears it.
    ''' </summary>
    Enum eAreaWindPressureCoefficientSurface
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Windward")>
        Windward = 1
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("Other")>
        Other = 2
        ''' <summary>
        ''' This enum and eAreaUniformToFrameDistribution both label value 3 as "All". Each lookup
        ''' in Apply passes its own enum type, so the shared text maps to the right member.
        ''' </summary>
        <DisplayLoadAssignsAreaObjectsViewModel.cDescription("All")>
        All = 3
    End Enum
#End Region

    Private _AreaObjectsExist As Boolean
    ''' <summary>
    ''' Translated label of the area local entry in the system list. Apply and both direction
    ''' builders compare selections against it to get code -1.
    ''' </summary>
    Private _LocalText As String
    ''' <summary>
    ''' Translated label of the current display system entry. Apply sends -2 for it. The direction
    ''' builders instead ask the model for the present system number. It is also the fallback
    ''' selection when a saved system name is no longer listed.
    ''' </summary>
    Private _CurrentDisplaySystemText As String
    Private _TopText As String
    Private _BottomText As String

    ''' <summary>
    ''' With no view action given, NotSpecified goes to the base constructor. Both constructors then
    ''' run the same DoNewActions setup, so any setup change belongs there and not in either
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors. Saved selections are restored into the fields first, so
    ''' the refresh calls below receive them as the desired names and keep them when still valid.
    ''' Refreshing first would replace them with defaults.
    ''' </summary>
    Private Sub DoNewActions()
        ' The labels are set before the restore and the list refreshes below, because
        ' UpdateCSysNameList inserts these two labels and every later comparison uses the same
        ' instance strings.
        _LocalText = GetTranslation("Area Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")
        ' Top and Bottom are not passed through GetTranslation. Apply compares against these same
        ' strings, and they must match the entries UpdateSurfacePressureFaceNameList adds.
        _TopText = "Top"
        _BottomText = "Bottom"
        '
        ' Restore last used settings
        '
        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForUniformContoursName = SavedSelectedCSysForUniformContoursName
        _SelectedCSysForUniformValuesName = SavedSelectedCSysForUniformValuesName
        _SelectedCSysForUniformToFrameContoursName = SavedSelectedCSysForUniformToFrameContoursName
        _SelectedCSysForUniformToFrameValuesName = SavedSelectedCSysForUniformToFrameValuesName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _SelectedUniformLoadContourDirectionName = SavedSelectedUniformLoadContourDirectionName
        _SelectedUniformToFrameLoadContourDirectionName = SavedSelectedUniformToFrameLoadContourDirectionName
        _SelectedUniformToFrameLoadContourDistributionName = SavedSelectedUniformToFrameLoadContourDistributionName
        _SelectedUniformToFrameLoadValueDistributionName = SavedSelectedUniformToFrameLoadValueDistributionName
        _SelectedUniformToFrameLoadResultantDistributionName = SavedSelectedUniformToFrameLoadResultantDistributionName
        _SelectedSurfacePressureContourFaceName = SavedSelectedSurfacePressureContourFaceName
        _SelectedSurfacePressureValueFaceName = SavedSelectedSurfacePressureValueFaceName
        _SelectedStrainComponentName = SavedSelectedStrainComponentName
        _SelectedWindPressureSurfaceName = SavedSelectedWindPressureSurfaceName
        '
        ' Add Supplemental Radio Buttons
        '
        _UniformToFrameLoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.OneWay, False))
        _UniformToFrameLoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.TwoWay, False))
        _UniformToFrameLoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.Both, False))
        ' UpdateStrainComponentNameList rebuilds this list from the pattern's components during
        ' the LoadAssignsChanged call below. This first fill is therefore replaced before the
        ' window is used.
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain11, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain22, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain12, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain13, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain23, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain33, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature11, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature22, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature12, False))

        _WindPressureSurfaceNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaWindPressureCoefficientSurface.Windward, False))
        _WindPressureSurfaceNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaWindPressureCoefficientSurface.Other, False))
        _WindPressureSurfaceNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaWindPressureCoefficientSurface.All, False))
        CreateView(ViewEnum.DisplayLoadAssignsAreaObjects, Nothing)
        ' The same three events are detached in RemoveEventHandlers. Keep the two sets matched,
        ' because an attached handler keeps this view model reachable and reacting after its
        ' window is gone.
        AddHandler Events.AreaLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        ' LoadAssignsChanged looks up _SelectedLoadPatternName and may reset LoadType from the
        ' result, so it runs after the pattern and coordinate system refresh.
        LoadPatternsChanged()
        ' This rebuilds the system list and both direction lists, so valid directions exist before
        ' LoadAssignsChanged raises the Selected flags.
        CoordSystemsChanged()
        LoadAssignsChanged()
        If View IsNot Nothing Then
            ' The Activated hook needs a view, which is why CreateView runs before it.
            AddHandler View.Activated, AddressOf FormActivated
        End If
        ' Called once directly so the state is filled even when no view was created. Later
        ' activations repeat it through the handler.
        FormActivated(Nothing, Nothing)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Shared defaults used until the first Apply saves new ones. Uniform Load Values is the type
    ''' shown on first opening.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.UniformLoadValues
    ''' <summary>
    ''' Read into _SelectedLoadPatternName in DoNewActions and written back by SaveSharedData. Apply
    ''' looks up this saved copy, not the field.
    ''' </summary>
    Private Shared SavedSelectedLoadPatternName As String = ""
    ''' <summary>
    ''' Backing field of LoadType. LoadAssignsChanged, through ResetToDefaultAssignmentType, writes
    ''' it directly. That path raises LoadType alone, and the caller raises the Selected flags
    ''' afterwards.
    ''' </summary>
    Private _LoadType As eLoadType
    ''' <summary>
    ''' The setter raises the Selected flags too, because each one depends on LoadType.
    ''' </summary>
    Public Property LoadType() As eLoadType
        Get
            Return Me._LoadType
        End Get
        Set(ByVal value As eLoadType)
            ' The field is stored before the notices, so each Selected getter that a binding reads
            ' on notice sees the new type.
            Me._LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
            ' Exactly ten Selected notices follow, one for each Selected property declared below.
            ' A new Selected property needs a notice here and in LoadAssignsChanged.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameResultantsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.WindPressureCoefficientContoursSelected))
        End Set
    End Property

    ''' <summary>
    ''' This field and the nine other existence fields are written only in LoadAssignsChanged,
    ''' copied from a single callback's results. Their getters raise nothing themselves;
    ''' LoadAssignsChanged raises them afterwards.
    ''' </summary>
    Private _UniformAssignsExist As Boolean
    ''' <summary>
    ''' One flag covers all three uniform types, contours, values and resultants, both in the
    ''' Selected getters and in the reset checks.
    ''' </summary>
    Public ReadOnly Property UniformAssignsExist() As Boolean
        Get
            Return _UniformAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Shared by the three uniform-to-frame types, contours, values and resultants.
    ''' </summary>
    Private _UniformToFrameAssignsExist As Boolean
    Public ReadOnly Property UniformToFrameAssignsExist() As Boolean
        Get
            Return _UniformToFrameAssignsExist
        End Get
    End Property

    Private _GravityAssignsExist As Boolean
    Public ReadOnly Property GravityAssignsExist() As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Shared by the surface pressure contour and value types. Each keeps its own face choice over
    ''' one common face list.
    ''' </summary>
    Private _SurfacePressureAssignsExist As Boolean
    Public ReadOnly Property SurfacePressureAssignsExist() As Boolean
        Get
            Return _SurfacePressureAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' No Selected property reads this flag. It feeds only the reset checks in LoadAssignsChanged,
    ''' the reset chain and LoadExists. The temperature, temperature gradient and rotate flags below
    ''' work the same way.
    ''' </summary>
    Private _PorePressureAssignsExist As Boolean
    Public ReadOnly Property PorePressureAssignsExist() As Boolean
        Get
            Return _PorePressureAssignsExist
        End Get
    End Property

    Private _TemperatureAssignsExist As Boolean
    Public ReadOnly Property TemperatureAssignsExist() As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property

    Private _TemperatureGradient33AssignsExist As Boolean
    Public ReadOnly Property TemperatureGradient33AssignsExist() As Boolean
        Get
            Return _TemperatureGradient33AssignsExist
        End Get
    End Property

    Private _StrainAssignsExist As Boolean
    Public ReadOnly Property StrainAssignsExist() As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    Private _RotateAssignsExist As Boolean
    Public ReadOnly Property RotateAssignsExist() As Boolean
        Get
            Return _RotateAssignsExist
        End Get
    End Property

    Private _WindPressureAssignsExist As Boolean
    Public ReadOnly Property WindPressureAssignsExist() As Boolean
        Get
            Return _WindPressureAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Each Selected flag is true only when its type is chosen and the pattern has assigns of that
    ''' kind, so a type without assigns never reports as selected.
    ''' </summary>
    Public ReadOnly Property UniformContoursSelected() As Boolean
        Get
            ' Example: with LoadType 1 and no uniform assigns this returns False even though
            ' LoadType is 1. With uniform assigns it returns True.
            Return (_LoadType = eLoadType.UniformLoadContours AndAlso _UniformAssignsExist)
        End Get
    End Property

    Public ReadOnly Property UniformValuesSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.UniformLoadValues AndAlso _UniformAssignsExist)
        End Get
    End Property

    Public ReadOnly Property UniformToFrameContoursSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.UniformLoadToFrameContours AndAlso _UniformToFrameAssignsExist)
        End Get
    End Property

    Public ReadOnly Property UniformToFrameValuesSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.UniformLoadToFrameValues AndAlso _UniformToFrameAssignsExist)
        End Get
    End Property

    Public ReadOnly Property UniformToFrameResultantsSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.UniformLoadToFrameResultants AndAlso _UniformToFrameAssignsExist)
        End Get
    End Property

    Public ReadOnly Property GravityMultipliersSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist)
        End Get
    End Property

    Public ReadOnly Property SurfacePressureContoursSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.SurfacePressureContours AndAlso _SurfacePressureAssignsExist)
        End Get
    End Property

    Public ReadOnly Property SurfacePressureValuesSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.SurfacePressureValues AndAlso _SurfacePressureAssignsExist)
        End Get
    End Property

    Public ReadOnly Property StrainLoadsSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist)
        End Get
    End Property

    Public ReadOnly Property WindPressureCoefficientContoursSelected() As Boolean
        Get
            Return (_LoadType = eLoadType.WindPressureCoefficientContours AndAlso _WindPressureAssignsExist)
        End Get
    End Property

    ''' <summary>
    ''' Holds the two fixed labels plus the name of each alive model system, sorted together.
    ''' UpdateCSysNameList clears and refills it in full each time.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' Each read returns a fresh copy, so callers cannot change the stored list.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                _List.Add(_CSysNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' One saved system per type that takes a system in Apply, so switching types does not carry
    ''' one type's system over to another.
    ''' </summary>
    Private Shared SavedSelectedCSysForUniformContoursName As String = ""
    Private Shared SavedSelectedCSysForUniformValuesName As String = ""
    Private Shared SavedSelectedCSysForUniformToFrameContoursName As String = ""
    Private Shared SavedSelectedCSysForUniformToFrameValuesName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""

    Private _SelectedCSysForUniformContoursName As String
    ''' <summary>
    ''' Changing this system rebuilds the contour direction list, since the valid directions depend
    ''' on it. The current direction is kept when still offered.
    ''' </summary>
    Public Property SelectedCSysForUniformContoursName() As String
        Get
            Return Me._SelectedCSysForUniformContoursName
        End Get
        Set(ByVal value As String)
            ' The field is set before the rebuild because
            ' UpdateUniformLoadContourDirectionNameList reads this field to choose Local or global
            ' directions.
            Me._SelectedCSysForUniformContoursName = value
            ' Passing the current direction keeps it when the new system still offers it. For
            ' example, X survives a change between two global systems, while Local 2 is dropped
            ' for the default once a global system is picked.
            UpdateUniformLoadContourDirectionNameList(_SelectedUniformLoadContourDirectionName)
        End Set
    End Property

    Private _SelectedCSysForUniformValuesName As String
    ''' <summary>
    ''' Values have no direction choice, so no list is rebuilt here.
    ''' </summary>
    Public Property SelectedCSysForUniformValuesName() As String
        Get
            Return Me._SelectedCSysForUniformValuesName
        End Get
        Set(ByVal value As String)
            Me._SelectedCSysForUniformValuesName = value
        End Set
    End Property
    ''' <summary>
    ''' Like the uniform contour system, this rebuilds its own direction list on change.
    ''' </summary>
    Private _SelectedCSysForUniformToFrameContoursName As String
    Public Property SelectedCSysForUniformToFrameContoursName() As String
        Get
            Return Me._SelectedCSysForUniformToFrameContoursName
        End Get
        Set(ByVal value As String)
            ' Set first, since UpdateUniformToFrameContourDirectionNameList reads this field to
            ' decide the options.
            Me._SelectedCSysForUniformToFrameContoursName = value
            UpdateUniformToFrameContourDirectionNameList(_SelectedUniformToFrameLoadContourDirectionName)
        End Set
    End Property

    ''' <summary>
    ''' Uniform-to-frame values take a system but no direction, so this setter only stores the name.
    ''' </summary>
    Private _SelectedCSysForUniformToFrameValuesName As String
    Public Property SelectedCSysForUniformToFrameValuesName() As String
        Get
            Return Me._SelectedCSysForUniformToFrameValuesName
        End Get
        Set(ByVal value As String)
            Me._SelectedCSysForUniformToFrameValuesName = value
        End Set
    End Property
    ''' <summary>
    ''' Gravity multipliers take a system choice only. Apply sends direction code 10 for them
    ''' whatever is chosen here.
    ''' </summary>
    Private _SelectedCSysForGravityName As String
    Public Property SelectedCSysForGravityName() As String
        Get
            Return Me._SelectedCSysForGravityName
        End Get
        Set(ByVal value As String)
            Me._SelectedCSysForGravityName = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt by UpdateUniformLoadContourDirectionNameList whenever the uniform contour system or
    ''' the system list changes. The getter returns a copy.
    ''' </summary>
    Private _UniformLoadContourDirectionNameList As New List(Of String)
    Public ReadOnly Property UniformLoadContourDirectionNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _UniformLoadContourDirectionNameList.Count - 1
                _List.Add(_UniformLoadContourDirectionNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' With no saved direction, the first rebuild picks the default for the system: Local 3 for
    ''' area local, Gravity for system 1 and Z otherwise.
    ''' </summary>
    Private Shared SavedSelectedUniformLoadContourDirectionName As String = ""

    ''' <summary>
    ''' The setter does not check the name against the list. The next rebuild replaces a name that
    ''' the list does not contain.
    ''' </summary>
    Private _SelectedUniformLoadContourDirectionName As String
    Public Property SelectedUniformLoadContourDirectionName() As String
        Get
            Return Me._SelectedUniformLoadContourDirectionName
        End Get
        Set(ByVal value As String)
            Me._SelectedUniformLoadContourDirectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from the uniform contour direction list because the uniform-to-frame contour type
    ''' has its own system selection and so its own options.
    ''' </summary>
    Private _UniformToFrameLoadContourDirectionNameList As New List(Of String)
    Public ReadOnly Property UniformToFrameLoadContourDirectionNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _UniformToFrameLoadContourDirectionNameList.Count - 1
                _List.Add(_UniformToFrameLoadContourDirectionNameList(i))
            Next i
            Return _List
        End Get
    End Property

    Private _SelectedUniformToFrameLoadContourDirectionName As String
    Public Property SelectedUniformToFrameLoadContourDirectionName() As String
        Get
            Return Me._SelectedUniformToFrameLoadContourDirectionName
        End Get
        Set(ByVal value As String)
            Me._SelectedUniformToFrameLoadContourDirectionName = value
        End Set
    End Property

    Private Shared SavedSelectedUniformToFrameLoadContourDirectionName As String = ""
    ''' <summary>
    ''' The three distribution choices default to the "All" label of Both.
    ''' </summary>
    Private Shared SavedSelectedUniformToFrameLoadContourDistributionName As String = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.Both, False)
    Private Shared SavedSelectedUniformToFrameLoadValueDistributionName As String = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.Both, False)
    Private Shared SavedSelectedUniformToFrameLoadResultantDistributionName As String = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformToFrameDistribution.Both, False)

    ''' <summary>
    ''' Filled once in DoNewActions with the three labels. The contour, value and resultant
    ''' distribution selections all choose from this one list.
    ''' </summary>
    Private _UniformToFrameLoadDistributionNameList As New List(Of String)
    Public ReadOnly Property UniformToFrameLoadDistributionNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _UniformToFrameLoadDistributionNameList.Count - 1
                _List.Add(_UniformToFrameLoadDistributionNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' Stored without checking. Apply maps the saved text back to 1, 2 or 3 with
    ''' GetEnumIntegerValueFromDescription.
    ''' </summary>
    Private _SelectedUniformToFrameLoadContourDistributionName As String
    Public Property SelectedUniformToFrameLoadContourDistributionName() As String
        Get
            Return _SelectedUniformToFrameLoadContourDistributionName
        End Get
        Set(ByVal value As String)
            _SelectedUniformToFrameLoadContourDistributionName = value
        End Set
    End Property

    Private _SelectedUniformToFrameLoadValueDistributionName As String
    Public Property SelectedUniformToFrameLoadValueDistributionName() As String
        Get
            Return _SelectedUniformToFrameLoadValueDistributionName
        End Get
        Set(ByVal value As String)
            _SelectedUniformToFrameLoadValueDistributionName = value
        End Set
    End Property

    Private _SelectedUniformToFrameLoadResultantDistributionName As String
    Public Property SelectedUniformToFrameLoadResultantDistributionName() As String
        Get
            Return _SelectedUniformToFrameLoadResultantDistributionName
        End Get
        Set(ByVal value As String)
            _SelectedUniformToFrameLoadResultantDistributionName = value
        End Set
    End Property

#Region "Surface Pressure"
    ''' <summary>
    ''' Holds Top, Bottom and numbered faces for the selected pattern, as built by
    ''' UpdateSurfacePressureFaceNameList. The contour and value face selections both pick from it.
    ''' </summary>
    Private _SurfacePressureFaceNameList As New List(Of String)
    Public ReadOnly Property SurfacePressureFaceNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _SurfacePressureFaceNameList.Count - 1
                _List.Add(_SurfacePressureFaceNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' With no saved face, the first refresh chooses the first face listed for the pattern.
    ''' </summary>
    Private Shared SavedSelectedSurfacePressureContourFaceName As String = ""

    Private _SelectedSurfacePressureContourFaceName As String
    Public Property SelectedSurfacePressureContourFaceName() As String
        Get
            Return Me._SelectedSurfacePressureContourFaceName
        End Get
        Set(ByVal value As String)
            Me._SelectedSurfacePressureContourFaceName = value
        End Set
    End Property

    Private Shared SavedSelectedSurfacePressureValueFaceName As String = ""

    ''' <summary>
    ''' The value face is tracked apart from the contour face, so switching between the two pressure
    ''' types restores each one's own face.
    ''' </summary>
    Private _SelectedSurfacePressureValueFaceName As String
    Public Property SelectedSurfacePressureValueFaceName() As String
        Get
            Return Me._SelectedSurfacePressureValueFaceName
        End Get
        Set(ByVal value As String)
            Me._SelectedSurfacePressureValueFaceName = value
        End Set
    End Property
#End Region

#Region "Strain"
    ''' <summary>
    ''' DoNewActions first fills it with all nine descriptions. UpdateStrainComponentNameList then
    ''' narrows it to the components of the selected pattern.
    ''' </summary>
    Private _StrainComponentNameList As New List(Of String)
    Public ReadOnly Property StrainComponentNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _StrainComponentNameList.Count - 1
                _List.Add(_StrainComponentNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' Strain11 is the first component offered when nothing has been saved.
    ''' </summary>
    Private Shared SavedSelectedStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain11, False)

    ''' <summary>
    ''' This becomes Nothing when the pattern has no strain components. SaveSharedData copies that
    ''' Nothing, and Apply tests the saved copy before mapping it.
    ''' </summary>
    Private _SelectedStrainComponentName As String
    Public Property SelectedStrainComponentName() As String
        Get
            Return Me._SelectedStrainComponentName
        End Get
        Set(ByVal value As String)
            Me._SelectedStrainComponentName = value
        End Set
    End Property
#End Region

#Region "Presure Coefficient"
    Private _WindPressureSurfaceNameList As New List(Of String)
    Public ReadOnly Property WindPressureSurfaceNameList() As List(Of String)
        Get
            Dim _List As New List(Of String)
            For i As Integer = 0 To _WindPressureSurfaceNameList.Count - 1
                _List.Add(_WindPressureSurfaceNameList(i))
            Next i
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' Windward is the choice shown before any Apply has saved another surface.
    ''' </summary>
    Private Shared SavedSelectedWindPressureSurfaceName As String = cEnumTypeConverter.GetEnumDescription(eAreaWindPressureCoefficientSurface.Windward, False)
    Private _SelectedWindPressureSurfaceName As String
    Public Property SelectedWindPressureSurfaceName() As String
        Get
            Return Me._SelectedWindPressureSurfaceName
        End Get
        Set(ByVal value As String)
            Me._SelectedWindPressureSurfaceName = value
        End Set
    End Property
#End Region

#End Region

#Region "View String Properties"
    ''' <summary>
    ''' Translation key for this view model. Each txt property below passes its English text to
    ''' GetTranslation on every read, so nothing is cached here.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayLoadAssignsAreaObjects"
        End Get
    End Property

    ''' <summary>
    ''' Window title text, translated on each read.
    ''' </summary>
    Public ReadOnly Property txtDisplayLoadAssignsAreaObjects() As String
        Get
            Return GetTranslation("Display Load Assigns - Area Objects")
        End Get
    End Property

    Public ReadOnly Property txtUniformLoadContours() As String
        Get
            Return GetTranslation("Uniform Load Contours")
        End Get
    End Property
    Public ReadOnly Property txtDirection() As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadValues() As String
        Get
            Return GetTranslation("Uniform Load Values")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadResultants() As String
        Get
            Return GetTranslation("Uniform Load Resultants")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadtoFrameContours() As String
        Get
            Return GetTranslation("Uniform Load to Frame Contours")
        End Get
    End Property
    Public ReadOnly Property txtDistribution() As String
        Get
            Return GetTranslation("Distribution")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadtoFrameValues() As String
        Get
            Return GetTranslation("Uniform Load to Frame Values")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadtoFrameResultants() As String
        Get
            Return GetTranslation("Uniform Load to Frame Resultants")
        End Get
    End Property
    Public ReadOnly Property txtGravityMultipliers() As String
        Get
            Return GetTranslation("Gravity Multipliers")
        End Get
    End Property
    Public ReadOnly Property txtSurfacePressureContours() As String
        Get
            Return GetTranslation("Surface Pressure Contours")
        End Get
    End Property
    Public ReadOnly Property txtFace() As String
        Get
            Return GetTranslation("Face")
        End Get
    End Property
    Public ReadOnly Property txtSurfacePressureValues() As String
        Get
            Return GetTranslation("Surface Pressure Values")
        End Get
    End Property
    Public ReadOnly Property txtPorePressureContours() As String
        Get
            Return GetTranslation("Pore Pressure Contours")
        End Get
    End Property
    Public ReadOnly Property txtPorePressureValues() As String
        Get
            Return GetTranslation("Pore Pressure Values")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureContours() As String
        Get
            Return GetTranslation("Temperature Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureValues() As String
        Get
            Return GetTranslation("Temperature Values")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Contours() As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Values() As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Values")
        End Get
    End Property
    Public ReadOnly Property txtStrainLoads() As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property
    Public ReadOnly Property txtComponent() As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtRotateLoads() As String
        Get
            Return GetTranslation("Rotate Loads")
        End Get
    End Property
    Public ReadOnly Property txtWindPressureCoefficientContours() As String
        Get
            Return GetTranslation("Wind Pressure Coefficient Contours")
        End Get
    End Property
    Public ReadOnly Property txtSurface() As String
        Get
            Return GetTranslation("Surface")
        End Get
    End Property
    Public ReadOnly Property txtWindPressureCoefficientValues() As String
        Get
            Return GetTranslation("Wind Pressure Coefficient Values")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Help topic entry for this dialog in the SAP2000 help topic enum.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayLoadAssignsAreaObjects
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Display_Load_Assigns_Area_Objects
        End Get
    End Property

    ''' <summary>
    ''' Runs on every activation of the window. It reads object existence, patterns, coordinate
    ''' systems and assigns again, so changes made while the window was inactive show up before the
    ''' Apply and OK state is updated.
    ''' </summary>
    Private Shadows Sub FormActivated(sender As Object, e As EventArgs)
        ' Area object existence is read fresh on each activation, before the list refreshes and
        ' before the Apply and OK updates that close this method.
        _ObjectsExist = CallBackDefinitions.GetAreaObjectsExist.Invoke()
        ' Same refresh order as construction: patterns, then systems, which also rebuild the
        ' direction lists, then assigns, which use the current pattern choice.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' Sends the display request. Everything below reads the Saved* shared fields, not the instance
    ''' fields, so the save step above must stay before the lookups. Moving it later would send the
    ''' choices from the previous Apply. An invalid view exits before anything is saved.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        '
        ' Validate data on the View
        '
        If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Exit Sub
        '
        ' Save Shared Data
        '
        SaveSharedData()
        '
        ' Validate the form
        '
        Dim _LoadPatternNumber As Integer = 0
        ' Each of these is given a value on every path below before the callback, so none reaches
        ' the callback unset.
        Dim _CoordSystemNumber As Integer
        Dim _FaceNumber1 As Integer
        Dim _SurfaceNumber As Integer
        '
        ' Validate the data
        '
        _LoadPatternNumber = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim _Name As String = ""
        ' Only these five load types carry a coordinate system choice. For the rest, _Name stays
        ' empty and goes through the index lookup below.
        Select Case SavedLoadType
            Case eLoadType.UniformLoadContours
                _Name = SavedSelectedCSysForUniformContoursName
            Case eLoadType.UniformLoadValues
                _Name = SavedSelectedCSysForUniformValuesName
            Case eLoadType.UniformLoadToFrameContours
                _Name = SavedSelectedCSysForUniformToFrameContoursName
            Case eLoadType.UniformLoadToFrameValues
                _Name = SavedSelectedCSysForUniformToFrameValuesName
            Case eLoadType.GravityMultipliers
                _Name = SavedSelectedCSysForGravityName
        End Select
        ' -1 and -2 are the codes for the two fixed entries that UpdateCSysNameList adds. Any
        ' other name is turned into its index among the model's coordinate systems. Both texts
        ' come from GetTranslation, so the comparison is against the same translated label the
        ' list showed.
        _CoordSystemNumber = 1
        ' Apply uses plain equality here while the direction builders use StrCompX. Both compare
        ' against the same two instance labels.
        If _Name = _LocalText Then
            _CoordSystemNumber = -1
        ElseIf _Name = _CurrentDisplaySystemText Then
            _CoordSystemNumber = -2
        Else
            ' A user system name is looked up among SAPData.NumberCoordSystems entries, the same
            ' count UpdateCSysNameList walked when it listed alive names.
            _CoordSystemNumber = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _Name)
        End If

        ' Direction only matters for the two contour types. Every other type sends Gravity, enum
        ' value 10.
        Dim _Direction As Integer = eAreaUniformLoadContourDirection.Gravity
        Select Case SavedLoadType
            Case eLoadType.UniformLoadContours
                ' Example: a saved direction of "Z" maps back to 6 and "Gravity" to 10, since the
                ' labels are the enum descriptions.
                _Direction = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformLoadContourDirection), SavedSelectedUniformLoadContourDirectionName, False)
            Case eLoadType.UniformLoadToFrameContours
                ' The uniform-to-frame contour type reads its own saved direction, not the uniform
                ' one. The two can differ.
                _Direction = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformLoadContourDirection), SavedSelectedUniformToFrameLoadContourDirectionName, False)
        End Select

        ' Distribution only matters for the three uniform-to-frame types, and the rest send Both,
        ' value 3. The saved name is the description, so "All" maps back to 3.
        Dim _Distribution As Integer = eAreaUniformToFrameDistribution.Both
        Select Case SavedLoadType
            Case eLoadType.UniformLoadToFrameContours
                ' Example: a saved "Two Way" gives 2. The default "All" gives 3, the value of
                ' Both.
                _Distribution = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformToFrameDistribution), SavedSelectedUniformToFrameLoadContourDistributionName, False)
            Case eLoadType.UniformLoadToFrameValues
                _Distribution = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformToFrameDistribution), SavedSelectedUniformToFrameLoadValueDistributionName, False)
            Case eLoadType.UniformLoadToFrameResultants
                _Distribution = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformToFrameDistribution), SavedSelectedUniformToFrameLoadResultantDistributionName, False)
        End Select

        ' Face codes use the same mapping that UpdateSurfacePressureFaceNameList uses to build the
        ' list: Top is -2, Bottom is -1, and any other entry is the face number shown as text, so
        ' "3" gives 3. The two mappings must change together. Types other than surface pressure,
        ' and an empty selection, send -2.
        _FaceNumber1 = -2
        Select Case SavedLoadType
            Case eLoadType.SurfacePressureContours
                ' Contours and values read their own saved face, matching the two selections that
                ' UpdateSurfacePressureFaceNameList keeps.
                _Name = SavedSelectedSurfacePressureContourFaceName
            Case eLoadType.SurfacePressureValues
                _Name = SavedSelectedSurfacePressureValueFaceName
            Case Else
                ' _Name still holds the system name from the lookup above, so it is cleared here
                ' to stop that name being read as a face.
                _Name = ""
        End Select
        ' An empty face name keeps the -2 set above, the same code that Top gives.
        If Not _Name = "" Then
            If StrCompX(_TopText, _Name) Then
                _FaceNumber1 = -2
            ElseIf StrCompX(_BottomText, _Name) Then
                _FaceNumber1 = -1
            Else
                ' Any entry other than Top or Bottom must be an integer string here.
                _FaceNumber1 = CInt(_Name)
            End If
        End If

        ' This holds the strain component's enum value, not its list position: "Curvature11" sends
        ' 7 and "Strain13" sends 13. When the pattern has no strain components the selection is
        ' Nothing and 1 is sent.
        _SurfaceNumber = 1
        If SavedSelectedStrainComponentName IsNot Nothing Then
            _SurfaceNumber = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaStrainComponent), SavedSelectedStrainComponentName, False)
        End If

        ' Windward, Other and All send 1, 2 and 3.
        Dim _PressureCoefficientSurfaceNumber As Integer = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(DisplayLoadAssignsAreaObjectsViewModel.eAreaWindPressureCoefficientSurface), SavedSelectedWindPressureSurfaceName, False)
        '                                                           1.LoadType
        '                                                                          2.LoadPatternNumber
        '                                                                                             3.CSysNumber
        '                                                                                                                4.DirectionNumber
        '                                                                                                                             5.Uniform to frame load distribution
        '                                                                                                                                            6.Face1
        '                                                                                                                                                          7.Surface number for strains
        '                                                                                                                                                                          8 Pressure Coefficient Surface Number
        CallBackDefinitions.DisplayLoadAssignsAreaObjects.Invoke(SavedLoadType, _LoadPatternNumber, _CoordSystemNumber, _Direction, _Distribution, _FaceNumber1, _SurfaceNumber, _PressureCoefficientSurfaceNumber)
    End Sub

    ''' <summary>
    ''' Copies the current choices into the shared fields. They are Shared, so they outlive this
    ''' window and seed every later instance through DoNewActions.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        ' Each field that DoNewActions restores is copied here one to one. A new remembered choice
        ' needs a line in both methods or it is lost between windows.
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForUniformContoursName = _SelectedCSysForUniformContoursName
        SavedSelectedCSysForUniformValuesName = _SelectedCSysForUniformValuesName
        SavedSelectedCSysForUniformToFrameContoursName = _SelectedCSysForUniformToFrameContoursName
        SavedSelectedCSysForUniformToFrameValuesName = _SelectedCSysForUniformToFrameValuesName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedSelectedUniformLoadContourDirectionName = _SelectedUniformLoadContourDirectionName
        SavedSelectedUniformToFrameLoadContourDirectionName = _SelectedUniformToFrameLoadContourDirectionName
        SavedSelectedUniformToFrameLoadContourDistributionName = _SelectedUniformToFrameLoadContourDistributionName
        SavedSelectedUniformToFrameLoadValueDistributionName = _SelectedUniformToFrameLoadValueDistributionName
        SavedSelectedUniformToFrameLoadResultantDistributionName = _SelectedUniformToFrameLoadResultantDistributionName
        SavedSelectedSurfacePressureContourFaceName = _SelectedSurfacePressureContourFaceName
        SavedSelectedSurfacePressureValueFaceName = _SelectedSurfacePressureValueFaceName
        ' A Nothing strain selection is saved as Nothing, which is why Apply checks for it before
        ' mapping.
        SavedSelectedStrainComponentName = _SelectedStrainComponentName
        SavedSelectedWindPressureSurfaceName = _SelectedWindPressureSurfaceName
    End Sub

    Protected Overrides Sub UnitsWereChanged()
        ' Not used
    End Sub
    ''' <summary>
    ''' Rebuilds which kinds of assigns exist for the selected pattern and moves LoadType off a type
    ''' that has none.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
        '
        ' Update Load Assigment which exists
        '
        Dim _LoadPatternNumber As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        ' Every flag starts False before the callback is invoked.
        Dim _UniformLoadAssignsExist As Boolean = False
        Dim _UniformToFrameLoadAssignsExist As Boolean = False
        Dim _GravityLoadAssignsExist As Boolean = False
        Dim _SurfacePressureLoadAssignsExist As Boolean = False
        Dim _PorePressureLoadAssignsExist As Boolean = False
        Dim _TemperatureLoadAssignsExist As Boolean = False
        Dim _TemperatureGradient33LoadAssignsExist As Boolean = False
        Dim _StrainLoadAssignsExist As Boolean = False
        Dim _RotateLoadAssignsExist As Boolean = False
        Dim _WindPressureLoadAssignsExist As Boolean = False

        ' The ten locals are read back after the call, so the callback sets them through its
        ' parameters. Their order follows eLoadType's groups: uniform, uniform to frame, gravity,
        ' surface pressure, pore pressure, temperature, gradient, strain, rotate and wind.
        CallBackDefinitions.GetAreaLoadAssignsExist.Invoke(_LoadPatternNumber,
                                                           _UniformLoadAssignsExist,
                                                           _UniformToFrameLoadAssignsExist,
                                                           _GravityLoadAssignsExist,
                                                           _SurfacePressureLoadAssignsExist,
                                                           _PorePressureLoadAssignsExist,
                                                           _TemperatureLoadAssignsExist,
                                                           _TemperatureGradient33LoadAssignsExist,
                                                           _StrainLoadAssignsExist,
                                                           _RotateLoadAssignsExist,
                                                           _WindPressureLoadAssignsExist)
        ' Fields are updated only after the callback returns, so the reset checks below see one
        ' complete set of flags.
        _UniformAssignsExist = _UniformLoadAssignsExist
        _UniformToFrameAssignsExist = _UniformToFrameLoadAssignsExist
        _GravityAssignsExist = _GravityLoadAssignsExist
        _SurfacePressureAssignsExist = _SurfacePressureLoadAssignsExist
        _PorePressureAssignsExist = _PorePressureLoadAssignsExist
        _TemperatureAssignsExist = _TemperatureLoadAssignsExist
        _TemperatureGradient33AssignsExist = _TemperatureGradient33LoadAssignsExist
        _StrainAssignsExist = _StrainLoadAssignsExist
        _RotateAssignsExist = _RotateLoadAssignsExist
        _WindPressureAssignsExist = _WindPressureLoadAssignsExist
        '
        ' If this assigntype doesn't exist, set to a default type
        '
        If _LoadType = eLoadType.UniformLoadContours AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadValues AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadResultants AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadToFrameContours AndAlso Not _UniformToFrameAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadToFrameValues AndAlso Not _UniformToFrameAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadToFrameResultants AndAlso Not _UniformToFrameAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.GravityMultipliers AndAlso Not _GravityAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureContours AndAlso Not _SurfacePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureValues AndAlso Not _SurfacePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureContours AndAlso Not _PorePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureValues AndAlso Not _PorePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Contours AndAlso Not _TemperatureGradient33AssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Values AndAlso Not _TemperatureGradient33AssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso Not _StrainAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.RotateLoads AndAlso Not _RotateAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.WindPressureCoefficientContours AndAlso Not _WindPressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.WindPressureCoefficientValues AndAlso Not _WindPressureAssignsExist Then
            ResetToDefaultAssignmentType()
        End If
        ' The strain and face lists depend on the selected pattern, so they are rebuilt here,
        ' keeping the current choices when still present.
        UpdateStrainComponentNameList(_SelectedStrainComponentName)
        ' The contour and value faces are passed separately, so each keeps its own choice when it
        ' is still listed.
        UpdateSurfacePressureFaceNameList(_SelectedSurfacePressureContourFaceName, _SelectedSurfacePressureValueFaceName)
        ' The existence and Selected flags are raised only after every field is set, so bindings
        ' read a consistent state.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.PorePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.TemperatureGradient33AssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.RotateAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.WindPressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformContoursSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameContoursSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.UniformToFrameResultantsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureContoursSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, Boolean)(Function(obj) obj.WindPressureCoefficientContoursSelected))
        ' Apply and OK state is refreshed last, after the flags that LoadExists reads have been
        ' updated.
        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' True when the selected pattern has area assigns of any kind.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        '
        ' Return True if any load exists
        '
        If _UniformAssignsExist Then Return True
        If _UniformToFrameAssignsExist Then Return True
        If _GravityAssignsExist Then Return True
        If _SurfacePressureAssignsExist Then Return True
        If _PorePressureAssignsExist Then Return True
        If _TemperatureAssignsExist Then Return True
        If _TemperatureGradient33AssignsExist Then Return True
        If _StrainAssignsExist Then Return True
        If _RotateAssignsExist Then Return True
        If _WindPressureAssignsExist Then Return True
        Return False
    End Function

    Private Sub CoordSystemsChanged()
        ' All five current selections are passed as the desired names, so each survives the
        ' rebuild as long as its system is still listed.
        UpdateCSysNameList(_SelectedCSysForUniformContoursName, _SelectedCSysForUniformValuesName, _SelectedCSysForUniformToFrameContoursName, _SelectedCSysForUniformToFrameValuesName, _SelectedCSysForGravityName)
    End Sub

    ''' <summary>
    ''' Rebuilds the coordinate system list and keeps each of the five selections when its name is
    ''' still present. Otherwise the selection falls back to the current display system, for example
    ''' after a system is deleted.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForUniformContours As String = "", Optional ByVal desiredSelectedNameForUniformValues As String = "", Optional ByVal desiredSelectedNameForUniformToFrameContours As String = "", Optional ByVal desiredSelectedNameForUniformToFrameValues As String = "", Optional ByVal desiredSelectedNameForGravity As String = "")
        '
        ' Update the List
        '
        _CSysNameList.Clear()
        ' The list is cleared first, then the callback receives SAPData's system count and system
        ' array, which the loop below reads to add names.
        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        '
        ' Add local and current display system
        '
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        '
        ' Add User System Names
        '
        For i = 1 To SAPData.NumberCoordSystems
            ' Systems are numbered from 1, and only alive ones are listed.
            If SAPData.CoordSystem(i).alive Then _CSysNameList.Add(SAPData.CoordSystem(i).csname)
        Next i
        '
        ' Sort the list
        '
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        '
        ' Determine the new selected value
        '
        If _CSysNameList.Count > 0 Then
            ' Each selection is resolved on its own. An empty name, or one no longer in the list,
            ' falls back to the current display system label, so a deleted system never stays
            ' selected.
            If desiredSelectedNameForUniformContours <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformContours) Then
                _SelectedCSysForUniformContoursName = desiredSelectedNameForUniformContours
            Else
                _SelectedCSysForUniformContoursName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForUniformValues <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformValues) Then
                _SelectedCSysForUniformValuesName = desiredSelectedNameForUniformValues
            Else
                _SelectedCSysForUniformValuesName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForUniformToFrameContours <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformToFrameContours) Then
                _SelectedCSysForUniformToFrameContoursName = desiredSelectedNameForUniformToFrameContours
            Else
                _SelectedCSysForUniformToFrameContoursName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForUniformToFrameValues <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformToFrameValues) Then
                _SelectedCSysForUniformToFrameValuesName = desiredSelectedNameForUniformToFrameValues
            Else
                _SelectedCSysForUniformToFrameValuesName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForUniformContoursName = Nothing
            _SelectedCSysForUniformValuesName = Nothing
            _SelectedCSysForUniformToFrameContoursName = Nothing
            _SelectedCSysForUniformToFrameValuesName = Nothing
            _SelectedCSysForGravityName = Nothing
        End If
        ' Notices go out for all five selections and the list even when nothing changed, so bound
        ' controls always re-read after a rebuild.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedCSysForUniformContoursName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedCSysForUniformValuesName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedCSysForUniformToFrameContoursName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedCSysForUniformToFrameValuesName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedCSysForGravityName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.CSysNameList))
        ' Both direction lists depend on the selected systems, so they are rebuilt after the
        ' selections settle.
        UpdateUniformLoadContourDirectionNameList(_SelectedUniformLoadContourDirectionName)
        UpdateUniformToFrameContourDirectionNameList(_SelectedUniformToFrameLoadContourDirectionName)
    End Sub

    ''' <summary>
    ''' Builds the direction choices for the contour system. Area local offers Local 1 to 3 and
    ''' defaults to Local 3. The current display system is resolved to its actual number so the same
    ''' rules apply to it. System 1 adds Gravity and defaults to it, and any other system offers X,
    ''' Y and Z and defaults to Z. For example, with Gravity selected, switching from system 1 to
    ''' another system falls back to Z.
    ''' </summary>
    Private Sub UpdateUniformLoadContourDirectionNameList(Optional ByVal desiredSelectedName As String = "")
        '
        ' Update the List
        '
        _UniformLoadContourDirectionNameList.Clear()
        ' Starts at 1 and is passed to the present-system callback on the current display system
        ' branch. The other two branches assign it directly.
        Dim _CoordSystemNumber As Integer = 1
        If StrCompX(_SelectedCSysForUniformContoursName, _LocalText) Then
            ' -1 marks area local here, matching the code that Apply sends for that entry.
            _CoordSystemNumber = -1
        ElseIf StrCompX(_SelectedCSysForUniformContoursName, _CurrentDisplaySystemText) Then
            ' Apply sends -2 for this entry, but here the actual present system number is needed
            ' to decide whether Gravity is offered.
            CallBackDefinitions.GetPresentCoordSystem.Invoke(_CoordSystemNumber)
        Else
            ' A user system is resolved to its index. Only -1 and 1 are tested below, so any other
            ' number offers X, Y and Z without Gravity.
            _CoordSystemNumber = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysForUniformContoursName)
        End If
        '
        ' Add possible names
        '
        If _CoordSystemNumber = -1 Then
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local1, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local2, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local3, False))
        Else
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.X, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Y, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Z, False))
            If _CoordSystemNumber = 1 Then
                _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Gravity, False))
            End If
        End If
        '
        ' Determine the new selected value
        '
        If _UniformLoadContourDirectionNameList.Count > 0 Then
            ' A desired name that the new list offers is kept. Otherwise the default follows the
            ' system code computed above, for example Local 3 after a switch to area local.
            If desiredSelectedName <> "" AndAlso _UniformLoadContourDirectionNameList.Contains(desiredSelectedName) Then
                _SelectedUniformLoadContourDirectionName = desiredSelectedName
            Else
                If _CoordSystemNumber = -1 Then
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local3, False)
                ElseIf _CoordSystemNumber = 1 Then
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Gravity, False)
                Else
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Z, False)
                End If
            End If
        Else
            _SelectedUniformLoadContourDirectionName = Nothing
        End If
        ' The selection is raised before the list. Both are raised after every field is final.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedUniformLoadContourDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.UniformLoadContourDirectionNameList))
    End Sub

    ''' <summary>
    ''' Same rules as UpdateUniformLoadContourDirectionNameList, applied to the uniform-to-frame
    ''' contour system and its own selection.
    ''' </summary>
    Private Sub UpdateUniformToFrameContourDirectionNameList(Optional ByVal desiredSelectedName As String = "")
        '
        ' Update the List
        '
        _UniformToFrameLoadContourDirectionNameList.Clear()
        ' Mirrors the uniform contour builder step for step. A change to the direction rules has
        ' to be made in both methods.
        Dim _CoordSystemNumber As Integer = 1
        If StrCompX(_SelectedCSysForUniformToFrameContoursName, _LocalText) Then
            _CoordSystemNumber = -1
        ElseIf StrCompX(_SelectedCSysForUniformToFrameContoursName, _CurrentDisplaySystemText) Then
            CallBackDefinitions.GetPresentCoordSystem.Invoke(_CoordSystemNumber)
        Else
            _CoordSystemNumber = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysForUniformToFrameContoursName)
        End If
        '
        ' Add possible names
        '
        If _CoordSystemNumber = -1 Then
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local1, False))
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local2, False))
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local3, False))
        Else
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.X, False))
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Y, False))
            _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Z, False))
            If _CoordSystemNumber = 1 Then
                _UniformToFrameLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Gravity, False))
            End If
        End If
        '
        ' Determine the new selected value
        '
        If _UniformToFrameLoadContourDirectionNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _UniformToFrameLoadContourDirectionNameList.Contains(desiredSelectedName) Then
                _SelectedUniformToFrameLoadContourDirectionName = desiredSelectedName
            Else
                If _CoordSystemNumber = -1 Then
                    _SelectedUniformToFrameLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Local3, False)
                ElseIf _CoordSystemNumber = 1 Then
                    _SelectedUniformToFrameLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Gravity, False)
                Else
                    _SelectedUniformToFrameLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(DisplayLoadAssignsAreaObjectsViewModel.eAreaUniformLoadContourDirection.Z, False)
                End If
            End If
        Else
            _SelectedUniformToFrameLoadContourDirectionName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedUniformToFrameLoadContourDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.UniformToFrameLoadContourDirectionNameList))
    End Sub

    Private Sub UpdateSurfacePressureFaceNameListOld(Optional ByVal desiredSelectedNameForContours As String = "", Optional ByVal desiredSelectedNameForValues As String = "")
        '
        ' Update the List
        '
        Dim _MaximumNumberOfAreaObjectPoints As Integer
        CallBackDefinitions.GetMaximumNumberOfAreaObjectPoints.Invoke(_MaximumNumberOfAreaObjectPoints)
        If _MaximumNumberOfAreaObjectPoints = 0 Then _MaximumNumberOfAreaObjectPoints = 4
        _SurfacePressureFaceNameList.Clear()
        _SurfacePressureFaceNameList.Add(_TopText)
        _SurfacePressureFaceNameList.Add(_BottomText)

        For i = 1 To _MaximumNumberOfAreaObjectPoints
            _SurfacePressureFaceNameList.Add(CStr(i))
        Next i
        '
        ' Determine the new selected value
        '
        If _SurfacePressureFaceNameList.Count > 0 Then
            If desiredSelectedNameForContours <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForContours) Then
                _SelectedSurfacePressureContourFaceName = desiredSelectedNameForContours
            Else
                _SelectedSurfacePressureContourFaceName = _TopText
            End If
            If desiredSelectedNameForValues <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForValues) Then
                _SelectedSurfacePressureValueFaceName = desiredSelectedNameForValues
            Else
                _SelectedSurfacePressureValueFaceName = _TopText
            End If
        Else
            _SelectedSurfacePressureContourFaceName = Nothing
            _SelectedSurfacePressureValueFaceName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedSurfacePressureContourFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedSurfacePressureValueFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.SurfacePressureFaceNameList))
    End Sub

    ''' <summary>
    ''' Lists only the components present in the selected pattern, in the enum's declaration order.
    ''' The previous choice is kept when still present, otherwise the first listed is chosen. The
    ''' selection is Nothing when the pattern has none.
    ''' </summary>
    Private Sub UpdateStrainComponentNameList(Optional ByVal desiredSelectedName As String = "")
        '
        ' Update the List
        '
        _StrainComponentNameList.Clear()
        ' Uses the window's current pattern, as LoadAssignsChanged does, so the listed components
        ' match the existence flags just computed.
        Dim _LoadPatternNumber As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        Dim _StrainComponents As List(Of eAreaStrainComponent) = Nothing
        ' The pattern's components come back through the second argument, which starts as Nothing.
        CallBackDefinitions.GetAreaStrainComponents.Invoke(_LoadPatternNumber, _StrainComponents)

        ' Each member is checked in declaration order, so that order sets the display order
        ' whatever order the callback returns. Example: a result of Curvature11 then Strain22
        ' lists Strain22 first.
        If _StrainComponents.Contains(eAreaStrainComponent.Strain11) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain11, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Strain22) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain22, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Strain12) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain12, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Strain13) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain13, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Strain23) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain23, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Strain33) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain33, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Curvature11) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature11, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Curvature22) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature22, False))
        End If
        If _StrainComponents.Contains(eAreaStrainComponent.Curvature12) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature12, False))
        End If

        '
        ' Determine the new selected value
        '
        If _StrainComponentNameList.Count > 0 Then
            ' Example: with Strain22 and Curvature11 present and Strain11 desired, Strain11 is
            ' absent, so Strain22, the first listed, is chosen.
            If desiredSelectedName <> "" AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
                _SelectedStrainComponentName = desiredSelectedName
            Else
                _SelectedStrainComponentName = _StrainComponentNameList(0)
            End If
        Else
            _SelectedStrainComponentName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedStrainComponentName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.StrainComponentNameList))

    End Sub


    ''' <summary>
    ''' Lists the faces the selected pattern has surface pressure on. -2 and -1 are shown as Top and
    ''' Bottom and other faces by number, which is the inverse of the face mapping in Apply. Both
    ''' selections default to the first listed face and are Nothing when there are none.
    ''' </summary>
    Private Sub UpdateSurfacePressureFaceNameList(Optional ByVal desiredSelectedNameForContours As String = "", Optional ByVal desiredSelectedNameForValues As String = "")
        '
        ' Update the List
        '
        _SurfacePressureFaceNameList.Clear()
        ' The face list follows the window's current pattern, the same pattern used for the
        ' existence flags.
        Dim _LoadPatternNumber As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        Dim _Faces As List(Of Integer) = Nothing
        CallBackDefinitions.GetAreaSurfacePressureFaces.Invoke(_LoadPatternNumber, _Faces)
        ' Faces keep the callback's order, and nothing is sorted. Example: faces -2 and 3 give the
        ' list Top, 3, and Apply later maps those back to -2 and 3.
        For i = 0 To _Faces.Count - 1
            If _Faces(i) = -2 Then
                _SurfacePressureFaceNameList.Add(_TopText)
            ElseIf _Faces(i) = -1 Then
                _SurfacePressureFaceNameList.Add(_BottomText)
            Else
                _SurfacePressureFaceNameList.Add(CStr(_Faces(i)))
            End If
        Next i
        '
        ' Determine the new selected value
        '
        If _SurfacePressureFaceNameList.Count > 0 Then
            ' Example: a desired contour face of 3 that is no longer listed, with Top first,
            ' becomes Top. The value face is settled independently below.
            If desiredSelectedNameForContours <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForContours) Then
                _SelectedSurfacePressureContourFaceName = desiredSelectedNameForContours
            Else
                _SelectedSurfacePressureContourFaceName = _SurfacePressureFaceNameList(0)
            End If
            If desiredSelectedNameForValues <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForValues) Then
                _SelectedSurfacePressureValueFaceName = desiredSelectedNameForValues
            Else
                _SelectedSurfacePressureValueFaceName = _SurfacePressureFaceNameList(0)
            End If
        Else
            _SelectedSurfacePressureContourFaceName = Nothing
            _SelectedSurfacePressureValueFaceName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedSurfacePressureContourFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, String)(Function(obj) obj.SelectedSurfacePressureValueFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, List(Of String))(Function(obj) obj.SurfacePressureFaceNameList))
    End Sub

    ''' <summary>
    ''' Picks the first kind with assigns in this fixed order, preferring the Values variant of
    ''' each. If no kind exists, LoadType is left as it was. The field is set directly, so only
    ''' LoadType is raised here, and the caller raises the Selected flags.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        ' Example: with only temperature and wind assigns, temperature comes earlier in this
        ' chain, so TemperatureValues is chosen and wind is not reached.
        If _UniformAssignsExist Then
            _LoadType = eLoadType.UniformLoadValues
        ElseIf _UniformToFrameAssignsExist Then
            _LoadType = eLoadType.UniformLoadToFrameValues
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _SurfacePressureAssignsExist Then
            _LoadType = eLoadType.SurfacePressureValues
        ElseIf _PorePressureAssignsExist Then
            _LoadType = eLoadType.PorePressureValues
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _TemperatureGradient33AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient33Values
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        ElseIf _RotateAssignsExist Then
            _LoadType = eLoadType.RotateLoads
        ElseIf _WindPressureAssignsExist Then
            _LoadType = eLoadType.WindPressureCoefficientValues
        End If
        ' Raised even when no branch assigned, so a binding re-reads LoadType in every case.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
    End Sub

    ''' <summary>
    ''' Detaches the three model events attached in DoNewActions.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        ' The base cleanup runs first, then the three model event handlers added in DoNewActions
        ' are detached.
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.AreaLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub


#Region "Enum Description Attribute"
    ''' <summary>
    ''' Description attribute used on every enum member in this class. The descriptions double as
    ''' the strings that are saved and compared, and as the keys GetEnumIntegerValueFromDescription
    ''' maps back to values. Editing one means a selection saved with the old text no longer maps
    ''' back.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        '
        ' Inherit all functionality from cDescriptionAttributeBase
        '
        Public Sub New(ByVal Description As String)
            ' The description text is handed unchanged to cDescriptionAttributeBase. This class
            ' adds only the MyType override below.
            MyBase.New(Description)
        End Sub
        '
        ' Override the MyType property to return a Type object associated with
        ' this Class Module.
        '
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                ' Ties the attribute to this view model.
                Return GetType(DisplayLoadAssignsAreaObjectsViewModel)
            End Get
        End Property
    End Class
#End Region

End Class
End Namespace
