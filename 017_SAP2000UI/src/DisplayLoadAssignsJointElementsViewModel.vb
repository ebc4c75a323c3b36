' Backs the joint-element load-assign display dialog. It offers a choice of forces or
' displacements, a load pattern, a coordinate system and whether to show values, and passes them
' to CallBackDefinitions.DisplayLoadAssignsJointElements on Apply. Construction restores the last
' applied choices from shared fields, builds the view, subscribes to model change events and runs
' a first refresh. Each refresh asks CallBackDefinitions which assign kinds exist and which
' coordinate systems are live, and moves a selection that is no longer valid back to an allowed
' entry. Apply stores the choices in the shared fields before the display call, so the next dialog
' opens with them.
Imports System.ComponentModel
Imports System.Windows
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class DisplayLoadAssignsJointElementsViewModel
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
    ''' Order matters here. The two translated labels must be set before the coordinate-system list
    ''' is built, because they are entries in that list and Apply compares against them. The saved
    ''' values are copied in before the refresh, so the saved system name is the one
    ''' UpdateCSysNameList tries to keep.
    ''' </summary>
    Private Sub DoNewActions()

        _LocalText = GetTranslation("Joint Local")
        _CurrentText = GetTranslation("Current Display System")

        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysName = SavedSelectedCSysName
        _ShowLoadingValues = SavedShowLoadingValues

        CreateView(ViewEnum.DisplayLoadAssignsJointElements, Nothing)

        ' Handlers are attached before the first refresh. RemoveEventHandlers detaches these same
        ' four.
        AddHandler Events.JointLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        ' Activated is hooked only when CreateView produced a view. The direct call below runs the
        ' same refresh once in either case.
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        FormActivated(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The member values 1 and 2 are passed unchanged as the load-type argument of
    ''' DisplayLoadAssignsJointElements. The cDescription text relies on the nested attribute class
    ''' at the end of this type.
    ''' </summary>
    Public Enum eLoadType
        <cDescription("Forces")>
        Forces = 1
        <cDescription("Displacements")>
        Displacements = 2
    End Enum

    Private _LoadType As eLoadType
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(value As eLoadType)
            _LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
        End Set
    End Property

    ''' <summary>
    ''' These fields are Shared, so they outlive any one dialog. SaveSharedData writes them on Apply
    ''' and DoNewActions reads them, so each new instance starts with the choices last applied. The
    ''' defaults are forces, empty pattern and system names, and values shown.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.Forces

    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysName As String = ""

    Private Shared SavedShowLoadingValues As Boolean = True

    Private _ShowLoadingValues As Boolean
    Public Property ShowLoadingValues As Boolean
        Get
            Return _ShowLoadingValues
        End Get
        Set(value As Boolean)
            _ShowLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, Boolean)(Function(obj) obj.ShowLoadingValues))
        End Set
    End Property

    Private _ForceAssignsExist As Boolean
    Public ReadOnly Property ForceAssignsExist() As Boolean
        Get
            Return _ForceAssignsExist
        End Get
    End Property

    Private _DisplacementAssignsExist As Boolean
    Public ReadOnly Property DisplacementAssignsExist() As Boolean
        Get
            Return _DisplacementAssignsExist
        End Get
    End Property

    Private _JointObjectsExist As Boolean
    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' Returns a fresh copy on each read, so changing the returned list leaves _CSysNameList
    ''' untouched. Bindings pick up new contents through the notification raised at the end of
    ''' UpdateCSysNameList.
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
    Private _CurrentText As String
    Private _AsDefinedText As String

    Public ReadOnly Overrides Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsJointElements"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsJointElements As String
        Get
            Return GetTranslation("Display Load Assigns - Joint Elements")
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

    Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
        Get
            Return ZENLELIX.Core.UI.eSAP2000HelpTopic.Display_Load_Assigns_Joint_Elements
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.DisplayyDisplacementAssignJointElement
        End Get
    End Property


    ''' <summary>
    ''' Re-reads object existence, load patterns, coordinate systems and assign existence every time
    ''' the window is activated, so the choices match the model at that moment. It then calls
    ''' UpdateApply and UpdateOK.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As EventArgs)
        _ObjectsExist = CallBackDefinitions.GetPointObjectsExist()
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        UpdateApply()
        UpdateOK()

    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' When a view exists it must pass ValidateView; with no view the call goes ahead. If
        ' OKToDisplayElementModelItem(False) returns False, Apply ends before anything is saved.
        If _View Is Nothing OrElse ValidateView(_View) Then
            If OKToDisplayElementModelItem(False) = False Then Exit Sub

            ' Saving first means the code below, which reads only the Saved fields, sees the
            ' dialog's current values.
            SaveSharedData()

            Dim iset As Integer = CallBackDefinitions.GetIndex("LoadPatternE", NumberLoadPatternEs, SavedSelectedLoadPatternName)

            ' Maps the chosen label to the index argument. The joint-local label gives -2 and the
            ' current-display-system label gives -3. Any other name is looked up among the
            ' coordinate systems, and a result of zero or less is replaced by 1, so a lookup
            ' returning 0 is sent as 1.
            Dim icsys As Integer = 1
            If SavedSelectedCSysName = _LocalText Then
                icsys = -2
            ElseIf SavedSelectedCSysName = _CurrentText Then
                icsys = -3
            Else
                icsys = CallBackDefinitions.GetIndex("CoordSystem", NumberCoordSystems, SavedSelectedCSysName)
                If icsys <= 0 Then icsys = 1
            End If

            CallBackDefinitions.DisplayLoadAssignsJointElements(SavedLoadType, iset, icsys, SavedShowLoadingValues)

        End If

    End Sub

    ''' <summary>
    ''' Copies the four dialog choices into the shared fields that Apply reads next and that the
    ''' next DoNewActions restores.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysName = _SelectedCSysName
        SavedShowLoadingValues = _ShowLoadingValues
    End Sub

    ''' <summary>
    ''' Left empty, so a units change triggers no refresh in this dialog.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Finds the index of the selected pattern and asks CallBackDefinitions which assign kinds
    ''' exist for it. If the chosen kind has none, it falls back to another kind. For example, with
    ''' Forces chosen, no force assigns and some displacement assigns, ResetToDefaultAssignmentType
    ''' switches to Displacements.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()

        Dim iset As Integer = CallBackDefinitions.GetIndex("LoadPatternE", NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim forceExist As Boolean = False
        Dim displacementExist As Boolean = False
        CallBackDefinitions.GetJointElementLoadAssignsExist(iset, forceExist, displacementExist)
        _ForceAssignsExist = forceExist
        _DisplacementAssignsExist = displacementExist

        If _LoadType = eLoadType.Forces AndAlso _ForceAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.Displacements AndAlso _DisplacementAssignsExist = False Then
            ResetToDefaultAssignmentType()
        End If

        ' The existence flags have no setters, so their notifications are raised here once both
        ' fields are set.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, Boolean)(Function(obj) obj.ForceAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, Boolean)(Function(obj) obj.DisplacementAssignsExist))

        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' True when either kind of assign exists for the selected pattern, as last computed by
    ''' LoadAssignsChanged.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        Dim retVal As Boolean
        If _ForceAssignsExist Then
            retVal = True
        ElseIf _DisplacementAssignsExist Then
            retVal = True
        Else
            retVal = False
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Passes the current selection as the name to keep, so a rebuild leaves it unchanged while
    ''' that system is still in the list.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch: the two fixed labels first, then each live entry of the
    ''' 1-based CoordSystem array, all passed to SortListBoxLabels. The desired name is kept only if
    ''' it is non-empty and present in the list; otherwise the selection becomes the
    ''' current-display-system label. For example, a saved name whose system has since been deleted
    ''' falls back to that label.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")

        _CSysNameList.Clear()

        CallBackDefinitions.GetCoordSystems(NumberCoordSystems, CoordSystem)

        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentText)
        For i As Integer = 1 To NumberCoordSystems
            If CoordSystem(i).alive = True Then _CSysNameList.Add(CoordSystem(i).csname)
        Next

        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) = True Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CurrentText
            End If
        Else
            _SelectedCSysName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))

    End Sub

    ''' <summary>
    ''' Picks the first kind that has assigns, forces before displacements. When neither exists,
    ''' _LoadType keeps its value, but the LoadType notification is still raised.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()

        If _ForceAssignsExist = True Then
            _LoadType = eLoadType.Forces
        ElseIf _DisplacementAssignsExist = True Then
            _LoadType = eLoadType.Displacements
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsJointElementsViewModel, eLoadType)(Function(obj) obj.LoadType))

    End Sub

    ''' <summary>
    ''' Detaches the four model event subscriptions made in DoNewActions, after the base class
    ''' removes its own.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.JointLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub

    ''' <summary>
    ''' Attribute applied to the eLoadType members. MyType reports this view model as the type each
    ''' description belongs to.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(DisplayLoadAssignsJointElementsViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
