' Backs the dialog that picks which solid-object load assignment to draw: a load type, a load
' pattern, a coordinate system, a surface-pressure face and a strain component. On construction,
' on form activation, and on the model's load-pattern, coordinate-system and solid-load-assignment
' events, it queries the model through CallBackDefinitions. It then rebuilds the choice lists and
' existence flags and raises property-change notifications for the bound view. Apply copies the
' current choices into Shared fields, turns names into the integer indices the model expects, and
' sends them to DisplayLoadAssignsSolidObjects. Because the Shared fields outlive each instance, a
' newly opened dialog starts from the last applied choices.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
  Public Class DisplayLoadAssignsSolidObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns

    ''' <summary>
    ''' Each load type's description attribute is its display text. The numeric values are what
    ''' Apply passes to the model through SavedLoadType.
    ''' </summary>
    Public Enum eLoadType
      <cDescription("Gravity Multipliers")> GravityMultipliers = 1
      <cDescription("Surface Pressure Contours")> SurfacePressureContours = 2
      <cDescription("Surface Pressure Values")> SurfacePressureValues = 3
      <cDescription("Pore Pressure Contours")> PorePressureContours = 4
      <cDescription("Pore Pressure Values")> PorePressureValues = 5
      <cDescription("Temperature Contours")> TemperatureContours = 6
      <cDescription("Temperature Values")> TemperatureValues = 7
      <cDescription("Strain Loads")> StrainLoads = 8
    End Enum

    ''' <summary>
    ''' The descriptions are the digit strings "1" to "6". They match the text that
    ''' UpdateSurfacePressureFaceNameList builds with CStr from face numbers, so Apply can map a
    ''' selected name back to its integer value.
    ''' </summary>
    Public Enum eSolidSurfacePressureValueFace
      <cDescription("1")> Face1 = 1
      <cDescription("2")> Face2 = 2
      <cDescription("3")> Face3 = 3
      <cDescription("4")> Face4 = 4
      <cDescription("5")> Face5 = 5
      <cDescription("6")> Face6 = 6
    End Enum

    ''' <summary>
    ''' The numeric values 1 to 6 are what Apply sends as the strain component.
    ''' UpdateStrainComponentNameList also uses this enum order to order the listed components.
    ''' </summary>
    Public Enum eSolidStrainComponent
      <cDescription("Strain11")> Strain11 = 1
      <cDescription("Strain22")> Strain22 = 2
      <cDescription("Strain33")> Strain33 = 3
      <cDescription("Strain12")> Strain12 = 4
      <cDescription("Strain13")> Strain13 = 5
      <cDescription("Strain23")> Strain23 = 6
    End Enum

    ''' <summary>
    ''' Ties the description attribute to this view model by overriding MyType, so the enum
    ''' descriptions above are resolved against this class.
    ''' </summary>
    Public Class cDescriptionAttribute
      Inherits cDescriptionAttributeBase
      Public Sub New(Description As String)
        MyBase.New(Description)
      End Sub
      Protected Overrides ReadOnly Property MyType As Type
        Get
          Return GetType(DisplayLoadAssignsSolidObjectsViewModel)
        End Get
      End Property
    End Class

    ''' <summary>
    ''' The per-kind flags below are refreshed from the model by LoadAssignsChanged for the current
    ''' load pattern. They decide which load types are selectable and whether the current type must
    ''' be reset.
    ''' </summary>
    Private _LoadType As eLoadType
    Private _GravityAssignsExist As Boolean
    Private _SurfacePressureAssignsExist As Boolean
    Private _PorePressureAssignsExist As Boolean
    Private _TemperatureAssignsExist As Boolean
    Private _StrainAssignsExist As Boolean
    Private _SolidObjectsExist As Boolean

    ''' <summary>
    ''' Holds the coordinate system choices. The first two entries added are the translated local
    ''' and current-display texts, followed by every live model system, and the whole list is
    ''' sorted.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    Private _SelectedCSysName As String

    Private _SurfacePressureValueFaceNameList As New List(Of String)
    Private _SelectedSurfacePressureValueFaceName As String

    Private _StrainComponentNameList As New List(Of String)
    Private _SelectedStrainComponentName As String

    ''' <summary>
    ''' Translated labels for the two special coordinate choices. Apply compares the saved name
    ''' against them to pick the special indices -1 and -2, so they must be set before any list is
    ''' built.
    ''' </summary>
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

    ''' <summary>
    ''' These Shared fields persist across instances of this dialog. They are written only by
    ''' SaveSharedData and read at construction, so a reopened dialog restores the last applied
    ''' choices.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysName As String = ""
    ''' <summary>
    ''' Defaults to the description of Face1, so a first Apply without a chosen face still resolves
    ''' to face 1.
    ''' </summary>
    Private Shared SavedSelectedSurfacePressureValueFaceName As String = cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face1, False)
    Private Shared SavedSelectedStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain11, False)

    Public Sub New()
      MyBase.New(eViewAction.NotSpecified)
      Me.DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
      MyBase.New(viewAction)
      Me.DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters here. The translations are needed by UpdateCSysNameList, and the saved
    ''' selections must be restored before the list rebuilds so that each rebuild can keep them as
    ''' the desired selection if they still exist.
    ''' </summary>
    Private Sub DoNewActions()

      _LocalText = GetTranslation("Solid Local")
      _CurrentDisplaySystemText = GetTranslation("Current Display System")

      _LoadType = SavedLoadType
      _SelectedLoadPatternName = SavedSelectedLoadPatternName
      _SelectedCSysName = SavedSelectedCSysName
      _SelectedSurfacePressureValueFaceName = SavedSelectedSurfacePressureValueFaceName
      _SelectedStrainComponentName = SavedSelectedStrainComponentName

      ' Seeds the face list with all six faces. LoadAssignsChanged replaces it shortly after with
      ' only the faces the model reports for the current pattern.
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face1, False))
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face2, False))
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face3, False))
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face4, False))
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face5, False))
      _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face6, False))

      ' The view must exist before its Activated event can be hooked below. Model events are
      ' subscribed before the first refresh so that no change is missed between the two.
      Me.CreateView(ViewEnum.DisplayLoadAssignsSolidObjects, Nothing)
      AddHandler Events.SolidLoadAssignsChanged, AddressOf LoadAssignsChanged
      AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
      AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

      LoadPatternsChanged()
      CoordSystemsChanged()
      LoadAssignsChanged()

      If Me.View IsNot Nothing Then
        AddHandler Me.View.Activated, AddressOf Me.FormActivated
      End If
      ' Runs the activation refresh once by hand, because the form may not raise Activated before
      ' it is first shown. This call also covers the case of no view at all.
      FormActivated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Changing the type also changes the three derived *Selected flags, so their notifications are
    ''' raised here. Without them, bindings on those flags would keep stale values.
    ''' </summary>
    Public Property LoadType As eLoadType
      Get
        Return _LoadType
      End Get
      Set(value As eLoadType)
        _LoadType = value
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
      End Set
    End Property

    Public ReadOnly Property GravityAssignsExist As Boolean
      Get
        Return _GravityAssignsExist
      End Get
    End Property

    Public ReadOnly Property SurfacePressureAssignsExist As Boolean
      Get
        Return _SurfacePressureAssignsExist
      End Get
    End Property

    Public ReadOnly Property PorePressureAssignsExist As Boolean
      Get
        Return _PorePressureAssignsExist
      End Get
    End Property

    Public ReadOnly Property TemperatureAssignsExist As Boolean
      Get
        Return _TemperatureAssignsExist
      End Get
    End Property

    Public ReadOnly Property StrainAssignsExist As Boolean
      Get
        Return _StrainAssignsExist
      End Get
    End Property

    ''' <summary>
    ''' True only when gravity multipliers are chosen and such assignments exist for the pattern. A
    ''' choice left over from another pattern with no gravity loads therefore reads as False.
    ''' </summary>
    Public ReadOnly Property GravityMultipliersSelected As Boolean
      Get
        Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
      End Get
    End Property

    ''' <summary>
    ''' True only when surface pressure values are chosen and surface pressure assignments exist.
    ''' </summary>
    Public ReadOnly Property SurfacePressureValuesSelected As Boolean
      Get
        Return _LoadType = eLoadType.SurfacePressureValues AndAlso _SurfacePressureAssignsExist
      End Get
    End Property

    ''' <summary>
    ''' True only when strain loads are chosen and strain assignments exist.
    ''' </summary>
    Public ReadOnly Property StrainLoadsSelected As Boolean
      Get
        Return _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist
      End Get
    End Property

    ''' <summary>
    ''' Returns a new copy on each read, so a caller that edits the result does not change the
    ''' stored list.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
      Get
        Dim list As List(Of String) = New List(Of String)()
        For i As Integer = 0 To _CSysNameList.Count - 1
          list.Add(_CSysNameList(i))
        Next
        Return list
      End Get
    End Property

    ''' <summary>
    ''' The setter raises no notification. The stored name is only reconciled with the list when
    ''' UpdateCSysNameList next runs.
    ''' </summary>
    Public Property SelectedCSysName As String
      Get
        Return _SelectedCSysName
      End Get
      Set(value As String)
        _SelectedCSysName = value
      End Set
    End Property

    ''' <summary>
    ''' Returns a fresh copy of the face names, so callers cannot alter the stored list.
    ''' </summary>
    Public ReadOnly Property SurfacePressureValueFaceNameList As List(Of String)
      Get
        Dim list As List(Of String) = New List(Of String)()
        For i As Integer = 0 To _SurfacePressureValueFaceNameList.Count - 1
          list.Add(_SurfacePressureValueFaceNameList(i))
        Next
        Return list
      End Get
    End Property

    Public Property SelectedSurfacePressureValueFaceName As String
      Get
        Return _SelectedSurfacePressureValueFaceName
      End Get
      Set(value As String)
        _SelectedSurfacePressureValueFaceName = value
      End Set
    End Property

    ''' <summary>
    ''' Returns a fresh copy of the strain component names, so callers cannot alter the stored list.
    ''' </summary>
    Public ReadOnly Property StrainComponentNameList As List(Of String)
      Get
        Dim list As List(Of String) = New List(Of String)()
        For i As Integer = 0 To _StrainComponentNameList.Count - 1
          list.Add(_StrainComponentNameList(i))
        Next
        Return list
      End Get
    End Property

    Public Property SelectedStrainComponentName As String
      Get
        Return _SelectedStrainComponentName
      End Get
      Set(value As String)
        _SelectedStrainComponentName = value
      End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
      Get
        Return "DisplayLoadAssignsSolidObjects"
      End Get
    End Property

#Region "Public Properties"

    ''' <summary>
    ''' Each property below looks up a label through GetTranslation on every read, so the view gets
    ''' the translated text for its captions.
    ''' </summary>
    Public ReadOnly Property txtDisplayLoadAssignsSolidObjects As String
      Get
        Return GetTranslation("Display Load Assigns - Solid Objects")
      End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers As String
      Get
        Return GetTranslation("Gravity Multipliers")
      End Get
    End Property

    Public ReadOnly Property txtSurfacePressureContours As String
      Get
        Return GetTranslation("Surface Pressure Contours")
      End Get
    End Property

    Public ReadOnly Property txtSurfacePressureValues As String
      Get
        Return GetTranslation("Surface Pressure Values")
      End Get
    End Property

    Public ReadOnly Property txtFace As String
      Get
        Return GetTranslation("Face")
      End Get
    End Property

    Public ReadOnly Property txtPorePressureContours As String
      Get
        Return GetTranslation("Pore Pressure Contours")
      End Get
    End Property

    Public ReadOnly Property txtPorePressureValues As String
      Get
        Return GetTranslation("Pore Pressure Values")
      End Get
    End Property

    Public ReadOnly Property txtTemperatureContours As String
      Get
        Return GetTranslation("Temperature Contours")
      End Get
    End Property

    Public ReadOnly Property txtTemperatureValues As String
      Get
        Return GetTranslation("Temperature Values")
      End Get
    End Property

    Public ReadOnly Property txtStrainLoad As String
      Get
        Return GetTranslation("Strain Load")
      End Get
    End Property

    Public ReadOnly Property txtComponent As String
      Get
        Return GetTranslation("Component")
      End Get
    End Property

#End Region

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
      Get
        Return eSAP2000HelpTopic.DisplayLoadAssignsSolidObjects
      End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
      Get
        Return eZENLELIXBridgeHelpTopic.DisplayLoadAssignsSolidObjects
      End Get
    End Property

    ''' <summary>
    ''' Re-reads everything from the model whenever the form regains focus, since the model may have
    ''' changed while the dialog was inactive. It then recomputes whether Apply and OK are enabled.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
      Dim solidObjectsExist As Boolean = CallBackDefinitions.GetSolidObjectsExist()
      _ObjectsExist = solidObjectsExist
      LoadPatternsChanged()
      CoordSystemsChanged()
      LoadAssignsChanged()
      UpdateApply()
      UpdateOK()
    End Sub

    ''' <summary>
    ''' Runs only when there is no view or the view validates. Choices are saved to the Shared
    ''' fields first, and the Saved values are what get converted and sent.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
      If _View Is Nothing OrElse ValidateView(_View) Then
        SaveSharedData()

        Dim loadPatternIndex As Integer = CallBackDefinitions.GetIndex(
          "LoadPattern",
          SAPData.NumberLoadPatterns,
          SavedSelectedLoadPatternName)

        ' Maps the coordinate choice to an index. For example, if the saved name equals the
        ' translated "Solid Local" text, the index is -1. The current-display text gives -2, and
        ' any other name is looked up among the model's coordinate systems.
        Dim coordSystemIndex As Integer = 1
        If SavedSelectedCSysName = _LocalText Then
          coordSystemIndex = -1
        Else
          If SavedSelectedCSysName = _CurrentDisplaySystemText Then
            coordSystemIndex = -2
          Else
            coordSystemIndex = CallBackDefinitions.GetIndex(
              "CoordSystem",
              SAPData.NumberCoordSystems,
              SavedSelectedCSysName)
          End If
        End If

        ' A face name of Nothing, which happens when the pattern has no face entries, leaves the
        ' default face 1. Otherwise a name such as "3" converts back to 3.
        Dim surfacePressureValueFace As Integer = 1
        If SelectedSurfacePressureValueFaceName IsNot Nothing Then
          surfacePressureValueFace = cEnumTypeConverter.GetEnumIntegerValueFromDescription(
            GetType(eSolidSurfacePressureValueFace),
            SelectedSurfacePressureValueFaceName, False)
        End If

        ' With no strain components listed the selection is Nothing, and the default component 1
        ' (Strain11) is sent.
        Dim strainComponent As Integer = 1
        If Not SelectedStrainComponentName Is Nothing Then
          strainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(
            GetType(eSolidStrainComponent),
            SelectedStrainComponentName, False)
        End If

        'Need to update SAP2000 with current choices because they can be changed by user at any time
        CallBackDefinitions.DisplayLoadAssignsSolidObjects(
        SavedLoadType,
        loadPatternIndex,
        coordSystemIndex,
        surfacePressureValueFace,
        strainComponent)
      End If
    End Sub

    ''' <summary>
    ''' Copies every current choice into the Shared fields, so both Apply and the next new instance
    ''' see the same values.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
      SavedLoadType = _LoadType
      SavedSelectedLoadPatternName = _SelectedLoadPatternName
      SavedSelectedCSysName = _SelectedCSysName
      SavedSelectedSurfacePressureValueFaceName = _SelectedSurfacePressureValueFaceName
      SavedSelectedStrainComponentName = _SelectedStrainComponentName
    End Sub

    Protected Overrides Sub UnitsWereChanged()
      'do nothing
    End Sub

    ''' <summary>
    ''' Asks the model which kinds of solid loads exist for the selected pattern. If the chosen load
    ''' type has no matching assignments, it falls back through ResetToDefaultAssignmentType. The
    ''' face and strain lists are rebuilt for the same pattern, and every dependent property is
    ''' announced.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
      Dim loadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
      Dim gravityAssignsExist As Boolean = False, surfacePressureAssignsExist As Boolean = False,
        porePressureAssignsExist As Boolean = False, temperatureAssignsExist As Boolean = False, strainAssignsExist As Boolean = False
      CallBackDefinitions.GetSolidLoadAssignsExist(loadPatternIndex, gravityAssignsExist, surfacePressureAssignsExist, porePressureAssignsExist, temperatureAssignsExist, strainAssignsExist)
      _GravityAssignsExist = gravityAssignsExist
      _SurfacePressureAssignsExist = surfacePressureAssignsExist
      _PorePressureAssignsExist = porePressureAssignsExist
      _TemperatureAssignsExist = temperatureAssignsExist
      _StrainAssignsExist = strainAssignsExist
      ' Contour and value variants of one load kind share the same existence flag. For example,
      ' both PorePressureContours and PorePressureValues are reset when no pore pressure
      ' assignments exist.
      If _LoadType = eLoadType.GravityMultipliers AndAlso Not _GravityAssignsExist Then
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
      ElseIf _LoadType = eLoadType.StrainLoads AndAlso Not _StrainAssignsExist Then
        ResetToDefaultAssignmentType()
      End If

      ' The current selections are passed as the desired names, so they survive the rebuild
      ' whenever they are still in the new lists.
      UpdateStrainComponentNameList(_SelectedStrainComponentName)
      UpdateSurfacePressureFaceNameList(_SelectedSurfacePressureValueFaceName)

      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureAssignsExist))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.PorePressureAssignsExist))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
      UpdateApply()
      UpdateOK()
    End Sub

    ''' <summary>
    ''' True as soon as any of the five assignment kinds exists for the current pattern. It is False
    ''' only when all five flags are False.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
      If _GravityAssignsExist Then Return True
      If _SurfacePressureAssignsExist Then Return True
      If _PorePressureAssignsExist Then Return True
      If _TemperatureAssignsExist Then Return True
      If _StrainAssignsExist Then Return True
      LoadExists = False
    End Function

    Private Sub CoordSystemsChanged()
      UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' The two fixed entries are added after the model systems are fetched, and the full list is
    ''' then sorted, so they do not stay at the top. A desired name that is empty or no longer
    ''' present falls back to the current display system.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")
      _CSysNameList.Clear()
      CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
      _CSysNameList.Add(_LocalText)
      _CSysNameList.Add(_CurrentDisplaySystemText)
      For i As Integer = 1 To SAPData.NumberCoordSystems
        ' Only systems flagged alive are listed, so entries in the model array that are no longer
        ' live do not appear as choices.
        If SAPData.CoordSystem(i).alive = True Then
          _CSysNameList.Add(SAPData.CoordSystem(i).csname)
        End If
      Next
      fFormBaseZero.SortListBoxLabels(_CSysNameList)
      If _CSysNameList.Count > 0 Then
        If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
          _SelectedCSysName = desiredSelectedName
        Else
          _SelectedCSysName = _CurrentDisplaySystemText
        End If
      Else
        _SelectedCSysName = Nothing
      End If
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, String)(Function(obj) obj.SelectedCSysName))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, List(Of String))(Function(obj) obj.CSysNameList))
    End Sub

    ''' <summary>
    ''' Lists only the strain components the model reports for the current pattern, always in enum
    ''' order Strain11 through Strain23, whatever order the model returns them in. The desired name
    ''' is kept if still listed; otherwise the first listed component is selected. An empty list
    ''' selects Nothing.
    ''' </summary>
    Private Sub UpdateStrainComponentNameList(Optional desiredSelectedName As String = "")
      _StrainComponentNameList.Clear()
      Dim loadPatternIndex As Integer = CallBackDefinitions.GetIndex(
    "LoadPattern",
    SAPData.NumberLoadPatterns,
    _SelectedLoadPatternName)
      Dim strainComponentIndices As List(Of eSolidStrainComponent) = Nothing
      CallBackDefinitions.GetSolidStrainComponents(
      loadPatternIndex,
      strainComponentIndices)
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain11) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain11, False))
      End If
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain22) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain22, False))
      End If
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain33) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain33, False))
      End If
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain12) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain12, False))
      End If
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain13) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain13, False))
      End If
      If strainComponentIndices.Contains(eSolidStrainComponent.Strain23) Then
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain23, False))
      End If
      If _StrainComponentNameList.Count > 0 Then
        If desiredSelectedName <> "" AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
          _SelectedStrainComponentName = desiredSelectedName
        Else
          _SelectedStrainComponentName = _StrainComponentNameList(0)
        End If
      Else
        _SelectedStrainComponentName = Nothing
      End If
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, String)(Function(obj) obj.SelectedStrainComponentName))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, List(Of String))(Function(obj) obj.StrainComponentNameList))
    End Sub

    ''' <summary>
    ''' Lists the face numbers the model reports for the current pattern, in the order returned, as
    ''' strings. For example, faces 2 and 5 give "2" and "5". The desired name is kept if present,
    ''' otherwise the first face is selected, and an empty list selects Nothing.
    ''' </summary>
    Private Sub UpdateSurfacePressureFaceNameList(Optional desiredSelectedName As String = "")
      _SurfacePressureValueFaceNameList.Clear()
      Dim loadPatternIndex As Integer = CallBackDefinitions.GetIndex(
    "LoadPattern",
    SAPData.NumberLoadPatterns,
    _SelectedLoadPatternName)
      Dim surfacePressureValueFaceIndices As List(Of Integer) = Nothing
      CallBackDefinitions.GetSolidSurfacePressureFaces(
      loadPatternIndex,
      surfacePressureValueFaceIndices)
      For i As Integer = 0 To surfacePressureValueFaceIndices.Count - 1
        _SurfacePressureValueFaceNameList.Add(CStr(surfacePressureValueFaceIndices(i)))
      Next
      If _SurfacePressureValueFaceNameList.Count > 0 Then
        If desiredSelectedName <> "" AndAlso _SurfacePressureValueFaceNameList.Contains(desiredSelectedName) Then
          _SelectedSurfacePressureValueFaceName = desiredSelectedName
        Else
          _SelectedSurfacePressureValueFaceName = _SurfacePressureValueFaceNameList(0)
        End If
      Else
        _SelectedSurfacePressureValueFaceName = Nothing
      End If
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, String)(Function(obj) obj.SelectedSurfacePressureValueFaceName))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, List(Of String))(Function(obj) obj.SurfacePressureValueFaceNameList))
    End Sub

    ''' <summary>
    ''' Picks the first existing kind in the order gravity, surface pressure, pore pressure,
    ''' temperature, strain, choosing the Values variant rather than Contours. If none exist,
    ''' _LoadType is left unchanged. Only LoadType is announced here; LoadAssignsChanged raises the
    ''' derived *Selected flags afterwards.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
      If _GravityAssignsExist Then
        _LoadType = eLoadType.GravityMultipliers
      ElseIf _SurfacePressureAssignsExist Then
        _LoadType = eLoadType.SurfacePressureValues
      ElseIf _PorePressureAssignsExist Then
        _LoadType = eLoadType.PorePressureValues
      ElseIf _TemperatureAssignsExist Then
        _LoadType = eLoadType.TemperatureValues
      ElseIf _StrainAssignsExist Then
        _LoadType = eLoadType.StrainLoads
      End If
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
    End Sub

    ''' <summary>
    ''' Detaches the three model events subscribed in DoNewActions, so a closed dialog stops
    ''' receiving refreshes from the model.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
      MyBase.RemoveEventHandlers()
      RemoveHandler Events.SolidLoadAssignsChanged, AddressOf LoadAssignsChanged
      RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
      RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

  End Class

End Namespace
