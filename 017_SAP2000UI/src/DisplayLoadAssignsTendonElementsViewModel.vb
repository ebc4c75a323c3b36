' Backs a dialog that picks which kind of tendon element load assignment to display (gravity
' multipliers, temperature contours or values, deformation or strain loads) for a chosen load
' pattern and, for gravity, a coordinate system. Construction restores the last choices from
' shared fields, creates the view, subscribes to model events and runs the load pattern,
' coordinate system and load-assign refresh handlers once; each form activation reruns them.
' LoadAssignsChanged asks which assign kinds exist for the selected pattern and, if the chosen
' kind has none, switches to one that does. Apply saves the choices to the shared fields, turns
' names into indices and hands them to the display callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel
Imports System.Linq.Expressions

Namespace SAP2000UI
Public Class DisplayLoadAssignsTendonElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

#Region " DescriptionAttribute "

    ''' <summary>
    ''' Values start at 3 and Apply passes the integer straight to the display callback. Both
    ''' temperature members depend on the same temperature flag.
    ''' </summary>
    Public Enum eLoadType As Integer
        <cDescription("Gravity Multipliers")> GravityMultipliers = 3
        <cDescription("Temperature Contours")> TemperatureContours = 4
        <cDescription("Temperature Values")> TemperatureValues = 5
        <cDescription("Deformation Loads")> DeformationLoads = 6
        <cDescription("Strain Loads")> StrainLoads = 7
    End Enum
    ''' <summary>
    ''' Description attribute for the enum above; MyType ties it to this view model's type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(DisplayLoadAssignsTendonElementsViewModel)
            End Get
        End Property
    End Class

#End Region

