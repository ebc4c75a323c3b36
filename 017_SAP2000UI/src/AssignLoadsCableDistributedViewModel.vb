' View model for the dialog that assigns a uniform distributed force or moment to the selected
' cable objects. DoNewActions restores the last applied coordinate system, direction, load type,
' names and apply option from Shared fields, fills the pick lists and the Force/Moment load-type
' list, creates the view and subscribes to pattern and coordinate-system change events. On apply,
' DoApplyCallBack saves the dialog's values to the Shared fields. It then sends one uniform value
' with every distance set to 0. The nested command allows Apply only when the model is unlocked
' and at least one cable object is selected.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter
Imports ZENLELIX.Core.UI ' for DelegateCommand

Namespace SAP2000UI

    Public Class AssignLoadsCableDistributedViewModel
        Inherits AssignLoadsDistributedBaseViewModel

        'Shared struct to hold last assigned values
        Private Shared SavedCoordSystem As Integer = 1
        Private Shared SavedLoadDirection As eLoadDirection = eLoadDirection.Gravity
        ''' <summary>
        ''' Decides which of the two uniform values DoApplyCallBack sends; Force by default, in
        ''' which case SavedForceUniform is used.
        ''' </summary>
        Private Shared SavedLoadType As eLoadType = eLoadType.Force
        ''' <summary>
        ''' Both uniform values are kept separately, so switching the load type between dialogs
        ''' brings back the other value unchanged.
        ''' </summary>
        Private Shared SavedForceUniform As Double = 0
        Private Shared SavedMomentUniform As Double = 0

        Private Shared SavedSelectedLoadPatternName As String = ""
        Private Shared SavedSelectedCoordSystemName As String = ""
        Private Shared SavedSelectedLoadDirectionName As String = cEnumTypeConverter.GetEnumDescription(eLoadDirection.Gravity, False)
        Private Shared SavedSelectedLoadTypeName As String = cEnumTypeConverter.GetEnumDescription(eLoadType.Force, False)
        Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified) 'Pass in a dummy setting.

            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()
        End Sub

        ''' <summary>
        ''' The saved values are set before the list updates, which take the selected names. The
        ''' load-type entries are added before CreateView, and the event handlers are added after
        ''' it. The saved coordinate-system name is not passed to UpdateCoordSystemNameList.
        ''' </summary>
        Private Sub DoNewActions()

            'get settings here
            _CoordSystem = SavedCoordSystem
            _LoadDirection = SavedLoadDirection
            _LoadType = SavedLoadType
            'get the names from the settings
            _SelectedLoadPatternName = SavedSelectedLoadPatternName
            _SelectedLoadDirectionName = SavedSelectedLoadDirectionName
            _SelectedLoadTypeName = SavedSelectedLoadTypeName
            _ApplyOption = SavedApplyOption

            'Basic setup items
            'On a change of patterns, set the name for the combo-box.
            UpdateLoadPatternNameList(_SelectedLoadPatternName)
            UpdateCoordSystemNameList("")
            CoordSystemWasChanged()
            UpdateLoadDirectionNameList(_SelectedLoadDirectionName)

            'adds the load type options
            _LoadTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadType.Force, False))
            _LoadTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eLoadType.Moment, False))

            CreateView(ViewEnum.AssignLoadsCableDistributed, Nothing)
            AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
            AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        End Sub


        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(AddressOf Apply)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCableDistributedLoads"
            End Get
        End Property

#Region "Translateable values"

        Public ReadOnly Property txtAssignCableDistributedLoads As String
            Get
                Return GetTranslation("Assign Cable Distributed Loads")
            End Get
        End Property

        Public ReadOnly Property txtReplacescabledistributedloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Replaces cable distributed loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public ReadOnly Property txtDeletescabledistributedloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Deletes cable distributed loads that are assigned to the specified load pattern")
            End Get
        End Property

#End Region

#Region "Help Topic"

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.saphelp_assignimpl_load_distributed_cable
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.csibridgehelp_assign_load_distributed_cable
            End Get
        End Property

#End Region

#Region "Number of selected object"

        ''' <summary>
        ''' Counts cable objects, the same count the nested command's CanExecute checks.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

#End Region

        Protected Overrides Sub SaveSharedData()
            ' DoApplyCallBack reads only these Shared copies (apart from the coordinate-system
            ' type), so this runs first there.
            SavedCoordSystem = _CoordSystem
            SavedLoadDirection = _LoadDirection
            SavedLoadType = _LoadType
            SavedForceUniform = _ForceUniform.Value
            SavedMomentUniform = _MomentUniform.Value
            SavedSelectedLoadPatternName = _SelectedLoadPatternName
            SavedSelectedCoordSystemName = _SelectedCoordSystemName
            SavedSelectedLoadDirectionName = _SelectedLoadDirectionName
            SavedSelectedLoadTypeName = _SelectedLoadTypeName
            SavedApplyOption = _ApplyOption

        End Sub

        Public Sub SetSelectedName(ByVal inValue As String)
            SelectedLoadPatternName = inValue
            SavedSelectedLoadPatternName = inValue
            OnPropertyChanged(GetPropertyName(Of AssignLoadsCableDistributedViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Of AssignLoadsCableDistributedViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub DoApplyCallBack()
            SaveSharedData()

            Dim inLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
            Dim inCoordSystemIndex As Integer = -1
            ' A local coordinate system keeps index -1; any other type resolves the saved name to
            ' an index.
            If _CoordSystemType <> eCoordSystemType.IsLocal Then
                inCoordSystemIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
            End If

            ' The distance arguments are fixed rather than taken from the dialog: absolute
            ' distances with all eight values 0, since this class stores no distances.
            Dim Absolutedistance As Boolean = True
            Dim DistanceRelative1 As Double = 0
            Dim DistanceRelative2 As Double = 0
            Dim DistanceRelative3 As Double = 0
            Dim DistanceRelative4 As Double = 0
            Dim DistanceAbsolute1 As Double = 0
            Dim DistanceAbsolute2 As Double = 0
            Dim DistanceAbsolute3 As Double = 0
            Dim DistanceAbsolute4 As Double = 0

            'force and moment assignment.
            Dim value As Double = SavedForceUniform
            If SavedLoadType = eLoadType.Moment Then
                value = SavedMomentUniform
            End If

            ' The direction and load type are sent as their integers, followed by the fixed
            ' distances, the chosen uniform value and the apply option.
            CallBackDefinitions.AssignLoadsCableDistributed(inLoadPatternIndex,
                                                          inCoordSystemIndex,
                                                          CInt(SavedLoadDirection),
                                                          CInt(SavedLoadType),
                                                          Absolutedistance,
                                                          DistanceRelative1, DistanceRelative2, DistanceRelative3, DistanceRelative4,
                                                          DistanceAbsolute1, DistanceAbsolute2, DistanceAbsolute3, DistanceAbsolute4,
                                                          value,
                                                          SavedApplyOption)
        End Sub


#Region "Get Shared Methods"

        ''' <summary>
        ''' This and the other distance and point-value getters return 0; only the uniform force,
        ''' the uniform moment and the saved names come from Shared fields.
        ''' </summary>
        Protected Overrides Function GetSavedDistanceRelative1() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceRelative2() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceRelative3() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceRelative4() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceAbsolute1() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceAbsolute2() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceAbsolute3() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedDistanceAbsolute4() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedForce1() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedForce2() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedForce3() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedForce4() As Double
            Return 0
        End Function
        ''' <summary>
        ''' Returns the stored uniform force, independent of the current load type.
        ''' </summary>
        Protected Overrides Function GetSavedForceUniform() As Double
            Return SavedForceUniform
        End Function
        Protected Overrides Function GetSavedMoment1() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedMoment2() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedMoment3() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedMoment4() As Double
            Return 0
        End Function
        Protected Overrides Function GetSavedMomentUniform() As Double
            Return SavedMomentUniform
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

#End Region

        ''' <summary>
        ''' Shadows the base AssignCommandDelegate so that ApplyCommand in this class uses the
        ''' cable-specific check.
        ''' </summary>
        Public Shadows Class AssignCommandDelegate
            Inherits ViewModelBase.DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                ' 1. The model is unlocked
                ' 2. At least one cable object is selected
                Return (ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0)
            End Function
        End Class
    End Class

End Namespace
