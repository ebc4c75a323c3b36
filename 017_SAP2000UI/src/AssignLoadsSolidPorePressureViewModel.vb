' Drives the dialog that assigns pore-pressure loads to the selected solid objects, and keeps its
' last-applied inputs in shared fields for the rest of the session. Construction restores the
' pressure type, load-pattern and joint-pattern names and the apply option, fills both pattern
' lists, builds the view and subscribes to pattern change events. DoApplyCallBack saves the
' current inputs first and then resolves both names to indices. It passes them, with the pressure
' type, pressure, multiplier and apply option, to the assign callback.
Imports SAP2000UI.AssignLoadsPressureBaseViewModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class AssignLoadsSolidPorePressureViewModel : Inherits AssignLoadsPressureBaseViewModel

    'used to maintain state during session
    Private Shared SavedPressureType As ePressureType = ePressureType.ByElement
    Private Shared SavedPressure As Double = 0
    Private Shared SavedMultiplier As Double = 0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

    ''' <summary>
    ''' The parameterless form uses the default view action; both constructors end in the same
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
    ''' The pressure and multiplier values are not copied here; they are exposed only through the
    ''' GetSaved overrides at the end of the class.
    ''' </summary>
    Private Sub DoNewActions()
        _PressureType = SavedPressureType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        ' The lists are refreshed with the restored names before CreateView, so the view is built
        ' over filled lists that already carry the restored choices.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)

        CreateView(ViewEnum.AssignLoadsSolidPorePressure, Nothing)

        ' Each instance subscribes to model-wide events so its load and joint pattern lists can be
        ' refreshed while the dialog is open.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub

    ''' <summary>
    ''' Each read builds a new command object that calls Apply(False) when run.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignSolidPorePressureLoads"
        End Get
    End Property

    Public Class AssignCommandDelegate : Inherits ViewModelBase.DelegateCommand
        Public Sub New(ByVal Action As System.Action)
            MyBase.New(Action)
        End Sub

        ''' <summary>
        ''' True only when the model is unlocked and at least one solid object is selected; zero
        ''' selected solids disables the command.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso
                   SAPData.NumberSelectedSolidObjects > 0
        End Function
    End Class

    Public ReadOnly Property txtAssignSolidPorePressureLoads As String
        Get
            Return GetTranslation("Assign Solid Pore Pressure Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacessolidporepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces solid pore pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletessolidporepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes solid pore pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Solid_Loads_Pore_Pressure
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IDH_BRIDGE_CMD_ASSIGN_LOADS_PORE_PRESSURE_SOLID_1
        End Get
    End Property

    ''' <summary>
    ''' Counts solid objects, which matches the test in CanExecute.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedSolidObjects
    End Function

    ''' <summary>
    ''' Adds nothing to the base reset; every field this form saves belongs to the base class.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        MyBase.ResetFormToDefaultValues()
    End Sub

    ''' <summary>
    ''' The pressure and multiplier inputs are read through their Value members.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedPressureType = _PressureType
        SavedPressure = _Pressure.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Writes both the live property and its shared copy, so a later instance starts with this
    ''' pattern even without an apply, then raises the change notice under this class's property
    ''' name.
    ''' </summary>
    Public Overloads Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidPorePressureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' The change notice for ApplyCommand makes bound controls fetch the command again and recheck
    ''' CanExecute.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidPorePressureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData must run first because both lookups below read the shared names. The joint
    ''' pattern is looked up among SAPData.NumberPatterns entries under the key "Pattern", not among
    ''' the load patterns.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim JointPatternIndex As Integer = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)

        CallBackDefinitions.AssignLoadsSolidPorePressure(LoadPatternIndex,
                                              JointPatternIndex,
                                              SavedPressureType,
                                              SavedPressure,
                                              SavedMultiplier,
                                              SavedApplyOption)

    End Sub

    ''' <summary>
    ''' These overrides hand the session-saved values back to the base class hooks that request
    ''' them.
    ''' </summary>
    Protected Overrides Function GetSavedPressure() As Double
        Return SavedPressure
    End Function

    Protected Overrides Function GetSavedMultiplier() As Double
        Return SavedMultiplier
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

End Class
End Namespace
