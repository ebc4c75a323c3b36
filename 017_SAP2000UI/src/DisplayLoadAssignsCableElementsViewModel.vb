' Backs the dialog that picks which cable element load assigns to draw: a load type, a load
' pattern, a coordinate system for each of span forces, span moments and gravity, and two show
' options. Choices live in instance fields while the dialog is open and are copied into shared
' fields on Apply, so the next instance of the dialog starts from them. Coordinate system and load
' assign changes in the model arrive through events; they rebuild the name list or the existence
' flags and may move the chosen load type to one that has assigns. Apply turns the saved names
' into indices and passes everything to the display callback.
Option Strict Off
Option Explicit On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel

Namespace SAP2000UI
Public Class DisplayLoadAssignsCableElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

#Region " Attribute Support Classes "

    ''' <summary>
    ''' Description attribute bound to this view model; MyType is overridden so the base attribute
    ''' reports this class as its owner.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(DisplayLoadAssignsCableElementsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Apply passes these values unchanged as the first argument of the
    ''' DisplayLoadAssignsCableElements callback, so the numbers 1 to 8 must stay as they are.
    ''' TemperatureContours and TemperatureValues share one existence flag.
    ''' </summary>
    Public Enum eLoadType
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Span Loading Forces")>
        SpanLoadingForces = 1
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Span Loading Moments")>
        SpanLoadingMoments = 2
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Gravity Multipliers")>
        GravityMultipliers = 3
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Temperature Contours")>
        TemperatureContours = 4
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Temperature Values")>
        TemperatureValues = 5
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Deformation Loads")>
        DeformationLoads = 6
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Target Forces")>
        TargetForces = 7
        <DisplayLoadAssignsCableElementsViewModel.cDescription("Strain Loads")>
        StrainLoads = 8
    End Enum

#End Region ' Attribute Support Classes

