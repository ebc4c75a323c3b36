' Backs a dialog that shows the load assignments on frame elements for one load pattern. The user
' picks a load type, a coordinate system for span forces, span moments or gravity, a strain
' component and two display toggles, and the choice is passed to the host program through
' callbacks. On construction and on each window activation it asks the host which kinds of load
' assignment exist for the selected pattern, rebuilds the coordinate system and strain component
' lists, and moves to an available load type if the chosen one has no assignments. Host events for
' load assignment, load pattern, coordinate system and analysis model changes trigger the same
' refreshes while the dialog is open. Edits live in instance fields, and SaveSharedData copies
' them into shared fields, so a new instance opens with the last applied settings.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' The selected load pattern name field and the object-exists flag written in FormActivated come
''' from the base class, since neither is declared here.
''' </summary>
Public Class DisplayLoadAssignsFrameElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

#Region "Constructors"
    ''' <summary>
    ''' The parameterless form passes NotSpecified as the view action, and both constructors share
    ''' DoNewActions so setup runs once per instance.
    ''' </summary>
    Public Sub New()
        MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Order matters here. The translated special names must exist before CoordSystemsChanged
    ''' builds the list that starts with them and falls back to one of them. The saved selections
    ''' must be copied in before that call so UpdateCSysNameList can try to keep them.
    ''' </summary>
    Private Sub DoNewActions()

        ' Get the text for "Frame Local" and "Current Display System" so that they can be 
        ' translated into other languages.
        _LocalText = GetTranslation("Frame Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        ' Initialize all local variables.
        _LoadType = SavedLoadType
        ' Each instance starts from the shared Saved values, so reopening the dialog restores what
        ' was last applied. Before any Apply they hold the defaults set on the shared fields, such
        ' as span loading forces and the Strain11 description.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForSpanForcesName = SavedSelectedCSysForSpanForcesName
        _SelectedCSysForSpanMomentsName = SavedSelectedCSysForSpanMomentsName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _SelectedStrainComponentName = SavedSelectedStrainComponentName
        _ShowSpanLoadingValues = SavedShowSpanLoadingValues
        _ShowJointLoadsWithSpanLoads = SavedShowJointLoadsWithSpanLoads

        ' Create the view.
        CreateView(ViewEnum.DisplayLoadAssignsFrameElements, Nothing)

        ' Add event handler.
        AddHandler Events.FrameLoadAssignsChanged, AddressOf LoadAssignsChanged
        ' These four subscriptions must be matched one for one in RemoveEventHandlers with the
        ' same handler methods, or the event source keeps holding a delegate that references this
        ' instance.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        ' Perform initial activies.
        LoadPatternsChanged()
        ' The lists and assignment flags are filled here once so the view has data at creation,
        ' and FormActivated then repeats the same refreshes.
        CoordSystemsChanged()
        LoadAssignsChanged()
        ' The Activated hook is added only when CreateView produced a view, and each later
        ' activation reruns the refreshes in FormActivated.
        If View IsNot Nothing Then
            AddHandler View.Activated, New EventHandler(AddressOf FormActivated)
        End If
        ' Called directly once with empty sender and arguments, which FormActivated does not read,
        ' so the first display also gets the object-exists flag and the Apply and OK updates.
        FormActivated(Nothing, Nothing)

    End Sub
#End Region

#Region "  Enumerations  "
    ''' <summary>
    ''' Applied to the enum members below. Its MyType override returns this view model's type rather
    ''' than leaving the choice to the base attribute class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(DisplayLoadAssignsFrameElementsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Values start at 1, and Apply passes the chosen value to the display callback as is, so
    ''' renumbering or reordering members changes what is requested. Each temperature kind has a
    ''' Contours and a Values member that share one existence flag in LoadAssignsChanged.
    ''' </summary>
    Public Enum eLoadType
        <cDescription("Span Loading Forces")> SpanLoadingForces = 1
        <cDescription("Span Loading Moments")> SpanLoadingMoments = 2
        <cDescription("Gravity Multipliers")> GravityMultipliers = 3
        <cDescription("Temperature Contours")> TemperatureContours = 4
        <cDescription("Temperature Values")> TemperatureValues = 5
        <cDescription("Temperature Gradient 22 Contours")> TemperatureGradient22Contours = 6
        <cDescription("Temperature Gradient 22 Values")> TemperatureGradient22Values = 7
        <cDescription("Temperature Gradient 33 Contours")> TemperatureGradient33Contours = 8
        <cDescription("Temperature Gradient 33 Values")> TemperatureGradient33Values = 9
        <cDescription("Deformation Loads")> DeformationLoads = 10
        <cDescription("Target Forces")> TargetForces = 11
        <cDescription("Strain Loads")> StrainLoads = 12
    End Enum
    ''' <summary>
    ''' Apply turns the selected description back into this enum's integer, 1 to 6; for example the
    ''' description Curvature2 yields 5. The same descriptions are the strings shown in the strain
    ''' component list.
    ''' </summary>
    Public Enum eFrameStrainComponent
        <cDescription("Strain11")> Strain11 = 1
        <cDescription("Strain12")> Strain12 = 2
        <cDescription("Strain13")> Strain13 = 3
        <cDescription("Curvature1")> Curvature1 = 4
        <cDescription("Curvature2")> Curvature2 = 5
        <cDescription("Curvature3")> Curvature3 = 6
    End Enum

#End Region

#Region "  Properties and local variables.  "
    Private _LoadType As eLoadType
    ''' <summary>
    ''' Setting this also raises change notifications for the four Selected properties, since each
    ''' is computed from the load type, but no refresh of lists or flags happens here.
    ''' </summary>
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set
            _LoadType = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForcesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
        End Set
    End Property
    ''' <summary>
    ''' Shared fields outlive any one dialog instance. They are written only in SaveSharedData and
    ''' read when a new instance starts and during Apply.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.SpanLoadingForces
    Private Shared SavedSelectedLoadPatternName As String = ""

    ''' <summary>
    ''' The nine AssignsExist flags are written only by LoadAssignsChanged from the host callback
    ''' for the current load pattern. They drive LoadExists, the Selected properties and
    ''' ResetToDefaultAssignmentType.
    ''' </summary>
    Private _SpanLoadingForceAssignsExist As Boolean
    Public ReadOnly Property SpanLoadingForceAssignsExist As Boolean
        Get
            Return _SpanLoadingForceAssignsExist
        End Get
    End Property

    Private _SpanLoadingMomentAssignsExist As Boolean
    Public ReadOnly Property SpanLoadingMomentAssignsExist As Boolean
        Get
            Return _SpanLoadingMomentAssignsExist
        End Get
    End Property

    Private _GravityAssignsExist As Boolean
    Public ReadOnly Property GravityAssignsExist As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property

    Private _TemperatureAssignsExist As Boolean
    Public ReadOnly Property TemperatureAssignsExist As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property

    Private _TemperatureGradient22AssignsExist As Boolean
    Public ReadOnly Property TemperatureGradient22AssignsExist As Boolean
        Get
            Return _TemperatureGradient22AssignsExist
        End Get
    End Property

    Private _TemperatureGradient33AssignsExist As Boolean
    Public ReadOnly Property TemperatureGradient33AssignsExist As Boolean
        Get
            Return _TemperatureGradient33AssignsExist
        End Get
    End Property

    Private _DeformationAssignsExist As Boolean
    Public ReadOnly Property DeformationAssignsExist As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property

    Private _TargetForceAssignsExist As Boolean
    Public ReadOnly Property TargetForceAssignsExist As Boolean
        Get
            Return _TargetForceAssignsExist
        End Get
    End Property

    Private _StrainAssignsExist As Boolean
    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    Private _FrameObjectsExist As Boolean

    ''' <summary>
    ''' True only when this load type is chosen and assignments of that kind exist. For example,
    ''' GravityMultipliers chosen with no gravity assignments gives False, so a chosen type without
    ''' data never counts as selected.
    ''' </summary>
    Public ReadOnly Property SpanLoadingForcesSelected As Boolean
        Get
            Return (_LoadType = eLoadType.SpanLoadingForces) AndAlso _SpanLoadingForceAssignsExist
        End Get
    End Property

    Public ReadOnly Property SpanLoadingMomentsSelected As Boolean
        Get
            Return (_LoadType = eLoadType.SpanLoadingMoments) AndAlso _SpanLoadingMomentAssignsExist
        End Get
    End Property

    Public ReadOnly Property GravityMultipliersSelected As Boolean
        Get
            Return (_LoadType = eLoadType.GravityMultipliers) AndAlso _GravityAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainLoadsSelected As Boolean
        Get
            Return (_LoadType = eLoadType.StrainLoads) AndAlso _StrainAssignsExist
        End Get
    End Property


    ''' <summary>
    ''' Holds the two translated special entries plus every live coordinate system name, sorted, and
    ''' is rebuilt by UpdateCSysNameList.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    ''' <summary>
    ''' The getter builds a new list on each read, so callers cannot change the internal list, and
    ''' each change notification hands the view a fresh instance.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim myList As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                myList.Add(_CSysNameList.Item(i))
            Next i
            Return myList
        End Get
    End Property

    Private Shared SavedSelectedCSysForSpanForcesName As String = ""
    Private _SelectedCSysForSpanForcesName As String
    ''' <summary>
    ''' The three coordinate system setters store the name without raising a notification.
    ''' UpdateCSysNameList raises one after it may have replaced the value with Current Display
    ''' System.
    ''' </summary>
    Public Property SelectedCSysForSpanForcesName As String
        Get
            Return _SelectedCSysForSpanForcesName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForSpanForcesName = value
        End Set
    End Property

    Private Shared SavedSelectedCSysForSpanMomentsName As String = ""
    Private _SelectedCSysForSpanMomentsName As String
    Public Property SelectedCSysForSpanMomentsName As String
        Get
            Return _SelectedCSysForSpanMomentsName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForSpanMomentsName = value
        End Set
    End Property

    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private _SelectedCSysForGravityName As String
    Public Property SelectedCSysForGravityName As String
        Get
            Return _SelectedCSysForGravityName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForGravityName = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by UpdateStrainComponentNameList with the descriptions of the components the host
    ''' reports for the current load pattern, in enum order.
    ''' </summary>
    Private _StrainComponentNameList As New List(Of String)
    Public ReadOnly Property StrainComponentNameList() As List(Of String)
        Get
            Dim myList As New List(Of String)
            For i As Integer = 0 To _StrainComponentNameList.Count - 1
                myList.Add(_StrainComponentNameList.Item(i))
            Next i
            Return myList
        End Get
    End Property

    ''' <summary>
    ''' Defaults to the description of Strain11, the same string the strain list builds for that
    ''' member, so it can be matched and kept when the list is rebuilt.
    ''' </summary>
    Private Shared SavedSelectedStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Strain11, False)
    Private _SelectedStrainComponentName As String
    Public Property SelectedStrainComponentName As String
        Get
            Return _SelectedStrainComponentName
        End Get
        Set(ByVal value As String)
            _SelectedStrainComponentName = value
        End Set
    End Property

    Private Shared SavedShowSpanLoadingValues As Boolean = True
    Private _ShowSpanLoadingValues As Boolean
    ''' <summary>
    ''' Unlike the coordinate system and strain selections, the two display toggles raise change
    ''' notifications when set.
    ''' </summary>
    Public Property ShowSpanLoadingValues As Boolean
        Get
            Return _ShowSpanLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _ShowSpanLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.ShowSpanLoadingValues))
        End Set
    End Property

    Private Shared SavedShowJointLoadsWithSpanLoads As Boolean = True
    Private _ShowJointLoadsWithSpanLoads As Boolean
    Public Property ShowJointLoadsWithSpanLoads As Boolean
        Get
            Return _ShowJointLoadsWithSpanLoads
        End Get
        Set(ByVal value As Boolean)
            _ShowJointLoadsWithSpanLoads = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.ShowJointLoadsWithSpanLoads))
        End Set
    End Property

    Private _LocalText As String
    Private _CurrentDisplaySystemText As String
    Private _CSysNameListWithAsDefined As New List(Of String)

