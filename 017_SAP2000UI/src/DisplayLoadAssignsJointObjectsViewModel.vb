' Backs a dialog that chooses how joint load assignments are displayed. The choices are forces or
' displacements, one load pattern, the coordinate system the forces are resolved in, and whether
' values are shown. Construction restores the last applied choices from shared fields, creates the
' view and subscribes to model events. It then runs the pattern, coordinate-system and load-assign
' refreshes, which run again on every view activation. LoadAssignsChanged finds which assignment
' kinds exist for the selected pattern and falls back to one that does. UpdateCSysNameList
' rebuilds the coordinate-system choices around three translated special entries, and Apply saves
' the choices before turning names into indices for the display routine.
Option Explicit On
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia.UI
Imports ZENLELIX.ZenvoTia
Imports System.Linq.Expressions

Namespace SAP2000UI
''' <summary>
''' Per-dialog state lives in instance fields, while the Saved shared fields carry the last applied
''' choices from one instance to the next, so reopening the dialog restores them.
''' </summary>
Public Class DisplayLoadAssignsJointObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns

    ''' <summary>
    ''' Uses eViewAction.NotSpecified; both constructors funnel into DoNewActions so setup is
    ''' identical.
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
    ''' Order matters: the translated special entries must exist before any list refresh compares
    ''' against them, and the saved values must be copied before the refreshes, which check them and
    ''' may replace them.
    ''' </summary>
    Private Sub DoNewActions()
        'Assign private variables using retained data
        _LocalText = GetTranslation("Joint Local")
        _CurrentText = GetTranslation("Current Display System")
        _AsDefinedText = GetTranslation("None (display as defined)")
        _LoadType = SavedLoadType
        'Note that SelectedLoadPatternName gets reset in LoadPatternsChanged, so we must set private variable
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysName = SavedSelectedCSysName
        _ShowLoadingValues = SavedShowLoadingValues
        'Create the view
        CreateView(ViewEnum.DisplayLoadAssignsJointObjects, Nothing)

        ' These three subscriptions are mirrored one for one in RemoveEventHandlers; any left
        ' attached would keep this instance reacting to model events after the dialog closes.
        AddHandler Events.JointLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        ' Pattern refresh runs first because LoadAssignsChanged looks up the pattern index from
        ' _SelectedLoadPatternName.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        ' View can be Nothing; FormActivated is still called directly so the object-existence flag
        ' and the Apply and OK state are set either way.
        If Not View Is Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        FormActivated(Nothing, Nothing)
    End Sub

    'Form variables that are not shared
    Private _LoadType As eLoadType
    ''' <summary>
    ''' Working list behind CSysNameList; UpdateCSysNameList rebuilds it in place and it is never
    ''' handed out directly.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    Private _SelectedCSysName As String
    Private _ShowLoadingValues As Boolean

    'Form variables that are shared (retained when exiting the form)
    Private Shared SavedLoadType As eLoadType = eLoadType.Forces
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysName As String = ""
    Private Shared SavedShowLoadingValues As Boolean = True

    ''' <summary>
    ''' Supplies the display text for eLoadType members; MyType ties each description to this view
    ''' model type for the base attribute.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLoadAssignsJointObjectsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Values start at 1 and reach DisplayLoadAssignsJointObjects unchanged through SavedLoadType.
    ''' </summary>
    Public Enum eLoadType
        <cDescriptionAttribute("Forces")> Forces = 1
        <cDescriptionAttribute("Displacements")> Displacements = 2
    End Enum

    Public Property LoadType() As eLoadType
        Get
            Return _LoadType
        End Get
        Set(value As eLoadType)
            _LoadType = value
            ' The property name comes from a lambda, not a literal, so renaming the property keeps
            ' the notification in step.
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
        End Set
    End Property

    Public Property ShowLoadingValues As Boolean
        Get
            Return _ShowLoadingValues
        End Get
        Set(value As Boolean)
            _ShowLoadingValues = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, Boolean)(Function(obj) obj.ShowLoadingValues))
        End Set
    End Property

    Private _ForceAssignsExist As Boolean
    ''' <summary>
    ''' Set only by LoadAssignsChanged, which also raises its change notification.
    ''' </summary>
    Public ReadOnly Property ForceAssignsExist As Boolean
        Get
            Return _ForceAssignsExist
        End Get
    End Property

    Private _DisplacementAssignsExist As Boolean
    Public ReadOnly Property DisplacementAssignsExist As Boolean
        Get
            Return _DisplacementAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Each get returns a new copy, so callers cannot alter the working list, and a bound control
    ''' receives a fresh instance after every refresh notification.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim TempList = New List(Of String)
            For I = 0 To _CSysNameList.Count - 1
                TempList.Add(_CSysNameList(I))
            Next I
            Return TempList
        End Get
    End Property

    ''' <summary>
    ''' The setter raises no notification; UpdateCSysNameList notifies whenever it replaces the
    ''' value.
    ''' </summary>
    Public Property SelectedCSysName() As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value
        End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayLoadAssignsJointObjects"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsJointObjects As String
        Get
            Return GetTranslation("Display Load Assigns - Joint Objects")
        End Get
    End Property

    Public ReadOnly Property txtResolveForcesinthisCoordinateSystem As String
        Get
            Return GetTranslation("Resolve Forces in this Coordinate System")
        End Get
    End Property

    Public ReadOnly Property txtForces As String
        Get
            Return GetTranslation("Forces")
        End Get
    End Property

    Public ReadOnly Property txtDisplacements As String
        Get
            Return GetTranslation("Displacements")
        End Get
    End Property

    Public ReadOnly Property txtShowLoadingValues As String
        Get
            Return GetTranslation("Show Loading Values")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Show_Load_Assigns_Joints
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Show_Load_Assigns_Joints
        End Get
    End Property

    ''' <summary>
    ''' Runs on each activation, so model changes made while the dialog was inactive are picked up;
    ''' object existence is refreshed before the Apply and OK state is recomputed.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
        Dim PointsExist As Boolean = GetPointObjectsExist()
        _ObjectsExist = PointsExist
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' Validation is skipped when there is no view. Shared data is saved first, so the indices
    ''' below come from Saved fields that now equal the current choices.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            Dim loadPatternIndex As Integer = GetIndex("LoadPattern", NumberLoadPatterns, SavedSelectedLoadPatternName)
            ' Special entries map to negative codes: local -2, current display -3, as defined -4.
            ' Any other name is looked up among the defined systems, and a result of 0 or less
            ' becomes 1, so a lookup returning 0 still passes index 1.
            Dim csysIndex As Integer = 1
            If SavedSelectedCSysName = _LocalText Then
                csysIndex = -2
            ElseIf SavedSelectedCSysName = _CurrentText Then
                csysIndex = -3
            ElseIf SavedSelectedCSysName = _AsDefinedText Then
                csysIndex = -4
            Else
                csysIndex = GetIndex("CoordSystem", NumberCoordSystems, SavedSelectedCSysName)
                If csysIndex <= 0 Then
                    csysIndex = 1
                End If
            End If
            DisplayLoadAssignsJointObjects(SavedLoadType, loadPatternIndex, csysIndex, SavedShowLoadingValues)
        End If
    End Sub

    ''' <summary>
    ''' Copies only the four user choices; the existence flags and the name list are recomputed from
    ''' the model rather than retained.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysName = _SelectedCSysName
        SavedShowLoadingValues = _ShowLoadingValues
    End Sub

    ''' <summary>
    ''' No value held here depends on units, so nothing needs refreshing.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

    End Sub

    ''' <summary>
    ''' Queries force and displacement existence for the selected pattern's index, then keeps the
    ''' chosen kind only if it exists; for example, Displacements with only forces present switches
    ''' to Forces.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
        Dim loadPatternIndex As Integer = GetIndex("LoadPattern", NumberLoadPatterns, _SelectedLoadPatternName)
        Dim forcesExist As Boolean = False
        Dim displacementsExist As Boolean = False
        GetJointLoadAssignsExist(loadPatternIndex, forcesExist, displacementsExist)
        _ForceAssignsExist = forcesExist
        _DisplacementAssignsExist = displacementsExist

        ' When neither kind exists, ResetToDefaultAssignmentType leaves _LoadType as it is and
        ' LoadExists reports False.
        If _LoadType = eLoadType.Forces AndAlso Not _ForceAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.Displacements AndAlso Not _DisplacementAssignsExist Then
            ResetToDefaultAssignmentType()
        End If
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, Boolean)(Function(obj) obj.ForceAssignsExist))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, Boolean)(Function(obj) obj.DisplacementAssignsExist))

        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' True when either kind existed at the last LoadAssignsChanged.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _ForceAssignsExist Then
            Return True
        ElseIf _DisplacementAssignsExist Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passes the current selection so the rebuild keeps it while it is still offered.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' Three special entries and each live system are sorted together. The selection is kept when
    ''' non-empty and still listed; otherwise it becomes the as-defined entry. For example, deleting
    ''' the selected system switches the selection to as defined.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedName As String = "")

        _CSysNameList.Clear()
        ' Refreshes NumberCoordSystems and CoordSystem from the model; the loop reads entries 1 to
        ' NumberCoordSystems and skips those not alive.
        GetCoordSystems(NumberCoordSystems, CoordSystem)
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentText)
        _CSysNameList.Add(_AsDefinedText)
        For I = 1 To NumberCoordSystems
            If CoordSystem(I).alive Then
                _CSysNameList.Add(CoordSystem(I).csname)
            End If
        Next I
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            'List is not empty
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                'Unless we are resetting the list and want to restore the selection,
                'the current selection should not change
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _AsDefinedText
            End If
        Else
            'List is empty
            _SelectedCSysName = Nothing
        End If
        ' Both notifications fire on every rebuild, even when neither value changed.
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, String)(Function(obj) obj.SelectedCSysName))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, List(Of String))(Function(obj) obj.CSysNameList))

    End Sub

    ''' <summary>
    ''' Picks the first existing kind, Forces before Displacements; the notification fires even if
    ''' nothing changed.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        If _ForceAssignsExist Then
            'Force is first choice
            _LoadType = eLoadType.Forces
        ElseIf _DisplacementAssignsExist Then
            'Displacement is second choice
            _LoadType = eLoadType.Displacements
        End If
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointObjectsViewModel, eLoadType)(Function(obj) obj.LoadType))
    End Sub

    ''' <summary>
    ''' Set in DoNewActions and compared against the saved name in Apply, so they must match the
    ''' list text exactly.
    ''' </summary>
    Private _LocalText As String
    Private _CurrentText As String
    Private _AsDefinedText As String

    ''' <summary>
    ''' Base handlers are removed first, then the three model subscriptions added in DoNewActions.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.JointLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub


End Class
End Namespace