#Region " Constructors "

    ''' <summary>
    ''' The parameterless form uses eViewAction.Undefined; both constructors end in the same setup.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Undefined)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Setup shared by both constructors, and its order matters. The two translated special names
    ''' must be set before UpdateCSysNameList adds them to the list and matches restored names
    ''' against it. The view must be created before its Activated event can be hooked.
    ''' </summary>
    Private Sub DoNewActions()

        _LocalText = GetTranslation("Cable Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        ' Restores the choices saved by the last Apply of any instance. On first use these are the
        ' shared defaults: GravityMultipliers, empty names and both show options on. Empty names
        ' fall back to the current display system in UpdateCSysNameList.
        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForSpanForcesName = SavedSelectedCSysForSpanForcesName
        _SelectedCSysForSpanMomentsName = SavedSelectedCSysForSpanMomentsName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _ShowSpanLoadingValues = SavedShowSpanLoadingValues
        _ShowJointLoadsWithSpanLoads = SavedShowJointLoadsWithSpanLoads

        CreateView(ViewEnum.DisplayLoadAssignsCableElements, Nothing)

        'add Event Handlers
        AddHandler Events.CableLoadAssignsChanged, AddressOf Me.LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        'Do initial update
        LoadPatternsChanged()
        CoordSystemsChanged()
        ' May change _LoadType if the restored type has no assigns in the selected load pattern.
        LoadAssignsChanged()

        ' The Activated hook is only attached when a view exists. FormActivated is then called
        ' directly, so the refresh runs once either way.
        If Me.View IsNot Nothing Then AddHandler Me.View.Activated, AddressOf FormActivated
        FormActivated(Nothing, Nothing)
    End Sub

#End Region  ' Constructors

#Region " Public Members "

    Private _LoadType As eLoadType
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(value As eLoadType)
            ' The three *Selected properties depend on _LoadType, so they are announced together
            ' with it.
            _LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForcesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        End Set
    End Property

    ''' <summary>
    ''' The seven *AssignsExist flags are written only by LoadAssignsChanged and describe the
    ''' selected load pattern.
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

    ''' <summary>
    ''' True only when this type is chosen and its assigns exist. For example, LoadType =
    ''' SpanLoadingForces with no span force assigns gives False. The moments and gravity properties
    ''' below follow the same rule.
    ''' </summary>
    Public ReadOnly Property SpanLoadingForcesSelected() As Boolean
        Get
            Return _LoadType = eLoadType.SpanLoadingForces AndAlso _SpanLoadingForceAssignsExist
        End Get
    End Property
    Public ReadOnly Property SpanLoadingMomentsSelected() As Boolean
        Get
            Return _LoadType = eLoadType.SpanLoadingMoments AndAlso _SpanLoadingMomentAssignsExist
        End Get
    End Property
    Public ReadOnly Property GravityMultipliersSelected() As Boolean
        Get
            Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
        End Get
    End Property

    Private _CSysNameList As New List(Of String)
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            ' Hands out a new copy each time, so a caller that changes the returned list does not
            ' alter _CSysNameList.
            Dim RetList As New List(Of String)
            For i = 0 To _CSysNameList.Count - 1
                RetList.Add(_CSysNameList(i))
            Next
            Return RetList
        End Get
    End Property
    Private _SelectedCSysForSpanForcesName As String
    Public Property SelectedCSysForSpanForcesName() As String
        Get
            Return _SelectedCSysForSpanForcesName
        End Get
        Set(ByVal value As String)
            ' These three setters do not raise PropertyChanged. UpdateCSysNameList raises it
            ' whenever it replaces their values.
            _SelectedCSysForSpanForcesName = value
        End Set
    End Property
    Private _SelectedCSysForSpanMomentsName As String
    Public Property SelectedCSysForSpanMomentsName() As String
        Get
            Return _SelectedCSysForSpanMomentsName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForSpanMomentsName = value
        End Set
    End Property
    Private _SelectedCSysForGravityName As String
    Public Property SelectedCSysForGravityName() As String
        Get
            Return _SelectedCSysForGravityName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForGravityName = value
        End Set
    End Property

    Private _ShowSpanLoadingValues As Boolean
    Public Property ShowSpanLoadingValues() As Boolean
        Get
            Return _ShowSpanLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _ShowSpanLoadingValues = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.ShowSpanLoadingValues))
        End Set
    End Property
    Private _ShowJointLoadsWithSpanLoads As Boolean
    Public Property ShowJointLoadsWithSpanLoads() As Boolean
        Get
            Return _ShowJointLoadsWithSpanLoads
        End Get
        Set(ByVal value As Boolean)
            _ShowJointLoadsWithSpanLoads = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.ShowJointLoadsWithSpanLoads))
        End Set
    End Property

#Region " Translations "

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsCableElements"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsCableElements() As String
        Get
            Return GetTranslation("Display Load Assigns - Cable Elements")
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

#End Region '"Translations

#Region " Public Overrides "


    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayLoadAssignsCableElements
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayLoadAssignsCableElements
        End Get
    End Property

#End Region '"Public Overrides

#End Region '"  Public Members 

#Region " Private and Protected Members "

#Region " Private Static Variables "
    ''' <summary>
    ''' Shared by all instances for the life of the process. SaveSharedData is the only method that
    ''' writes them; DoNewActions and Apply read them.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysForSpanForcesName As String = ""
    Private Shared SavedSelectedCSysForSpanMomentsName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private Shared SavedShowSpanLoadingValues As Boolean = True
    Private Shared SavedShowJointLoadsWithSpanLoads As Boolean = True
#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Translated labels for the two list entries that are not model coordinate systems. Apply
    ''' compares names against these exact strings to choose index -1 or -2.
    ''' </summary>
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String
#End Region '"Private Variables

