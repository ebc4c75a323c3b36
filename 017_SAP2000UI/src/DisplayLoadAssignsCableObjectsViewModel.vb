' Drives a window that chooses which kind of cable-object load assignment to display, for which
' load pattern, in which output coordinate system, and passes those choices to a display callback
' when applied. The constructor restores the last used settings from shared fields, creates the
' view, subscribes to load-assign, load-pattern and coordinate-system events, and then refreshes
' everything through FormActivated. LoadAssignsChanged asks which of the seven assign kinds exist
' for the selected pattern, moves LoadType to an available kind when needed, and raises the
' matching change notifications. UpdateCSysNameList rebuilds two coordinate-system lists, each
' with special labels added, and keeps a previous selection only if it is still in the list. Apply
' first copies the instance values into the shared fields with SaveSharedData and then builds the
' callback arguments from those shared values only.
Imports System.ComponentModel
Imports System.Windows
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI


Namespace SAP2000UI
Public Class DisplayLoadAssignsCableObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns


#Region " Class Description Attribute "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    'To provide a description attribute do the following:
    '1. Create an extension of cDescriptionAttributeBase exactly like this one that returns the class type that it is defined
    '    within
    '2. Add the cViewModelProperty attribute to the top of the class
    '3. Add the cDescriptionAttribute attribute to each public item to be displayed on the window
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        ''' <summary>
        ''' Passes the description text to the base attribute; the enum members below use the
        ''' shorter cDescription form, which VB resolves to this class because the trailing
        ''' "Attribute" may be omitted.
        ''' </summary>
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub


        ''' <summary>
        ''' Tells the base attribute which view model it belongs to; as the region note says, it
        ''' must return the enclosing class type.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(DisplayLoadAssignsCableObjectsViewModel)
            End Get
        End Property

    End Class

#End Region '################################################################################################################################################


#Region " Enums "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    ' NOTES:
    '  1.  Each "enum" will show up in exactly the same order within the enclosing type as it is defined here.
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    Public Enum eLoadType
        ''' <summary>
        ''' The values are sequential from 1, so SpanLoadingForces = 1 through StrainLoads = 8.
        ''' Apply passes the value unchanged to the display callback, so reordering or renumbering
        ''' these members changes what is sent.
        ''' </summary>
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Span Loading Forces")> SpanLoadingForces = 1
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Span Loading Moments")> SpanLoadingMoments
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Gravity Multipliers")> GravityMultipliers
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Temperature Contours")> TemperatureContours
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Temperature Values")> TemperatureValues
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Deformation Loads")> DeformationLoads
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Target Forces")> TargetForces
        <DisplayLoadAssignsCableObjectsViewModel.cDescription("Strain Loads")> StrainLoads
    End Enum

#End Region '################################################################################################################################################


    '----------------------------------------------------------------------------------------------------------------------------------------------------
    '  The following hooks the enums to the view model
    '----------------------------------------------------------------------------------------------------------------------------------------------------

#Region " Type Of Load "

    ''' <summary>
    ''' The constructor and ResetToDefaultAssignmentType also write this field directly, bypassing
    ''' the setter, so they must raise the change notifications themselves.
    ''' </summary>
    Private _LoadType As eLoadType


    ''' <summary>
    ''' The setter raises notifications for LoadType and for the three Selected flags, because those
    ''' flags are computed from _LoadType. The other five kinds have no Selected property, so no
    ''' notification is raised for them.
    ''' </summary>
    Public Property LoadType() As eLoadType
        Get
            Return _LoadType
        End Get
        Set(ByVal value As eLoadType)
            _LoadType = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.LoadType)

            'We need to update the "selected" checkbox statuses.
            '(When LoadType gets changed through the binding, these get updated automatically. If  it gets changed through the code, these don't.)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingForcesSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingMomentsSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.GravityMultipliersSelected)
        End Set
    End Property

#End Region '################################################################################################################################################


