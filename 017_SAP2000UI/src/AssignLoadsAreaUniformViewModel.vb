' View model for the dialog that assigns a uniform area load, with no distribution choice, to the
' current selection. Each constructor runs DoNewActions, which restores the last applied values
' from Shared fields, fills the pattern, coordinate-system and direction lists, creates the view
' and subscribes to load-pattern and coordinate-system change events. On apply, DoApplyCallBack
' saves the dialog's values to the Shared fields first and then builds the callback from them. The
' Get overrides hand those saved values to the base class.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter
Imports ZENLELIX.Core.UI ' for DelegateCommand

Namespace SAP2000UI

    Public Class AssignLoadsAreaUniformViewModel
        Inherits AssignLoadsAreaUniformBaseViewModel

        '---------------------------------------------------------------------------
        'Shared struct to hold last assigned values
        Private Shared SavedCoordSystem As Integer = 1
        ''' <summary>
        ''' One copy per class, shared by every instance, so the values set by SaveSharedData carry
        ''' over to the next dialog of this type and are kept apart from the to-frames variant's own
        ''' fields.
        ''' </summary>
        Private Shared SavedLoadDirection As eLoadDirection = eLoadDirection.Gravity
        ''' <summary>
        ''' DoNewActions does not restore this into an instance field; the base class receives it
        ''' through GetSavedLoad.
        ''' </summary>
        Private Shared SavedLoad As Double = 0
        Private Shared SavedSelectedLoadPatternName As String = ""
        Private Shared SavedSelectedCoordSystemName As String = ""
        Private Shared SavedSelectedLoadDirectionName As String = cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity, False)
        Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

        Public Sub New()
            ' NotSpecified is passed because this overload is given no view action, and the rest
            ' of the setup is shared with the other constructor through DoNewActions.
            MyBase.New(eViewAction.NotSpecified) 'Pass in a dummy setting.

            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()
        End Sub

        ''' <summary>
        ''' The saved values are copied into the fields before the list updates, which take the
        ''' selected names. Handlers are added only after CreateView. The saved coordinate-system
        ''' name is not given to UpdateCoordSystemNameList here.
        ''' </summary>
        Private Sub DoNewActions()

            'get settings here
            _CoordSystem = SavedCoordSystem
            _LoadDirection = SavedLoadDirection

            'get the names from the settings
            _SelectedLoadPatternName = SavedSelectedLoadPatternName
            _SelectedLoadDirectionName = SavedSelectedLoadDirectionName
            _ApplyOption = SavedApplyOption

            'Basic setup items
            'On a change of patterns, set the name for the combo-box.
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
            UpdateCoordSystemNameList("")
            CoordSystemWasChanged()
            UpdateLoadDirectionNameList(_SelectedLoadDirectionName)

            CreateView(ViewEnum.AssignLoadsAreaUniform, Nothing)
            AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
            AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        End Sub

        ''' <summary>
        ''' A new command is built around Apply on every read. UpdateApply then announces the
        ''' property as changed, so bound controls fetch a fresh instance and query its CanExecute
        ''' again.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(AddressOf Apply)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignAreaUniformLoads"
            End Get
        End Property

#Region "Translateable values"

        Public ReadOnly Property txtAssignAreaUniformLoads As String
            Get
                Return GetTranslation("Assign Area Uniform Loads")
            End Get
        End Property

        Public ReadOnly Property txtReplacesareauniformloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Replaces area uniform loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public ReadOnly Property txtDeletesareauniformloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Deletes area uniform loads that are assigned to the specified load pattern")
            End Get
        End Property

#End Region

#Region "Help Topic"

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.saphelp_assignimpl_loads_area_uniform_shell
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.csibridgehelp_assignload_area_uniform
            End Get
        End Property

#End Region

        Protected Overrides Sub SaveSharedData()
            SavedCoordSystem = _CoordSystem
            SavedLoadDirection = _LoadDirection
            ' Everything DoApplyCallBack sends is taken from these Shared copies, so this must run
            ' before the callback arguments are built.
            SavedLoad = _Load.Value
            SavedSelectedLoadPatternName = _SelectedLoadPatternName
            SavedSelectedCoordSystemName = _SelectedCoordSystemName
            SavedSelectedLoadDirectionName = _SelectedLoadDirectionName
            SavedApplyOption = _ApplyOption

        End Sub

        Public Sub SetSelectedName(ByVal inValue As String)
            ' Writes the Shared field directly as well as the instance property, so the chosen
            ' pattern is remembered without an Apply.
            SelectedLoadPatternName = inValue
            SavedSelectedLoadPatternName = inValue
            OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaUniformViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Saves first so that the pattern name, system name, direction, load and apply option sent
        ''' below are the dialog's current values.
        ''' </summary>
        Protected Overrides Sub DoApplyCallBack()
            SaveSharedData()

            Dim inLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
            Dim inCoordSystemIndex As Integer = -1
            ' For a local coordinate system the index is left at -1; otherwise the saved system
            ' name is resolved to its index.
            If _CoordSystemType <> eCoordSystemType.IsLocal Then
                inCoordSystemIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
            End If

            ' The direction enum is sent as its integer value, next to the load value and the
            ' apply option.
            CallBackDefinitions.AssignLoadsAreaUniform(inLoadPatternIndex,
                                                               inCoordSystemIndex,
                                                               CInt(SavedLoadDirection),
                                                               SavedLoad,
                                                               SavedApplyOption)
        End Sub

        ''' <summary>
        ''' Each override returns this class's own Shared value to the base class.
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