#Region "  Private and Protected Methods "
    Private _CableObjectsExist As Boolean
    ''' <summary>
    ''' Runs on each activation of the view and once from DoNewActions. It refreshes whether cable
    ''' objects exist, then rebuilds load patterns, coordinate systems and existence flags, because
    ''' the model may have changed while the dialog was inactive. UpdateApply and UpdateOK run last
    ''' so they see the fresh state.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim RVal As Boolean
        RVal = CallBackDefinitions.GetCableObjectsExist.Invoke()
        _ObjectsExist = RVal

        'Do initial update
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        UpdateApply()
        UpdateOK()

    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' Nothing is drawn when the view fails validation or OKToDisplayElementModelItem returns
        ' False.
        If _View Is Nothing OrElse ValidateView(_View) Then
            If OKToDisplayElementModelItem(False) Then
                ' Saving first makes the shared fields read below equal the current instance
                ' values, and lets the next dialog open with them.
                SaveSharedData()
                Dim LoadPatternEIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, SavedSelectedLoadPatternName) 'Program Determined - highest indexed integer
                Dim SelectedCSysName As String = ""
                ' Only the span force, span moment and gravity types carry a coordinate system;
                ' for the other five types SelectedCSysName stays empty.
                Select Case SavedLoadType
                    Case eLoadType.SpanLoadingForces : SelectedCSysName = SavedSelectedCSysForSpanForcesName
                    Case eLoadType.SpanLoadingMoments : SelectedCSysName = SavedSelectedCSysForSpanMomentsName
                    Case eLoadType.GravityMultipliers : SelectedCSysName = SavedSelectedCSysForGravityName
                End Select

                ' Local maps to -1 and Current Display System to -2; any other name is looked up
                ' among the model's coordinate systems. For example, the gravity type with the
                ' gravity choice equal to the current display text sends -2 to the callback.
                Dim CSysIndex As Integer = 1
                If SelectedCSysName = _LocalText Then
                    CSysIndex = -1
                ElseIf SelectedCSysName = _CurrentDisplaySystemText Then
                    CSysIndex = -2
                Else
                    CSysIndex = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, SelectedCSysName) 'Program Determined - highest indexed integer
                End If

                Dim UnitsIndex As Integer = 1 '1 = Use current display units
                CallBackDefinitions.DisplayLoadAssignsCableElements.Invoke(SavedLoadType, LoadPatternEIndex, CSysIndex, UnitsIndex, SavedShowJointLoadsWithSpanLoads, SavedShowSpanLoadingValues)

            End If
        End If
    End Sub

    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForSpanForcesName = _SelectedCSysForSpanForcesName
        SavedSelectedCSysForSpanMomentsName = _SelectedCSysForSpanMomentsName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedShowSpanLoadingValues = _ShowSpanLoadingValues
        SavedShowJointLoadsWithSpanLoads = _ShowJointLoadsWithSpanLoads
    End Sub

    ''' <summary>
    ''' Nothing to refresh here, because Apply always sends the current display units index.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Asks which kinds of cable load assigns exist in the selected load pattern and stores the
    ''' seven flags. If the chosen load type has none, it moves the type to the first kind that
    ''' does. The flags must be stored before the check, because ResetToDefaultAssignmentType reads
    ''' them.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
        'Sends the highest indexed load pattern name, so we do as well.
        Dim LoadPatternEIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName) 'Program Determined - highest indexed integer

        ' The locals start False and are handed to the callback; whatever they hold after the call
        ' is copied into the fields.
        Dim SpanLoadingForceAssignsExist As Boolean = False
        Dim SpanLoadingMomentAssignsExist As Boolean = False
        Dim GravityAssignsExist As Boolean = False
        Dim TemperatureAssignsExist As Boolean = False
        Dim DeformationAssignsExist As Boolean = False
        Dim TargetForceAssignsExist As Boolean = False
        Dim StrainAssignsExist As Boolean = False
        CallBackDefinitions.GetCableElementLoadAssignsExist.Invoke(LoadPatternEIndex,
                                                                   SpanLoadingForceAssignsExist,
                                                                   SpanLoadingMomentAssignsExist,
                                                                   GravityAssignsExist,
                                                                   TemperatureAssignsExist,
                                                                   DeformationAssignsExist,
                                                                   TargetForceAssignsExist,
                                                                   StrainAssignsExist)
        _SpanLoadingForceAssignsExist = SpanLoadingForceAssignsExist
        _SpanLoadingMomentAssignsExist = SpanLoadingMomentAssignsExist
        _GravityAssignsExist = GravityAssignsExist
        _TemperatureAssignsExist = TemperatureAssignsExist
        _DeformationAssignsExist = DeformationAssignsExist
        _TargetForceAssignsExist = TargetForceAssignsExist
        _StrainAssignsExist = StrainAssignsExist

        ' Span and gravity types each test their own flag; in the ElseIf both temperature types
        ' test the single temperature flag. For example, LoadType = TemperatureContours with only
        ' gravity assigns present resets the type to GravityMultipliers.
        If (_LoadType = eLoadType.SpanLoadingForces AndAlso _SpanLoadingForceAssignsExist = False) _
                    OrElse (_LoadType = eLoadType.SpanLoadingMoments AndAlso _SpanLoadingMomentAssignsExist = False) _
                    OrElse (_LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist = False) Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso _TemperatureAssignsExist = False OrElse
                _LoadType = eLoadType.TemperatureValues AndAlso _TemperatureAssignsExist = False OrElse
                _LoadType = eLoadType.DeformationLoads AndAlso _DeformationAssignsExist = False OrElse
                _LoadType = eLoadType.TargetForces AndAlso _TargetForceAssignsExist = False OrElse
                _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist = False Then
            ResetToDefaultAssignmentType()
        End If

        ' Every flag and the three *Selected properties are announced even if unchanged, since the
        ' callback may have changed any of them and the load type may have been reset.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForceAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.DeformationAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.TargetForceAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingForcesSelected)) 'This changes because one of the members may have changed when we called GetCableElementLoadAssignsExist 
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.SpanLoadingMomentsSelected)) 'This changes because one of the members may have changed when we called GetCableElementLoadAssignsExist 
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected)) 'This changes because one of the members may have changed when we called GetCableElementLoadAssignsExist 

        ' The Apply and OK states are re-evaluated only after the flags and the load type have
        ' settled.
        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' True when any of the seven kinds has assigns in the selected load pattern. False when all
    ''' flags are False, including before the first LoadAssignsChanged call.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean

        If _SpanLoadingForceAssignsExist = True Then Return True
        If _SpanLoadingMomentAssignsExist = True Then Return True
        If _GravityAssignsExist = True Then Return True
        If _TemperatureAssignsExist = True Then Return True
        If _DeformationAssignsExist = True Then Return True
        If _TargetForceAssignsExist = True Then Return True
        If _StrainAssignsExist = True Then Return True

        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the list while trying to keep the three current choices.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForSpanForcesName, _SelectedCSysForSpanMomentsName, _SelectedCSysForGravityName)
    End Sub
    ''' <summary>
    ''' Each desired name is kept only if it is non-empty and present in the rebuilt list; otherwise
    ''' that choice falls back to the current display system. For example, if a chosen system is
    ''' deleted from the model, the next rebuild sets that choice to Current Display System.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForSpanForces As String = "", Optional ByVal desiredSelectedNameForSpanMoments As String = "", Optional ByVal desiredSelectedNameForGravity As String = "")
        _CSysNameList.Clear()
        'Get all CSys objects
        CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        'First element of list is Local 
        'Second is Current Display System
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)

        'Add the rest of the coordinate system names to the list
        Dim CSysIndex As Integer
        ' Coordinate system entries are read from index 1 through NumberCoordSystems, and any
        ' entry whose alive flag is False is left out.
        For CSysIndex = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(CSysIndex).alive = True Then
                _CSysNameList.Add(SAPData.CoordSystem(CSysIndex).csname)
            End If
        Next
        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            If desiredSelectedNameForSpanForces <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForSpanForces) Then
                _SelectedCSysForSpanForcesName = desiredSelectedNameForSpanForces
            Else
                _SelectedCSysForSpanForcesName = _CurrentDisplaySystemText
            End If

            If desiredSelectedNameForSpanMoments <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForSpanMoments) Then
                _SelectedCSysForSpanMomentsName = desiredSelectedNameForSpanMoments
            Else
                _SelectedCSysForSpanMomentsName = _CurrentDisplaySystemText
            End If

            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If

        Else
            _SelectedCSysForSpanForcesName = Nothing
            _SelectedCSysForSpanMomentsName = Nothing
            _SelectedCSysForGravityName = Nothing
        End If

        ' CSysNameList is announced so bound controls read a fresh copy, followed by the three
        ' choices that may have been replaced.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, String)(Function(obj) obj.SelectedCSysForSpanForcesName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, String)(Function(obj) obj.SelectedCSysForSpanMomentsName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, String)(Function(obj) obj.SelectedCSysForGravityName))
    End Sub
    ''' <summary>
    ''' Picks the first kind with assigns in this fixed order: span forces, span moments, gravity,
    ''' temperature (as TemperatureValues, not Contours), deformation, target force, strain. If none
    ''' exist, _LoadType keeps its value. It writes the field directly, so only LoadType is
    ''' announced here; LoadAssignsChanged announces the *Selected properties afterwards.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()

        If _SpanLoadingForceAssignsExist = True Then
            _LoadType = eLoadType.SpanLoadingForces
        ElseIf _SpanLoadingMomentAssignsExist = True Then
            _LoadType = eLoadType.SpanLoadingMoments
        ElseIf _GravityAssignsExist = True Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist = True Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _DeformationAssignsExist = True Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _TargetForceAssignsExist = True Then
            _LoadType = eLoadType.TargetForces
        ElseIf _StrainAssignsExist = True Then
            _LoadType = eLoadType.StrainLoads
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsCableElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
    End Sub
    ''' <summary>
    ''' The base handlers are removed first, then the four subscriptions added in DoNewActions. Each
    ''' RemoveHandler must name the same method as its AddHandler to detach it.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        'remove Event Handlers
        RemoveHandler Events.CableLoadAssignsChanged, AddressOf Me.LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub

#End Region '"Private and Protected Methods 

#End Region '"Private and Protected Members 

End Class

End Namespace