#Region " Load Assigns Exist "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    ' NOTES
    '
    '   1. These properties are only used to control visiblity or enability of items on the form. They do not need to appear on the form.
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    Private _SpanLoadingForceAssignsExist As Boolean
    Private _SpanLoadingMomentAssignsExist As Boolean
    Private _GravityAssignsExist As Boolean
    Private _TemperatureAssignsExist As Boolean
    Private _DeformationAssignsExist As Boolean
    Private _TargetForceAssignsExist As Boolean
    Private _StrainAssignsExist As Boolean

    Private _CableObjectsExist As Boolean

    ''' <summary>
    ''' These flags are read-only to the view. Only LoadAssignsChanged sets them, refreshing all
    ''' seven together and then raising their notifications.
    ''' </summary>
    Public ReadOnly Property SpanLoadingForceAssignsExist() As Boolean
        Get
            Return _SpanLoadingForceAssignsExist
        End Get
    End Property

    Public ReadOnly Property SpanLoadingMomentAssignsExist() As Boolean
        Get
            Return _SpanLoadingMomentAssignsExist
        End Get
    End Property

    Public ReadOnly Property GravityAssignsExist() As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property

    Public ReadOnly Property TemperatureAssignsExist() As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property

    Public ReadOnly Property DeformationAssignsExist() As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property

    Public ReadOnly Property TargetForceAssignsExist() As Boolean
        Get
            Return _TargetForceAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainAssignsExist() As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when this kind is chosen and it has assigns in the selected pattern. For
    ''' example, LoadType = SpanLoadingForces with no span force assigns gives False.
    ''' LoadAssignsChanged normally moves LoadType away from such a kind before the flag is read.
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

#End Region '################################################################################################################################################


#Region " Coord Sys For Output "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    ' NOTES
    '
    '   1. It does not use the _coordSys class to provide item lists to the window, which is often easier, because we need to exclude "None" from the lists.
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    Private _CSysNameList As New List(Of String)
    Private _CSysNameListWithAsDefined As New List(Of String)

    ''' <summary>
    ''' Each read builds a new copy, so a caller cannot change the internal list. After a change
    ''' notification, the binding also receives a different list instance.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim iReturnList As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                iReturnList.Add(_CSysNameList(i))
            Next i
            Return iReturnList
        End Get
    End Property

    ''' <summary>
    ''' The span forces and span moments selections are checked against this list, which also holds
    ''' the "as defined" label. The gravity selection is checked against the shorter list.
    ''' </summary>
    Public ReadOnly Property CSysNameListWithAsDefined() As List(Of String)
        Get
            Dim iReturnList As New List(Of String)
            For i As Integer = 0 To _CSysNameListWithAsDefined.Count - 1
                iReturnList.Add(_CSysNameListWithAsDefined(i))
            Next i
            Return iReturnList
        End Get
    End Property


    'NOTE: These are Shared.
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    ''' <summary>
    ''' These shared values outlive any one instance. Only SaveSharedData writes them, and
    ''' DoNewActions and Apply read them. Because the names start empty, the empty-name test in
    ''' UpdateCSysNameList sends a first-time window to the current display system label.
    ''' </summary>
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysForSpanForcesName As String = ""
    Private Shared SavedSelectedCSysForSpanMomentsName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private Shared SavedShowSpanLoadingValues As Boolean = True
    Private Shared SavedShowJointLoadsWithSpanLoads As Boolean = True


    Private _SelectedCSysForSpanForcesName As String

    ''' <summary>
    ''' The three translated labels are set in DoNewActions before any list is built. They appear as
    ''' list entries, and Apply also compares against them to pick the special coordinate-system
    ''' indices.
    ''' </summary>
    Private _AsDefinedText As String
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String


    ''' <summary>
    ''' The three coordinate-system setters raise no notification. The view writes them through
    ''' binding, while UpdateCSysNameList changes the backing fields directly and raises the
    ''' notifications itself.
    ''' </summary>
    Public Property SelectedCSysForSpanForcesName() As String
        Get
            Return _SelectedCSysForSpanForcesName
        End Get
        Set(ByVal value As String)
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

#End Region '################################################################################################################################################