#End Region

#Region "  Property Translation  "
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayLoadAssignsFrameElements"
        End Get
    End Property
    ''' <summary>
    ''' Each txt property translates a fixed English label on every read. The gradient labels use
    ''' 2-2 and 3-3 while the enum descriptions use 22 and 33, so the two sets are different
    ''' strings.
    ''' </summary>
    Public ReadOnly Property txtDisplayLoadAssignsFrameElements As String
        Get
            Return GetTranslation("Display Load Assigns - Frame Elements")
        End Get
    End Property
    Public ReadOnly Property txtSpanLoadingForces As String
        Get
            Return GetTranslation("Span Loading (Forces)")
        End Get
    End Property
    Public ReadOnly Property txtSpanLoadingMoments As String
        Get
            Return GetTranslation("Span Loading (Moments)")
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
    Public ReadOnly Property txtTemperatureGradient22Contours As String
        Get
            Return GetTranslation("Temperature Gradient 2-2 Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient22Values As String
        Get
            Return GetTranslation("Temperature Gradient 2-2 Values")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Contours As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Values As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Values")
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
    Public ReadOnly Property txtStrainLoads As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property
    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtShowJointLoadswithSpanLoads As String
        Get
            Return GetTranslation("Show Joint Loads with Span Loads")
        End Get
    End Property
    Public ReadOnly Property txtShowSpanLoadingValues As String
        Get
            Return GetTranslation("Show Span Loading Values")
        End Get
    End Property

#End Region

#Region "  Help Topics  "
    ''' <summary>
    ''' Both help properties return fixed topic values that identify this dialog in two help topic
    ''' enumerations.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.ibm_dialogbox_display_load_assigns_frame_elements
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Display_Load_Assignments_Frame_Elements_dlg
        End Get
    End Property