#Region " Member Variables "
    'remember last user selection
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    ''' <summary>
    ''' Shared by every instance, so a new dialog opens with the last applied choices; only
    ''' SaveSharedData writes these. An empty name counts as no preference in UpdateCSysNameList.
    ''' </summary>
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""

    ''' <summary>
    ''' Can be changed without the user by ResetToDefaultAssignmentType when the chosen kind has no
    ''' assignments.
    ''' </summary>
    Private _LoadType As eLoadType  'Load  to Show
    ''' <summary>
    ''' Rebuilt by UpdateCSysNameList: the two translated pseudo entries plus the name of each live
    ''' coordinate system, sorted together.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    Private _SelectedCSysForGravityName As String

    Private _TendonLoadAssignsExist As Boolean
    Private _GravityAssignsExist As Boolean
    Private _TemperatureAssignsExist As Boolean
    Private _DeformationAssignsExist As Boolean
    Private _StrainAssignsExist As Boolean
    Private _TendonObjectsExist As Boolean

    ''' <summary>
    ''' Translated labels that also appear in the coordinate system list; Apply compares the
    ''' selected name with them to choose the special indices -1 and -2.
    ''' </summary>
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified) 'ViewAction is ignored on this form
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
#End Region

#Region " ViewModelBase Overrides "

    ''' <summary>
    ''' Translations are fetched first because UpdateCSysNameList adds them to the list. The saved
    ''' values are restored before the view is created. Load patterns are refreshed before
    ''' LoadAssignsChanged, which looks up the selected pattern's index.
    ''' </summary>
    Private Sub DoNewActions()
        _LocalText = GetTranslation("Tendon Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        'Model the View
        'Initial values for the viewModel Properties
        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName

        CreateView(ViewEnum.DisplayLoadAssignsTendonElements, Nothing)


        'Register for Events
        AddHandler Events.TendonLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        'Fill Lists, Get Appropriate Coord Systems, set visibilities and ensable Props
        LoadPatternsChanged()
        CoordSystemsChanged()

        LoadAssignsChanged()

        ' With no view there is no Activated subscription, but FormActivated still runs once
        ' below.
        If Not View Is Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        ' Called directly with Nothing; the handler does not read its arguments.
        FormActivated(Nothing, Nothing)

    End Sub

#End Region

#Region " Properties "

    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(value As eLoadType)
            _LoadType = value
            ' GravityMultipliersSelected is derived from the load type, so it is announced as
            ' well.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.LoadType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.GravityMultipliersSelected))
        End Set
    End Property

    Public ReadOnly Property GravityAssignsExist As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property
    Public ReadOnly Property TemperatureAssignsExist As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property
    Public ReadOnly Property DeformationAssignsExist As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property
    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' True only when gravity is chosen and gravity assigns exist; gravity chosen with no gravity
    ''' assigns gives False.
    ''' </summary>
    Public ReadOnly Property GravityMultipliersSelected As Boolean
        Get
            Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
        End Get
    End Property

    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            ' Each get builds a new copy, so callers cannot change the internal list through it.
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                returnList.Add(_CSysNameList(i))
            Next
            Return returnList
        End Get
    End Property

    ''' <summary>
    ''' The setter raises no change notification and does not check that the name is in the list.
    ''' </summary>
    Public Property SelectedCSysForGravityName As String
        Get
            Return _SelectedCSysForGravityName
        End Get
        Set(value As String)
            _SelectedCSysForGravityName = value
        End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsTendonElements"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsTendonElements As String
        Get
            Return GetTranslation("Display Load Assigns - Tendon Elements")
        End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers As String
        Get
            Return GetTranslation("Gravity Multipliers")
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
    Public ReadOnly Property txtDeformationLoad As String
        Get
            Return GetTranslation("Deformation Load")
        End Get
    End Property
    Public ReadOnly Property txtStrainLoads As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic._displayloadassigns__tendonelements
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic._DisplayLoads__TendonElements
        End Get
    End Property

#End Region

#Region " View Model Event Handlers "
    ''' <summary>
    ''' Runs on every activation so the dialog reflects model changes made while it was inactive:
    ''' the tendon-objects flag, the pattern and coordinate system lists and the assign flags are
    ''' refreshed before Apply and OK enablement is updated.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Get Tendon Elements Defined
        _ObjectsExist = CallBackDefinitions.GetTendonObjectsModeledAsElementsExist.Invoke()
        'Files LoadPattern List With appropriate Data
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        'set visibilities and ensable Props
        UpdateApply()
        UpdateOK()
    End Sub

#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Stops on failed view validation or when OKToDisplayElementModelItem returns False, before
    ''' anything is saved or displayed.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If Not _View Is Nothing Then
            If Not ValidateView(_View) Then Exit Sub
        End If
        'Ask if they want to remove existing assigns if feature is unmodeled
        If OKToDisplayElementModelItem(False) = False Then Exit Sub

        ' Must come before the lookups below, which read the shared Saved values rather than the
        ' instance fields.
        SaveSharedData()

        Dim LoadPattIndex As Integer
        Dim LCSysIndex As Integer
        Dim LCSysName As String = ""
        Dim ItemType As Integer

        ' The load pattern name is turned into an index through the shared model data.
        LoadPattIndex = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, SavedSelectedLoadPatternName)

        ' Only gravity multipliers use a coordinate system; for the other kinds the name is left
        ' empty and goes through the lookup below.
        Select Case SavedLoadType
            Case eLoadType.GravityMultipliers
                LCSysName = SavedSelectedCSysForGravityName
        End Select

        ' The pseudo entries map to special indices: the translated local label gives -1, the
        ' current display system label gives -2, and any other name is looked up among the
        ' coordinate systems.
        If LCSysName = _LocalText Then
            LCSysIndex = -1
        ElseIf LCSysName = _CurrentDisplaySystemText Then
            LCSysIndex = -2
        Else
            LCSysIndex = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, LCSysName)
        End If

        'itemType is always 1 since their is no selection based on objects 
        ItemType = 1
        ' SavedLoadType goes over as its integer value, 3 to 7.
        CallBackDefinitions.DisplayLoadAssignsTendonElements.Invoke(SavedLoadType, LoadPattIndex, LCSysIndex, ItemType)
    End Sub

    ''' <summary>
    ''' Copies the current choices into the shared fields, so the next dialog starts from them.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
    End Sub