#Region " Show Span Loading Values "

    Private _ShowSpanLoadingValues As Boolean

    ''' <summary>
    ''' The value is restored from SavedShowSpanLoadingValues in DoNewActions and is passed to the
    ''' display callback through the shared copy in Apply.
    ''' </summary>
    Public Property ShowSpanLoadingValues() As Boolean
        Get
            Return _ShowSpanLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _ShowSpanLoadingValues = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.ShowSpanLoadingValues)
        End Set
    End Property

#End Region '################################################################################################################################################


#Region " Show Joint Loads With Span Loads "

    Private _ShowJointLoadsWithSpanLoads As Boolean

    ''' <summary>
    ''' Like ShowSpanLoadingValues, it reaches the callback only through its shared copy, after
    ''' SaveSharedData has run.
    ''' </summary>
    Public Property ShowJointLoadsWithSpanLoads() As Boolean
        Get
            Return _ShowJointLoadsWithSpanLoads
        End Get
        Set(ByVal value As Boolean)
            _ShowJointLoadsWithSpanLoads = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.ShowJointLoadsWithSpanLoads)
        End Set
    End Property

#End Region '################################################################################################################################################


#Region " Translation "

    ''' <summary>
    ''' Key under which this window's translations are grouped; the txt properties below pass their
    ''' English text to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayLoadAssignsCableObjects"
        End Get
    End Property

    ''' <summary>
    ''' The txt properties are the translated captions the view binds to. Each read calls
    ''' GetTranslation again.
    ''' </summary>
    Public ReadOnly Property txtDisplayLoadAssignsCableObjects() As String
        Get
            Return GetTranslation("Display Load Assigns - Cable Objects")
        End Get
    End Property

    Public ReadOnly Property txtSpanLoadingForces() As String
        Get
            Return GetTranslation("Span Loading (Forces)")
        End Get
    End Property

    Public ReadOnly Property txtSpanLoadingMoments() As String
        Get
            Return GetTranslation("Span Loading (Moments)")
        End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers() As String
        Get
            Return GetTranslation("Gravity Multipliers")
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

    Public ReadOnly Property txtDeformationLoad() As String
        Get
            Return GetTranslation("Deformation Load")
        End Get
    End Property

    Public ReadOnly Property txtTargetForce() As String
        Get
            Return GetTranslation("Target Force")
        End Get
    End Property

    Public ReadOnly Property txtStrainLoads() As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property

    Public ReadOnly Property txtShowJointLoadswithSpanLoads() As String
        Get
            Return GetTranslation("Show Joint Loads with Span Loads")
        End Get
    End Property

    Public ReadOnly Property txtShowSpanLoadingValues() As String
        Get
            Return GetTranslation("Show Span Loading Values")
        End Get
    End Property

#End Region '################################################################################################################################################


#Region " Help Topic "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    ' NOTES
    '
    '   1. If a help file call is not provided, the help system will just open the SAP2000 Help Index.
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            ' The two help-topic overrides select this window's entry in each help-topic enum.
            Return eSAP2000HelpTopic.DisplayLoadAssignsCableObjects
        End Get
    End Property


    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Display_Cable_Objects_Load_Assigns
        End Get
    End Property

#End Region '################################################################################################################################################


#Region " Constructors "
    '----------------------------------------------------------------------------------------------------------------------------------------------------
    ' NOTES
    '
    '   1. Don't forget to call DoNewActions.
    '   2. Constructors should always create the view (unless modeless), while Commands should generally open the view (even if modeless).
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    'The New(eViewAction) constructor that calls DoNewActions should be in all viewModels
    Public Sub New()
        ' The parameterless form is the same as passing eViewAction.None; both constructors end in
        ' DoNewActions.
        MyBase.New(eViewAction.None)
        DoNewActions()
    End Sub


    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub


    ''' <summary>
    ''' The order of steps matters here. The labels must exist before CoordSystemsChanged builds
    ''' lists from them. The shared values must be restored before the refreshes, so
    ''' UpdateCSysNameList can keep them if they are still valid. LoadAssignsChanged runs after the
    ''' load-pattern refresh because it looks up the index of _SelectedLoadPatternName.
    ''' </summary>
    Private Sub DoNewActions()
        _AsDefinedText = GetTranslation("None (display as defined)")
        _LocalText = GetTranslation("Cable Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        'Restore previously used settings

        _LoadType = SavedLoadType

        ' The restored values go straight into backing fields, so no notification is raised here.
        ' The refresh calls below raise the ones the view needs.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForSpanForcesName = SavedSelectedCSysForSpanForcesName
        _SelectedCSysForSpanMomentsName = SavedSelectedCSysForSpanMomentsName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _ShowSpanLoadingValues = SavedShowSpanLoadingValues
        _ShowJointLoadsWithSpanLoads = SavedShowJointLoadsWithSpanLoads

        ' The view is created before any handler is attached. It can still be Nothing, which is
        ' why View is checked before Activated is hooked.
        CreateView(ViewEnum.DisplayLoadAssignsCableObjects, Nothing)

        ' RemoveEventHandlers detaches these three subscriptions using the same AddressOf targets;
        ' the two lists must stay matched.
        AddHandler Events.CableLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

        ' This first refresh fills the lists and flags before FormActivated repeats it with the
        ' updated object-existence state.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        If Not View Is Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        ' Called directly, with Nothing arguments that FormActivated never reads, so the setup
        ' runs even when there is no view to raise Activated.
        FormActivated(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Each activation asks the callback again whether cable objects exist, stores the answer in
    ''' the inherited _ObjectsExist, and then refreshes patterns, coordinate systems and assign
    ''' flags, so the window reflects model changes made while it was inactive.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iCableObjectsExist As Boolean = CallBackDefinitions.GetCableObjectsExist()

        _ObjectsExist = iCableObjectsExist
        LoadPatternsChanged()
        CoordSystemsChanged()

        LoadAssignsChanged()
        UpdateApply()
        UpdateOK()
    End Sub

#End Region '################################################################################################################################################


#Region " Apply / Save Shared Data / Units Were Changed "

    '1.  This procedure does the program specific activites needed by the Apply command.
    '2.  This procedure should only be called from the base class.
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        'Validate the form (if one exists)
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' This must come first: everything below reads only the Saved* shared fields, so
            ' without this call Apply would send the previous settings instead of the ones on the
            ' form.
            SaveSharedData()

            'Obtain parameters in C API format
            Dim iLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' Only the two span-loading kinds and gravity carry a coordinate-system choice. For
            ' the other five kinds the name stays an empty string when the mapping below runs.
            Dim iCSysForOutputString As String = ""
            Select Case SavedLoadType
                Case eLoadType.SpanLoadingForces
                    iCSysForOutputString = SavedSelectedCSysForSpanForcesName
                Case eLoadType.SpanLoadingMoments
                    iCSysForOutputString = SavedSelectedCSysForSpanMomentsName
                Case eLoadType.GravityMultipliers
                    iCSysForOutputString = SavedSelectedCSysForGravityName
            End Select

            ' The special labels map to negative indices: cable local gives -1, current display
            ' system gives -2, and "as defined" gives -3. Any other name is looked up by GetIndex
            ' among NumberCoordSystems. For example, SpanLoadingForces with "Cable Local" saved
            ' for span forces sends -1. The initial 1 is replaced in every branch.
            Dim iCoordSystemIndex As Integer = 1

            If iCSysForOutputString = _LocalText Then
                iCoordSystemIndex = -1
            ElseIf iCSysForOutputString = _CurrentDisplaySystemText Then
                iCoordSystemIndex = -2
            ElseIf iCSysForOutputString = _AsDefinedText Then
                iCoordSystemIndex = -3
            Else
                iCoordSystemIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, iCSysForOutputString)
            End If

            ' This is fixed at 1; no option on this window changes it.
            Dim iItemTypeIndex As Integer = 1


            'Make the call
            CallBackDefinitions.DisplayLoadAssignsCableObjects(SavedLoadType, iLoadPatternIndex, iCoordSystemIndex, iItemTypeIndex,
                                                        SavedShowJointLoadsWithSpanLoads, SavedShowSpanLoadingValues)
        End If
    End Sub


    ''' <summary>
    ''' This is the only place the shared fields are written. The next instance restores these
    ''' values in DoNewActions, and Apply reads them right after this call.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType

        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForSpanForcesName = _SelectedCSysForSpanForcesName
        SavedSelectedCSysForSpanMomentsName = _SelectedCSysForSpanMomentsName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedShowSpanLoadingValues = _ShowSpanLoadingValues
        SavedShowJointLoadsWithSpanLoads = _ShowJointLoadsWithSpanLoads
    End Sub


    'This procedure does the program specific activities needed when the program units are changed.
    Protected Overrides Sub UnitsWereChanged()
        'Do nothing!!! These values are unitless, so we don't need to update anything here
    End Sub