#End Region

#Region "  Class Specific Methods  "
    ''' <summary>
    ''' Runs on every window activation and once from DoNewActions. It records in the base's
    ''' _ObjectsExist whether any frame objects exist, then repeats the three refreshes and the
    ''' Apply and OK updates, so the dialog reflects the current model each time it comes to the
    ''' front.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)

        Dim frameObjectsExist As Boolean = CallBackDefinitions.GetFrameObjectsExist.Invoke()
        _ObjectsExist = frameObjectsExist

        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        ' Called after the refreshes so the Apply and OK updates see the new existence flags and
        ' selections.
        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' Validation and the display check come first, so nothing is saved or sent if either fails.
    ''' After SaveSharedData, every value sent is read from the shared fields, which by then equal
    ''' the instance fields.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' Exit if not all of the data is valid.
        If _View IsNot Nothing Then
            If Not ValidateView(_View) Then
                Return
            End If
        End If

        ' A False result from the base check ends Apply before the shared settings are saved.
        If OKToDisplayElementModelItem(False) = False Then
            Return
        End If

        ' Save the shared data.
        SaveSharedData()

        ' Get the indexes to save into ZENLELIX.
        Dim loadPatternEIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, SavedSelectedLoadPatternName)
        Dim cSysName As String = ""
        ' Only the span force, span moment and gravity types carry a coordinate system. For any
        ' other load type cSysName stays empty and still goes through the index lookup below.
        Select Case SavedLoadType
            Case eLoadType.SpanLoadingForces
                cSysName = SavedSelectedCSysForSpanForcesName
            Case eLoadType.SpanLoadingMoments
                cSysName = SavedSelectedCSysForSpanMomentsName
            Case eLoadType.GravityMultipliers
                cSysName = SavedSelectedCSysForGravityName
        End Select

        ' Get the coordinate system index.
        Dim coordSystemIndex As Integer = 1
        ' The special entries are matched by their translated text, the same string placed in the
        ' list, so this works in any language. Choosing the Frame Local entry sends -1, Current
        ' Display System sends -2, and any other name is looked up among the model's coordinate
        ' systems.
        If cSysName = _LocalText Then
            coordSystemIndex = -1
        ElseIf cSysName = _CurrentDisplaySystemText Then
            coordSystemIndex = -2
        Else
            coordSystemIndex = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, cSysName)
        End If

        ' Stays 1, the value of Strain11, for every load type except strain loads with a selected
        ' component; a selection of Curvature3 gives 6. When the strain list was empty the
        ' selection is Nothing and 1 is kept.
        Dim strainComponent As Integer = 1
        If SavedLoadType = eLoadType.StrainLoads Then
            If (SavedSelectedStrainComponentName IsNot Nothing) Then
                strainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eFrameStrainComponent), SavedSelectedStrainComponentName, False)
            End If
        End If

        ' Call ZENLELIX.
        CallBackDefinitions.DisplayLoadAssignsFrameElements.Invoke(
            SavedLoadType,
            loadPatternEIndex,
            coordSystemIndex,
            strainComponent,
            SavedShowJointLoadsWithSpanLoads,
            SavedShowSpanLoadingValues
            )

    End Sub
    ''' <summary>
    ''' Copies all eight editable values into the shared fields. The lists and existence flags are
    ''' not saved because every refresh rebuilds them from the model.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForSpanForcesName = _SelectedCSysForSpanForcesName
        SavedSelectedCSysForSpanMomentsName = _SelectedCSysForSpanMomentsName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedSelectedStrainComponentName = _SelectedStrainComponentName
        SavedShowSpanLoadingValues = _ShowSpanLoadingValues
        SavedShowJointLoadsWithSpanLoads = _ShowJointLoadsWithSpanLoads
    End Sub
    ''' <summary>
    ''' No field here depends on units, since the fields hold names, flags and an enum, so a unit
    ''' change needs no refresh.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        ' Nothing to do here.
    End Sub
    ''' <summary>
    ''' Refreshes the nine existence flags for the selected load pattern and moves the load type to
    ''' an available kind if the current one has none. It then rebuilds the strain component list,
    ''' notifies the view and updates Apply and OK.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()

        ' Get the index.
        Dim loadPatternEIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)

        ' The locals start False and are read back after the callback, which fills them through
        ' its arguments, and the fields are then set from them.
        Dim spanLoadingForceAssignsExist As Boolean = False
        Dim spanLoadingMomentAssignsExist As Boolean = False
        Dim gravityAssignsExist As Boolean = False
        Dim temperatureAssignsExist As Boolean = False
        Dim temperatureGradient22AssignsExist As Boolean = False
        Dim temperatureGradient33AssignsExist As Boolean = False
        Dim deformationAssignsExist As Boolean = False
        Dim targetForceAssignsExist As Boolean = False
        Dim strainAssignsExist As Boolean = False
        CallBackDefinitions.GetFrameElementLoadAssignsExist.Invoke(loadPatternEIndex,
            spanLoadingForceAssignsExist,
            spanLoadingMomentAssignsExist,
            gravityAssignsExist,
            temperatureAssignsExist,
            temperatureGradient22AssignsExist,
            temperatureGradient33AssignsExist,
            deformationAssignsExist,
            targetForceAssignsExist,
            strainAssignsExist
            )

        ' Save local variables.
        _SpanLoadingForceAssignsExist = spanLoadingForceAssignsExist
        _SpanLoadingMomentAssignsExist = spanLoadingMomentAssignsExist
        _GravityAssignsExist = gravityAssignsExist
        _TemperatureAssignsExist = temperatureAssignsExist
        _TemperatureGradient22AssignsExist = temperatureGradient22AssignsExist
        _TemperatureGradient33AssignsExist = temperatureGradient33AssignsExist
        _DeformationAssignsExist = deformationAssignsExist
        _TargetForceAssignsExist = targetForceAssignsExist
        _StrainAssignsExist = strainAssignsExist

        ' Each branch checks the chosen load type against its own flag, with the temperature
        ' Contours and Values members checked against the flag of their kind. Any miss calls
        ' ResetToDefaultAssignmentType; for example, TemperatureContours with no temperature
        ' assignments but with span force assignments becomes SpanLoadingForces.
        If (LoadType = eLoadType.SpanLoadingForces) AndAlso (_SpanLoadingForceAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.SpanLoadingMoments) AndAlso (_SpanLoadingMomentAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.GravityMultipliers) AndAlso (_GravityAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureContours) AndAlso (_TemperatureAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureValues) AndAlso (_TemperatureAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureGradient22Contours) AndAlso (_TemperatureGradient22AssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureGradient22Values) AndAlso (_TemperatureGradient22AssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureGradient33Contours) AndAlso (_TemperatureGradient33AssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TemperatureGradient33Values) AndAlso (_TemperatureGradient33AssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.DeformationLoads) AndAlso (_DeformationAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.TargetForces) AndAlso (_TargetForceAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf (LoadType = eLoadType.StrainLoads) AndAlso (_StrainAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        End If

        ' Update the strain component name.
        UpdateStrainComponentNameList(_SelectedStrainComponentName)

        ' Refresh the View.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForceAssignsExist))
        ' The strain list rebuild above is passed the current selection so it survives when the
        ' pattern still offers that component. The Selected notifications below are needed as well
        ' as in the LoadType setter, because ResetToDefaultAssignmentType writes _LoadType
        ' directly and the flags they depend on have just changed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.TemperatureGradient22AssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.TemperatureGradient33AssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.DeformationAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.TargetForceAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForcesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
        ' Run last, after every flag and notification, so the Apply and OK updates see the final
        ' state.
        UpdateApply()
        UpdateOK()

    End Sub
    ''' <summary>
    ''' True when any of the nine flags is set. With no assignments of any kind for the pattern it
    ''' returns False.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _SpanLoadingForceAssignsExist Then Return True
        If _SpanLoadingMomentAssignsExist Then Return True
        If _GravityAssignsExist Then Return True
        If _TemperatureAssignsExist Then Return True
        If _TemperatureGradient22AssignsExist Then Return True
        If _TemperatureGradient33AssignsExist Then Return True
        If _DeformationAssignsExist Then Return True
        If _TargetForceAssignsExist Then Return True
        If _StrainAssignsExist Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Passes the three current selections as the desired names, so each survives when its system
    ''' still exists.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForSpanForcesName, _SelectedCSysForSpanMomentsName, _SelectedCSysForGravityName)
    End Sub
    ''' <summary>
    ''' An empty desired name means no preference and selects Current Display System. The host
    ''' callback first fills the model's coordinate system count and array. The array is read from
    ''' index 1 up to that count, and entries whose alive flag is false are left out.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForSpanForces As String = "", Optional ByVal desiredSelectedNameForSpanMoments As String = "", Optional ByVal desiredSelectedNameForGravity As String = "")

        _CSysNameList.Clear()
        _CSysNameListWithAsDefined.Clear()


        ' Get the coordinate systems.
        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        ' Add the Local and Current Display System.
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        _CSysNameListWithAsDefined.Add(_LocalText)
        _CSysNameListWithAsDefined.Add(_CurrentDisplaySystemText)

        ' Add contents.
        For i As Integer = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(i).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(i).csname)
                _CSysNameListWithAsDefined.Add(SAPData.CoordSystem(i).csname)
            End If
        Next i
        ' Sorting runs after the two special entries are added, so they are sorted together with
        ' the model names.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        fFormBaseZero.SortListBoxLabels(_CSysNameListWithAsDefined)

        ' Set the selected item.
        If _CSysNameList.Count > 0 Then
            ' A desired name is kept only if it is non-empty and still in the rebuilt list. A
            ' selection naming a system that has since been deleted, or an empty one, becomes
            ' Current Display System, and the three selections are handled independently.
            If (desiredSelectedNameForSpanForces <> "") AndAlso Me._CSysNameList.Contains(desiredSelectedNameForSpanForces) Then
                _SelectedCSysForSpanForcesName = desiredSelectedNameForSpanForces
            Else
                _SelectedCSysForSpanForcesName = _CurrentDisplaySystemText
            End If
            If (desiredSelectedNameForSpanMoments <> "") AndAlso Me._CSysNameList.Contains(desiredSelectedNameForSpanMoments) Then
                _SelectedCSysForSpanMomentsName = desiredSelectedNameForSpanMoments
            Else
                _SelectedCSysForSpanMomentsName = _CurrentDisplaySystemText
            End If
            If (desiredSelectedNameForGravity <> "") AndAlso Me._CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForSpanForcesName = Nothing
            _SelectedCSysForSpanMomentsName = Nothing
            _SelectedCSysForGravityName = Nothing
        End If

        ' Notify the View that something has changed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, String)(Function(obj) obj.SelectedCSysForSpanForcesName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, String)(Function(obj) obj.SelectedCSysForSpanMomentsName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, String)(Function(obj) obj.SelectedCSysForGravityName))

    End Sub
    ''' <summary>
    ''' Rebuilds the strain component list for the selected load pattern. It keeps
    ''' desiredSelectedName when that is still offered, otherwise takes the first entry, or Nothing
    ''' when the host reports no components.
    ''' </summary>
    Private Sub UpdateStrainComponentNameList(Optional ByVal desiredSelectedName As String = "")

        ' Clear all variables.
        _StrainComponentNameList.Clear()

        ' Get the available components.
        Dim loadPatternEIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        ' The host returns components typed by the frame objects view model's enum, each checked
        ' by its matching member below, while the displayed text comes from this class's enum, so
        ' the two enums must keep the same members.
        Dim availableStrainComponentList As List(Of DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent) = Nothing
        CallBackDefinitions.GetFrameStrainComponents.Invoke(loadPatternEIndex, availableStrainComponentList)

        ' Add the Load Type names.
        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Strain11) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Strain11, False))
        End If

        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Strain12) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Strain12, False))
        End If

        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Strain13) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Strain13, False))
        End If

        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Curvature1) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Curvature1, False))
        End If

        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Curvature2) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Curvature2, False))
        End If

        If availableStrainComponentList.Contains(DisplayLoadAssignsFrameObjectsViewModel.eFrameStrainComponent.Curvature3) Then
            _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eFrameStrainComponent.Curvature3, False))
        End If

        ' Set the selected item.
        If _StrainComponentNameList.Count > 0 Then
            ' For example, if Strain12 was selected and the new pattern offers only Strain11 and
            ' Curvature1, the selection becomes Strain11.
            If (desiredSelectedName <> "") AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
                _SelectedStrainComponentName = desiredSelectedName
            Else
                _SelectedStrainComponentName = _StrainComponentNameList(0)
            End If
        Else
            _SelectedStrainComponentName = Nothing
        End If

        ' Notify the View that something has changed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, String)(Function(obj) obj.SelectedStrainComponentName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, List(Of String))(Function(obj) obj.StrainComponentNameList))

    End Sub
    ''' <summary>
    ''' Picks the first kind with assignments in the fixed order forces, moments, gravity,
    ''' temperature, 2-2 gradient, 3-3 gradient, deformation, target force, strain, and for
    ''' temperature kinds it chooses the Values member rather than Contours. If no flag is set,
    ''' _LoadType keeps its value. Only LoadType is notified here, and LoadAssignsChanged raises the
    ''' Selected notifications afterwards.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()

        If _SpanLoadingForceAssignsExist Then
            _LoadType = eLoadType.SpanLoadingForces
        ElseIf _SpanLoadingMomentAssignsExist Then
            _LoadType = eLoadType.SpanLoadingMoments
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _TemperatureGradient22AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient22Values
        ElseIf _TemperatureGradient33AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient33Values
        ElseIf _DeformationAssignsExist Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _TargetForceAssignsExist Then
            _LoadType = eLoadType.TargetForces
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        End If

        ' Notify the View that something has changed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsFrameElementsViewModel, eLoadType)(Function(obj) obj.LoadType))

    End Sub
    ''' <summary>
    ''' Unsubscribes the same four handlers added in DoNewActions after the base removes its own, so
    ''' any handler added there must also be removed here.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.FrameLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub

#End Region

End Class
End Namespace
