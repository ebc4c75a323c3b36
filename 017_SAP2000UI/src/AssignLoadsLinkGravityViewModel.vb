' Backs the dialog that assigns gravity loads to link/support objects. Its last-used settings live
' in shared fields, so a new instance starts from whatever the previous apply stored. The
' constructor works in this order: it copies the saved values into instance fields, resolves the
' coordinate system index, fills the load pattern and coordinate system lists, creates the view
' and subscribes to change events. The apply command is enabled only while the model is unlocked
' and link objects are selected. Applying first stores the current values in the shared fields,
' then passes pattern and coordinate system indexes, the three multipliers and the apply option to
' the callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsLinkGravityViewModel
    Inherits AssignLoadsGravityBaseViewModel

    ''' <summary>
    ''' These are shared by every instance of the class, so the values survive after a dialog closes
    ''' and seed the next one. Until the first save they hold 0, empty names and Replace.
    ''' </summary>
    Protected Shared SavedMultiplierX As Double = 0
    Protected Shared SavedMultiplierY As Double = 0
    Protected Shared SavedMultiplierZ As Double = 0
    Protected Shared SavedSelectedLoadPatternName As String = ""
    Protected Shared SavedSelectedCoordSystemName As String = ""
    Protected Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Protected Sub DoNewActions()
        '===================
        '1) Set Initial Values
        '1) Set Initial Values
        '1) Set Initial Values
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCoordSystemName = SavedSelectedCoordSystemName
        ' Turns the saved coordinate system name into an index. A result of 0 is forced to 1, so
        ' _CoordSystem is never left at 0 once construction finishes.
        _CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
        If _CoordSystem = 0 Then
            _CoordSystem = 1
        End If
        ' The apply option is copied straight into the field rather than through a property, so no
        ' change notification is raised during construction.
        _ApplyOption = SavedApplyOption

        '=================
        '2) Update Name List
        '2) Update Name List
        '2) Update Name List
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        '====================================================================
        'ONLY if your coord system list changes do you need to call this
        UpdateCoordSystemNameList("")
        '====================================================================


        '===================
        '3) Update Event Handlers
        '3) Update Event Handlers
        '3) Update Event Handlers
        CreateView(ViewEnum.AssignLoadsLinkGravity, Nothing)
        ' The instance subscribes to model-wide notifications so that its lists can be refreshed
        ' after construction when load patterns or coordinate systems change.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

    End Sub

    '=======================================================
    'Command(s)
    'Command(s)
    'Command(s)
    ''' <summary>
    ''' Apply command to be bound to the UI
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Each read returns a new delegate that wraps Apply(False). Whether the command is
            ' enabled is decided by AssignCommandDelegate.CanExecute, not by this property.
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignLinkSupportGravityLoads"
        End Get
    End Property
    Public ReadOnly Property txtAssignLinkSupportGravityLoads As String
        Get
            Return GetTranslation("Assign Link/Support Gravity Loads")
        End Get
    End Property
    Public ReadOnly Property txtReplaceslinksupportgravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces link/support gravity loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeleteslinksupportgravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes link/support gravity loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Link_Support_Gravity_Load_Assignments
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.J_Link_Support_Gravity_Load
        End Get
    End Property
    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Counts only selected NL link objects, which is the same count the command's CanExecute
        ' checks.
        Return SAPData.NumberSelectedNLLinkObjects
    End Function
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Reads shared state only, not this instance. The command is enabled when the model is
            ' unlocked and at least one link object is selected, and disabled when none is.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedNLLinkObjects > 0
        End Function
    End Class
    Protected Overrides Sub SaveSharedData()
        ' Multipliers are saved as plain Doubles taken from the value objects' current Value, not
        ' as the objects themselves.
        SavedMultiplierX = _MultiplierX.Value
        SavedMultiplierY = _MultiplierY.Value
        SavedMultiplierZ = _MultiplierZ.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedApplyOption = _ApplyOption
    End Sub
    Public Sub SetSelectedName(ByVal inValue As String)
        ' The name is written both to the instance selection and to the shared saved value, so a
        ' dialog opened later also starts on this pattern.
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsLinkGravityViewModel, String)(Function(obj As AssignLoadsLinkGravityViewModel) obj.SelectedLoadPatternName))
    End Sub
    Protected Overrides Sub UpdateApply()
        ' Raises CanExecuteChanged and then announces ApplyCommand as changed, so the bound UI
        ' asks CanExecute again.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsLinkGravityViewModel, AssignCommandDelegate)(Function(obj As AssignLoadsLinkGravityViewModel) obj.ApplyCommand))
    End Sub
    Protected Overrides Sub DoApplyCallBack()
        ' Saving comes first, so the values passed below and the values remembered for the next
        ' dialog are identical.
        SaveSharedData()
        Dim n As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        ' Unlike the constructor, this index is not forced to 1 when GetIndex returns 0, so it
        ' goes to the callback unchanged.
        Dim m As Integer = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
        CallBackDefinitions.AssignLoadsLinkGravity(n, m, SavedMultiplierX, SavedMultiplierY, SavedMultiplierZ, SavedApplyOption)
    End Sub
    ''' <summary>
    ''' These overrides hand the shared saved values to the base class, which is how a new view
    ''' shows the last applied numbers and names.
    ''' </summary>
    Protected Overrides Function GetSavedMultiplierX() As Double
        Return SavedMultiplierX
    End Function
    Protected Overrides Function GetSavedMultiplierY() As Double
        Return SavedMultiplierY
    End Function
    Protected Overrides Function GetSavedMultiplierZ() As Double
        Return SavedMultiplierZ
    End Function
    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function
    Protected Overrides Function GetSavedSelectedCoordSystemName() As String
        Return SavedSelectedCoordSystemName
    End Function
End Class
End Namespace
