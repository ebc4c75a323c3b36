' Backs the link-element load-assign display dialog. It offers a choice among gravity multipliers,
' deformation load and target force, plus a load pattern and a coordinate system, and passes them
' to CallBackDefinitions.DisplayLoadAssignsLinkElements on Apply. Shared fields carry the last
' applied choices into each new instance. Link assign changes, load pattern changes, coordinate
' system changes and window activation all re-query the model, keeping the offered kinds and
' system names current. When the chosen kind or system disappears, the selection moves to the
' first kind with assigns or to the current-display-system label.
Imports System.Windows
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class DisplayLoadAssignsLinkElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The translated labels are set first, because the coordinate-system list contains them and
    ''' Apply matches on them. The saved choices are then restored, so the following refresh keeps
    ''' the saved system name when it still exists.
    ''' </summary>
    Private Sub DoNewActions()

        _LocalText = GetTranslation("Link Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysName = SavedSelectedCSysName

        CreateView(ViewEnum.DisplayLoadAssignsLinkElements, Nothing)

        ' The subscriptions are made before the first refresh, and RemoveEventHandlers undoes them
        ' in the same set.
        AddHandler Events.LinkLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        ' The Activated hook exists only if CreateView returned a view. The explicit FormActivated
        ' call then performs the first full refresh.
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        FormActivated(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The values 1 to 3 go unchanged to DisplayLoadAssignsLinkElements as the load-type argument.
    ''' </summary>
    Public Enum eLoadType
        <cDescription("Gravity Multipliers")>
        GravityMultipliers = 1
        <cDescription("Deformation Load")>
        DeformationLoad = 2
        <cDescription("Target Force")>
        TargetForce = 3
    End Enum

    Private _LoadType As eLoadType
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(value As eLoadType)
            _LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
        End Set
    End Property

    ''' <summary>
    ''' Because these are Shared, a dialog opened later starts from the type, pattern and system
    ''' saved at the last Apply. Gravity multipliers and empty names are the starting values.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysName As String = ""

    Private _GravityAssignsExist As Boolean
    Public ReadOnly Property GravityAssignsExist() As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property

    Private _DeformationAssignsExist As Boolean
    Public ReadOnly Property DeformationAssignsExist() As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property

    Private _TargetForceAssignsExist As Boolean
    Public ReadOnly Property TargetForceAssignsExist() As Boolean
        Get
            Return _TargetForceAssignsExist
        End Get
    End Property

    Private _LinkObjectsExist As Boolean

    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' Each read builds a new list, so callers cannot change the stored names through it.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim theList As New List(Of String)
            For imem As Integer = 0 To _CSysNameList.Count - 1
                theList.Add(_CSysNameList(imem))
            Next

            Return theList
        End Get
    End Property

    Private _SelectedCSysName As String
    Public Property SelectedCSysName() As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value
        End Set
    End Property

    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

    Public ReadOnly Overrides Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsLinkElements"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsLinkElements As String
        Get
            Return GetTranslation("Display Load Assigns - Link Elements")
        End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers As String
        Get
            Return GetTranslation("Gravity Multipliers")
        End Get
    End Property

    Public ReadOnly Property txtDeformationLoad As String
        Get
            Return GetTranslation("Deformation Load")
        End Get
    End Property

    Public ReadOnly Property txtTargetForce As String
        Get
            Return GetTranslation("Target Force")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
        Get
            Return ZENLELIX.Core.UI.eSAP2000HelpTopic.Display_Load_Assigns_Link_Elements
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.DisplayyDisplacementAssignLinkElement
        End Get
    End Property


    ''' <summary>
    ''' Runs on every activation and once at construction. It refreshes link-object existence,
    ''' patterns, systems and assign flags, then updates the Apply and OK state.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As EventArgs)
        _ObjectsExist = CallBackDefinitions.GetLinkObjectsExist()
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        UpdateApply()
        UpdateOK()

    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' Continues only if the view, when present, validates and
        ' OKToDisplayElementModelItem(False) agrees; otherwise nothing is stored or displayed.
        If _View Is Nothing OrElse ValidateView(_View) Then
            If OKToDisplayElementModelItem(False) = False Then Exit Sub

            ' The display call below uses the Saved fields, so they are written before it.
            SaveSharedData()
            Dim iset As Integer = CallBackDefinitions.GetIndex("LoadPatternE", NumberLoadPatternEs, SavedSelectedLoadPatternName)

            ' The link-local label is sent as -1 and the current-display-system label as -2. Any
            ' other name is sent as the index returned by GetIndex for that coordinate system,
            ' with no adjustment.
            Dim icsys As Integer = 1

            If SavedSelectedCSysName = _LocalText Then
                icsys = -1
            ElseIf SavedSelectedCSysName = _CurrentDisplaySystemText Then
                icsys = -2
            Else
                icsys = CallBackDefinitions.GetIndex("CoordSystem", NumberCoordSystems, SavedSelectedCSysName)
            End If

            CallBackDefinitions.DisplayLoadAssignsLinkElements(SavedLoadType, iset, icsys)

        End If

    End Sub

    ''' <summary>
    ''' Stores type, pattern and system for Apply and for the next instance; this dialog has no
    ''' show-values setting.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysName = _SelectedCSysName
    End Sub

    ''' <summary>
    ''' Kept empty, so units changes cause no refresh here.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Queries the three assign flags for the selected pattern and resets the type when the chosen
    ''' kind has no assigns. For example, with DeformationLoad chosen and only target-force assigns
    ''' present, ResetToDefaultAssignmentType selects TargetForce.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()

        Dim iset As Integer = CallBackDefinitions.GetIndex("LoadPatternE", NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim gravityExist As Boolean = False
        Dim deformationExist As Boolean = False
        Dim targetForceExist As Boolean = False
        CallBackDefinitions.GetLinkElementLoadAssignsExist(iset, gravityExist, deformationExist, targetForceExist)
        _GravityAssignsExist = gravityExist
        _DeformationAssignsExist = deformationExist
        _TargetForceAssignsExist = targetForceExist

        If _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.DeformationLoad AndAlso _DeformationAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TargetForce AndAlso _TargetForceAssignsExist = False Then
            ResetToDefaultAssignmentType()
        End If

        ' These read-only flags have no setters, so their notifications are sent here after all
        ' three fields are updated.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.DeformationAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.TargetForceAssignsExist))

        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' Returns True as soon as any of the three flags is set; with none set, it returns False.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _GravityAssignsExist Then
            Return True
        ElseIf _DeformationAssignsExist Then
            Return True
        ElseIf _TargetForceAssignsExist Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the list while trying to keep the current selection.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' Clears the list, fetches the coordinate systems, and adds the two fixed labels plus every
    ''' live system name from index 1 up to NumberCoordSystems before calling SortListBoxLabels. A
    ''' non-empty desired name found in the list stays selected; otherwise the
    ''' current-display-system label is chosen. For example, if the saved name has been deleted, the
    ''' selection falls back to that label.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")

        _CSysNameList.Clear()

        CallBackDefinitions.GetCoordSystems(NumberCoordSystems, CoordSystem)

        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        For i As Integer = 1 To NumberCoordSystems
            If CoordSystem(i).alive = True Then _CSysNameList.Add(CoordSystem(i).csname)
        Next

        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) = True Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))

    End Sub

    ''' <summary>
    ''' Checks gravity, then deformation, then target force, and takes the first kind that has
    ''' assigns. If none has assigns, _LoadType is unchanged but LoadType is still notified.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        If _GravityAssignsExist = True Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _DeformationAssignsExist = True Then
            _LoadType = eLoadType.DeformationLoad
        ElseIf _TargetForceAssignsExist = True Then
            _LoadType = eLoadType.TargetForce
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsLinkElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
    End Sub

    ''' <summary>
    ''' Removes the base handlers, then the four model event subscriptions added in DoNewActions.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.LinkLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub

    ''' <summary>
    ''' Backs the cDescription tags on eLoadType. MyType names this view model as their owning type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(DisplayLoadAssignsLinkElementsViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