#End Region '################################################################################################################################################


#Region " Events Triggered "

    'This procedure does the program specific activites needed when the program load assigns are changed.
    Protected Overrides Sub LoadAssignsChanged()
        ' The seven locals start False and are handed to GetCableLoadAssignsExist with the pattern
        ' index. Whatever they hold afterwards is copied into the fields, so every flag is
        ' refreshed together.
        Dim iLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)

        Dim iSpanLoadingForceAssignsExist As Boolean = False
        Dim iSpanLoadingMomentAssignsExist As Boolean = False
        Dim iGravityAssignsExist As Boolean = False
        Dim iTemperatureAssignsExist As Boolean = False
        Dim iDeformationAssignsExist As Boolean = False
        Dim iTargetForceAssignsExist As Boolean = False
        Dim iStrainAssignsExist As Boolean = False

        CallBackDefinitions.GetCableLoadAssignsExist(iLoadPatternIndex, iSpanLoadingForceAssignsExist, iSpanLoadingMomentAssignsExist,
                                                 iGravityAssignsExist, iTemperatureAssignsExist, iDeformationAssignsExist,
                                                 iTargetForceAssignsExist, iStrainAssignsExist)

        _SpanLoadingForceAssignsExist = iSpanLoadingForceAssignsExist
        _SpanLoadingMomentAssignsExist = iSpanLoadingMomentAssignsExist
        _GravityAssignsExist = iGravityAssignsExist
        _TemperatureAssignsExist = iTemperatureAssignsExist
        _DeformationAssignsExist = iDeformationAssignsExist
        _TargetForceAssignsExist = iTargetForceAssignsExist
        _StrainAssignsExist = iStrainAssignsExist

        'Change LoadType if required
        If _LoadType = eLoadType.SpanLoadingForces AndAlso Not _SpanLoadingForceAssignsExist Then
            ' When the chosen kind has no assigns in this pattern, LoadType moves to an available
            ' kind. Both temperature kinds depend on the single temperature flag. For example,
            ' with TargetForces chosen, the target flag False and only the gravity flag True,
            ' ResetToDefaultAssignmentType picks GravityMultipliers.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SpanLoadingMoments AndAlso Not _SpanLoadingMomentAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.GravityMultipliers AndAlso Not _GravityAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.DeformationLoads AndAlso Not _DeformationAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TargetForces AndAlso Not _TargetForceAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso Not _StrainAssignsExist Then
            ResetToDefaultAssignmentType()
        End If

        'Update all related indicators
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingForceAssignsExist)
        ' The Selected flags are raised as well because both of their inputs, the kind and its
        ' existence flag, may have just changed.
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingMomentAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.GravityAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.TemperatureAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.DeformationAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.TargetForceAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.StrainAssignsExist)

        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingForcesSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SpanLoadingMomentsSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.GravityMultipliersSelected)

        ' The inherited Apply and OK state is refreshed only after the flags and LoadType are
        ' final.
        UpdateApply()
        UpdateOK()
    End Sub


    ''' <summary>
    ''' Returns True if any of the seven flags is True, and False only when the selected pattern has
    ''' no cable assigns of any kind. The order of the checks does not affect the result.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _SpanLoadingForceAssignsExist Then
            Return True
        ElseIf _SpanLoadingMomentAssignsExist Then
            Return True
        ElseIf _GravityAssignsExist Then
            Return True
        ElseIf _TemperatureAssignsExist Then
            Return True
        ElseIf _DeformationAssignsExist Then
            Return True
        ElseIf _TargetForceAssignsExist Then
            Return True
        ElseIf _StrainAssignsExist Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Passes the current selections as the desired ones, so each survives a coordinate-system
    ''' change if its name is still listed.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForSpanForcesName, _SelectedCSysForSpanMomentsName, _SelectedCSysForGravityName)
    End Sub


    ''' <summary>
    ''' Both lists are cleared and rebuilt from the latest coordinate-system data. Each desired name
    ''' is kept only if it is non-empty and present in its list; otherwise the selection falls back
    ''' to the current display system label. For example, a span-forces selection naming a system
    ''' that is no longer alive is not in the list, so it becomes the current display label.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForSpanForces As String = "",
                                   Optional desiredSelectedNameForSpanMoments As String = "",
                                   Optional desiredSelectedNameForGravity As String = "")
        _CSysNameList.Clear()
        _CSysNameListWithAsDefined.Clear()

        'Obtain the latest coord system name list and populate it
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems,
           SAPData.CoordSystem)

        'Add the "special" ones
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)

        _CSysNameListWithAsDefined.Add(_LocalText)
        _CSysNameListWithAsDefined.Add(_CurrentDisplaySystemText)
        _CSysNameListWithAsDefined.Add(_AsDefinedText)

        ' Entries run from 1 to NumberCoordSystems, and those whose alive flag is False are left
        ' out of both lists.
        For i As Integer = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(i).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(i).csname)
                _CSysNameListWithAsDefined.Add(SAPData.CoordSystem(i).csname)
            End If
        Next i

        ' Sorting happens after the special labels are added, so their position follows
        ' SortListBoxLabels rather than insertion order.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        fFormBaseZero.SortListBoxLabels(_CSysNameListWithAsDefined)

        'Set appropriate coord systems as selected items
        If _CSysNameList.Count > 0 Then
            ' The gravity selection is checked against the list without "as defined". A gravity
            ' name equal to that label therefore falls back to the current display system.
            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForGravityName = Nothing
        End If

        If _CSysNameListWithAsDefined.Count > 0 Then
            If desiredSelectedNameForSpanForces <> "" AndAlso _CSysNameListWithAsDefined.Contains(desiredSelectedNameForSpanForces) Then
                _SelectedCSysForSpanForcesName = desiredSelectedNameForSpanForces
            Else
                _SelectedCSysForSpanForcesName = _CurrentDisplaySystemText
            End If

            If desiredSelectedNameForSpanMoments <> "" AndAlso _CSysNameListWithAsDefined.Contains(desiredSelectedNameForSpanMoments) Then
                _SelectedCSysForSpanMomentsName = desiredSelectedNameForSpanMoments
            Else
                _SelectedCSysForSpanMomentsName = _CurrentDisplaySystemText
            End If

        Else
            _SelectedCSysForSpanForcesName = Nothing
            _SelectedCSysForSpanMomentsName = Nothing
        End If

        ' The fields above were set directly, so the lists and all three selections are announced
        ' here, after the lists have been replaced.
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.CSysNameList)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.CSysNameListWithAsDefined)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SelectedCSysForSpanForcesName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SelectedCSysForSpanMomentsName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.SelectedCSysForGravityName)
    End Sub


    ''' <summary>
    ''' Picks the first kind with assigns in this fixed order: span forces, span moments, gravity,
    ''' temperature, deformation, target force, strain. Temperature always becomes
    ''' TemperatureValues, not TemperatureContours. If no flag is True, _LoadType keeps its value,
    ''' but LoadType is still announced. LoadAssignsChanged raises the Selected flags after this
    ''' call returns.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        'Changes _LoadType to the first one available
        If _SpanLoadingForceAssignsExist Then
            _LoadType = eLoadType.SpanLoadingForces
        ElseIf _SpanLoadingMomentAssignsExist Then
            _LoadType = eLoadType.SpanLoadingMoments
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _DeformationAssignsExist Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _TargetForceAssignsExist Then
            _LoadType = eLoadType.TargetForces
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        End If
        OnPropertyChanged(Function(obj As DisplayLoadAssignsCableObjectsViewModel) obj.LoadType)
    End Sub


    ''' <summary>
    ''' The base handlers are removed first, then the three event subscriptions added in
    ''' DoNewActions.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.CableLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

#End Region '################################################################################################################################################
End Class
End Namespace
