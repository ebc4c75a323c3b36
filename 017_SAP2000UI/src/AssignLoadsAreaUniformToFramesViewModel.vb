' View model for the dialog that assigns a uniform area load, spread to frames one way or two way,
' to the current selection. Both constructors run DoNewActions, which copies the last applied
' values from the class's Shared fields into the base-class fields, fills the pick lists, creates
' the view and subscribes to load-pattern and coordinate-system change events. When
' DoApplyCallBack runs, SaveSharedData first writes the dialog's values back to the Shared fields,
' and the callback is then built from those Shared values. The next dialog of this type therefore
' opens with what was last applied.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter
Imports ZENLELIX.Core.UI ' for DelegateCommand

Namespace SAP2000UI

    Public Class AssignLoadsAreaUniformToFramesViewModel
        Inherits AssignLoadsAreaUniformBaseViewModel

        ''' <summary>
        ''' The integer values are what DoApplyCallBack passes on through CInt, so OneWay sends 1
        ''' and TwoWay sends 2. The description text is what the pick list shows and what
        ''' SelectedLoadDistributionName maps back from.
        ''' </summary>
        Public Enum eLoadDistribution
            <cDescription("One Way")> OneWay = 1
            <cDescription("Two Way")> TwoWay = 2
        End Enum

        '---------------------------------------------------------------------------
        Protected _LoadDistribution As eLoadDistribution
        ''' <summary>
        ''' Filled in DoNewActions with the two descriptions in enum order; outside callers only
        ''' receive a copy through LoadDistributionNameList.
        ''' </summary>
        Protected _LoadDistributionNameList As New List(Of String)
        Protected _SelectedLoadDistributionName As String

        'Shared struct to hold last assigned values
        Private Shared SavedCoordSystem As Integer = 1
        ''' <summary>
        ''' Being Shared, these fields hold one copy for the whole class, so their values outlive
        ''' each dialog instance. They keep the defaults set here until SaveSharedData first runs.
        ''' </summary>
        Private Shared SavedLoadDirection As eLoadDirection = eLoadDirection.Gravity
        Private Shared SavedLoadDistribution As eLoadDistribution = eLoadDistribution.OneWay
        ''' <summary>
        ''' DoNewActions does not copy this into an instance field; it is handed to the base class
        ''' through GetSavedLoad.
        ''' </summary>
        Private Shared SavedLoad As Double = 0
        Private Shared SavedSelectedLoadPatternName As String = ""
        ''' <summary>
        ''' DoNewActions does not pass this name to UpdateCoordSystemNameList. It is returned
        ''' through GetSavedSelectedCoordSystemName and resolved to an index in DoApplyCallBack.
        ''' </summary>
        Private Shared SavedSelectedCoordSystemName As String = ""
        Private Shared SavedSelectedLoadDirectionName As String = cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity, False)
        ''' <summary>
        ''' Built with the same GetEnumDescription call that fills _LoadDistributionNameList, so the
        ''' default matches that list's One Way entry.
        ''' </summary>
        Private Shared SavedSelectedLoadDistributionName As String = cEnumTypeConverter.GetEnumDescription(eLoadDistribution.OneWay, False)
        Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

        Public Sub New()
            ' This overload has no view action of its own, so it hands the base constructor
            ' NotSpecified and then runs the same setup as the other constructor.
            MyBase.New(eViewAction.NotSpecified) 'Pass in a dummy setting.

            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()
        End Sub

        ''' <summary>
        ''' The saved values are copied in before the list updates because those calls are given the
        ''' selected names. The event handlers are added last, after CreateView. Each constructor
        ''' calls this once on a fresh instance, so the distribution list ends up with exactly two
        ''' entries.
        ''' </summary>
        Private Sub DoNewActions()

            'get settings here
            _CoordSystem = SavedCoordSystem
            _LoadDirection = SavedLoadDirection
            _LoadDistribution = SavedLoadDistribution

            'get the names from the settings

            _SelectedLoadPatternName = SavedSelectedLoadPatternName
            _SelectedLoadDirectionName = SavedSelectedLoadDirectionName
            _SelectedLoadDistributionName = SavedSelectedLoadDistributionName
            _ApplyOption = SavedApplyOption

            'Basic setup items
            'On a change of patterns, set the name for the combo-box.
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
            UpdateCoordSystemNameList("")

            CoordSystemWasChanged()
            UpdateLoadDirectionNameList(_SelectedLoadDirectionName)

            _LoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDistribution.OneWay, False))
            _LoadDistributionNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadDistribution.TwoWay, False))

            CreateView(ViewEnum.AssignLoadsAreaUniformToFrames, Nothing)
            AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
            AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        End Sub

        Public Property LoadDistribution() As eLoadDistribution
            Get
                Return _LoadDistribution
            End Get
            Set(ByVal value As eLoadDistribution)
                _LoadDistribution = value
                ' The property name for the notification comes from a lambda over LoadDistribution
                ' rather than from a literal string.
                OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformToFramesViewModel, eLoadDistribution)(Function(obj) obj.LoadDistribution))
            End Set
        End Property

        ''' <summary>
        ''' Builds a new list on every read, copying the entries in order, so a caller that changes
        ''' the returned list leaves _LoadDistributionNameList untouched.
        ''' </summary>
        Public ReadOnly Property LoadDistributionNameList As List(Of String)
            Get
                Dim inValues As New List(Of String)
                For i As Integer = 0 To _LoadDistributionNameList.Count - 1
                    inValues.Add(_LoadDistributionNameList.Item(i))
                Next
                Return inValues
            End Get
        End Property

        Public Property SelectedLoadDistributionName() As String
            Get
                Return _SelectedLoadDistributionName
            End Get
            Set(ByVal inValue As String)
                _SelectedLoadDistributionName = inValue
                ' Keeps the enum in step with the chosen text by converting the description back
                ' to its integer; choosing "Two Way" gives 2 and so TwoWay, which DoApplyCallBack
                ' later sends. Only SelectedLoadDistributionName is announced here, not
                ' LoadDistribution.
                _LoadDistribution = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eLoadDistribution), _SelectedLoadDistributionName, False), eLoadDistribution)
                OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformToFramesViewModel, String)(Function(obj) obj.SelectedLoadDistributionName))
            End Set
        End Property

        ''' <summary>
        ''' Each read returns a new command wrapping Apply. UpdateApply raises CanExecuteChanged and
        ''' then announces ApplyCommand as changed, so a binding that reads the property again gets
        ''' a fresh command and asks its CanExecute anew.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(AddressOf Apply)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignAreaUniformLoadsToFrames"
            End Get
        End Property

#Region "Translateable values"

        Public ReadOnly Property txtAssignAreaUniformLoadstoFrames As String
            Get
                Return GetTranslation("Assign Area Uniform Loads to Frames")
            End Get
        End Property

        Public ReadOnly Property txtLoadDistribution As String
            Get
                Return GetTranslation("Load Distribution")
            End Get
        End Property

        Public ReadOnly Property txtReplacesareauniformtoframeloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Replaces area uniform to frame loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public ReadOnly Property txtDeletesareauniformtoframeloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Deletes area uniform to frame loads that are assigned to the specified load pattern")
            End Get
        End Property

#End Region

#Region "Help Topic"

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.saphelp_assignimpl_loads_area_uniform_to_frames
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.csibridgehelp_assign_load_area_uniform_frames
            End Get
        End Property

#End Region

        Protected Overrides Sub SaveSharedData()
            ' DoApplyCallBack calls this first and then reads the Shared copies for everything
            ' except the coordinate-system type. Skipping it would send the previously saved
            ' values instead of the dialog's current ones.
            SavedCoordSystem = _CoordSystem
            SavedLoadDirection = _LoadDirection
            SavedLoadDistribution = _LoadDistribution
            SavedLoad = _Load.Value
            SavedSelectedLoadPatternName = _SelectedLoadPatternName
            SavedSelectedCoordSystemName = _SelectedCoordSystemName
            SavedSelectedLoadDirectionName = _SelectedLoadDirectionName
            SavedSelectedLoadDistributionName = _SelectedLoadDistributionName
            SavedApplyOption = _ApplyOption

        End Sub

        Public Sub SetSelectedName(ByVal inValue As String)
            ' The pattern is set on the instance through the base property and also written
            ' straight into the Shared field, so the choice is kept even if Apply never runs. The
            ' change is then announced under this class's property name.
            SelectedLoadPatternName = inValue
            SavedSelectedLoadPatternName = inValue
            OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformToFramesViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformToFramesViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub DoApplyCallBack()
            SaveSharedData()

            Dim inLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
            Dim inCoordSystemIndex As Integer = -1
            ' A local coordinate system is not looked up by name, so the index stays -1 and is
            ' passed on as -1. For any other type, the saved system name is resolved among
            ' SAPData.NumberCoordSystems entries.
            If _CoordSystemType <> eCoordSystemType.IsLocal Then
                inCoordSystemIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
            End If

            ' Both enums are sent as their integers; for example, Two Way sends 2 for the
            ' distribution. The saved load and apply option follow.
            CallBackDefinitions.AssignLoadsAreaUniformToFrames(inLoadPatternIndex,
                                                               inCoordSystemIndex,
                                                               CInt(SavedLoadDirection),
                                                               CInt(SavedLoadDistribution),
                                                               SavedLoad,
                                                               SavedApplyOption)
        End Sub

        ''' <summary>
        ''' These overrides give the base class this class's own Shared values, since each subclass
        ''' keeps a separate set.
        ''' </summary>
        Protected Overrides Function GetSavedLoad() As Double
            Return SavedLoad
        End Function

        Protected Overrides Function GetSavedSelectedLoadPatternName() As String
            Return SavedSelectedLoadPatternName
        End Function

        Protected Overrides Function GetSavedSelectedCoordSystemName() As String
            Return SavedSelectedCoordSystemName
        End Function

        Protected Overrides Function GetSavedSelectedLoadDirectionName() As String
            Return SavedSelectedLoadDirectionName
        End Function

    End Class

End Namespace
