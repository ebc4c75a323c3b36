' Drives the dialog that assigns gravity loads to the selected solid objects, and keeps its inputs
' in shared fields so each new instance in the same session starts from the values of the last
' apply. Construction copies the saved names and apply option into the base fields, fills the pick
' lists, builds the view and subscribes to pattern and coordinate-system change events. When
' DoApplyCallBack runs, it first stores the current inputs in the shared fields. It then resolves
' the chosen names to indices and passes them, with the three multipliers and the apply option, to
' the assign callback.
Imports SAP2000UI.AssignLoadsGravityBaseViewModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class AssignLoadsSolidGravityViewModel : Inherits AssignLoadsGravityBaseViewModel

    'used to maintain state during session
    Protected Shared SavedMultiplierX As Double = 0
    Protected Shared SavedMultiplierY As Double = 0
    Protected Shared SavedMultiplierZ As Double = 0
    Protected Shared SavedSelectedLoadPatternName As String = ""
    Protected Shared SavedSelectedCoordSystemName As String = ""
    Protected Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

    ''' <summary>
    ''' The parameterless form uses the default view action; both constructors finish with the same
    ''' setup.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Default)

        DoNewActions()
    End Sub

    Public Sub New(ViewAction As eViewAction)
        MyBase.New(ViewAction)

        DoNewActions()
    End Sub

    ''' <summary>
    ''' Names are restored before the list updates so each list can keep the restored choice, and
    ''' the lists are filled before CreateView builds the view.
    ''' </summary>
    Protected Sub DoNewActions()
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCoordSystemName = SavedSelectedCoordSystemName

        ' Resolves the saved name to a position among SAPData.NumberCoordSystems entries; a blank
        ' name on first use gives 0 and takes the fallback on the next line.
        _CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
        If _CoordSystem = 0 Then _CoordSystem = 1 'if not found default to global 

        _ApplyOption = SavedApplyOption


        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        ' Unlike the load-pattern call above, this passes an empty string rather than the restored
        ' coordinate-system name.
        UpdateCoordSystemNameList("")

        CreateView(ViewEnum.AssignLoadsSolidGravity, Nothing)

        ' Each instance subscribes itself to the model-wide change events so its lists can be
        ' refreshed while the dialog is open.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

    ''' <summary>
    ''' Each read builds a new command object whose action calls Apply(False); whether it is enabled
    ''' comes from AssignCommandDelegate.CanExecute.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignSolidGravityLoads"
        End Get
    End Property

    Public Class AssignCommandDelegate : Inherits ViewModelBase.DelegateCommand
        Public Sub New(ByVal Action As System.Action)
            MyBase.New(Action)
        End Sub

        ''' <summary>
        ''' True only when the model is unlocked and at least one solid object is selected; with
        ''' zero selected solids the command reports that it cannot run.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso
                   SAPData.NumberSelectedSolidObjects > 0
        End Function
    End Class

    Public ReadOnly Property txtAssignSolidGravityLoads As String
        Get
            Return GetTranslation("Assign Solid Gravity Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacessolidgravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces solid gravity loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletessolidgravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes solid gravity loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Solid_Loads_Gravity
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IDH_BRIDGE_CMD_ASSIGN_LOADS_GRAVITY_SOLID_2
        End Get
    End Property

    ''' <summary>
    ''' Counts solid objects, which matches the test in CanExecute.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedSolidObjects
    End Function

    ''' <summary>
    ''' The multiplier inputs are read through their Value members, while names and the apply option
    ''' are copied as they are.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedMultiplierX = _MultiplierX.Value
        SavedMultiplierY = _MultiplierY.Value
        SavedMultiplierZ = _MultiplierZ.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Writes both the live property and its shared copy, so a later instance starts with this
    ''' pattern even if no apply follows; it then raises the change notice under this class's
    ''' property name.
    ''' </summary>
    Public Overloads Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidGravityViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' Raises CanExecuteChanged and then a change notice for ApplyCommand, so bound controls fetch
    ''' the command again and recheck whether it can run.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidGravityViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Saving must come first because the index lookups below read the shared names, not the
    ''' instance fields. For example, a blank saved coordinate system gives 0 here, and that 0 is
    ''' passed on as is, since this method has no fallback to 1 like the constructor.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim CoordSystemIndex As Integer = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)

        CallBackDefinitions.AssignLoadsSolidGravity(LoadPatternIndex,
                                                    CoordSystemIndex,
                                                    SavedMultiplierX,
                                                    SavedMultiplierY,
                                                    SavedMultiplierZ,
                                                    SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These overrides hand the session-saved values back to the base class hooks that request
    ''' them.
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