#Region " Units Change Handler "


    ''' <summary>
    ''' Nothing shown here depends on units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

    End Sub

#End Region

#Region " Tendon Load Assigns Changed Handler "
    ''' <summary>
    ''' The four locals start False and are copied into the fields after the callback; the pressure
    ''' and rotate-spin results become the deformation and strain flags. The flags must be stored
    ''' before the fallback check, because ResetToDefaultAssignmentType reads them.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
        Dim LoadPatternIndex As Integer = 0
        Dim GravityAssignsExist As Boolean = False
        Dim TemperatureExist As Boolean = False
        Dim PressureExist As Boolean = False
        Dim RotateSpinAssignsExist As Boolean = False

        LoadPatternIndex = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        CallBackDefinitions.GetTendonElementLoadAssignsExist.Invoke(LoadPatternIndex, GravityAssignsExist, TemperatureExist, PressureExist, RotateSpinAssignsExist)


        'Store the Flags
        _GravityAssignsExist = GravityAssignsExist
        _TemperatureAssignsExist = TemperatureExist
        _DeformationAssignsExist = PressureExist
        _StrainAssignsExist = RotateSpinAssignsExist

        'Check to see if the Saved AssignType still has assignments if not change the load to that which does have assignments
        If _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso _TemperatureAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso _TemperatureAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.DeformationLoads AndAlso _DeformationAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist = False Then
            ResetToDefaultAssignmentType()
        End If

        'Notify the view
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.DeformationAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.StrainAssignsExist))
        ' GravityMultipliersSelected depends on both the load type and the gravity flag, either of
        ' which may have changed above.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.GravityMultipliersSelected))

        'Set Apply dispable-able
        UpdateApply()
        UpdateOK()

    End Sub

#End Region

    ''' <summary>
    ''' True when any of the four assign kinds exists for the selected pattern.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _GravityAssignsExist = True Then Return True
        If _TemperatureAssignsExist = True Then Return True
        If _DeformationAssignsExist = True Then Return True
        If _StrainAssignsExist = True Then Return True
        Return False
    End Function

#Region " Coord System Change Handlers "
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForGravityName)
    End Sub
    ''' <summary>
    ''' The desired name is kept only if it is not empty and still in the rebuilt list; otherwise
    ''' the selection falls back to the current display system label. Example: if the chosen system
    ''' was deleted, the selection becomes Current Display System.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForGravity As String = "")
        _CSysNameList.Clear()
        ' Refreshes the shared count and array before they are read below.
        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        ' The coordinate system array is read from index 1 to the count; entries not marked alive
        ' are skipped.
        For i As Integer = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(i).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(i).csname)
            End If
        Next
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        'Get Selected item in LoadPatternList
        If _CSysNameList.Count > 0 Then

            'Set as default if not set before
            If Not desiredSelectedNameForGravity = "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If

        Else
            _SelectedCSysForGravityName = Nothing
        End If


        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.CSysNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.SelectedCSysForGravityName))

    End Sub
#End Region

    ''' <summary>
    ''' Picks the first kind with assignments in the order gravity, temperature, deformation,
    ''' strain; temperature always lands on TemperatureValues, never Contours. LoadType is announced
    ''' even when nothing matched and the value is unchanged.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        If _GravityAssignsExist = True Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist = True Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _DeformationAssignsExist = True Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _StrainAssignsExist = True Then
            _LoadType = eLoadType.StrainLoads
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsTendonElementsViewModel)(Function(obj) obj.LoadType))
    End Sub

#End Region

#Region " Overrides "
    ''' <summary>
    ''' Removes the four model event handlers that DoNewActions added, after the base class removes
    ''' its own.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        RemoveHandler Events.TendonLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub
#End Region

End Class
End Namespace
