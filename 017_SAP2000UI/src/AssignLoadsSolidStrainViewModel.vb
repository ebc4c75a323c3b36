' Drives the dialog that assigns strain loads to the selected solid objects, where the user picks
' one of six strain components. Shared fields keep the component, strain type, strain value,
' load-pattern and joint-pattern names and apply option from the last apply, and each new instance
' restores them. Construction also fills the component list from the descriptions of the
' eComponent values, builds the view and subscribes to pattern change events. DoApplyCallBack
' saves the inputs, then turns the pattern names into indices and the component description into
' its enum integer. It passes these to the assign callback.
Imports SAP2000UI.AssignLoadsStrainBaseViewModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsSolidStrainViewModel : Inherits AssignLoadsStrainBaseViewModel

    ''' <summary>
    ''' Holds the descriptions of the six components in enum order; it is filled once per instance
    ''' in DoNewActions.
    ''' </summary>
    Protected _ComponentNameList As New Generic.List(Of String)
    Protected _SelectedComponentName As String

    'used to maintain state during session
    Private Shared SavedSelectedComponentName As String = cEnumTypeConverter.GetEnumDescription(eComponent.Strain11, False)
    Private Shared SavedStrainType As eStrainType = eStrainType.ByElement
    Private Shared SavedStrain As Double = 0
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
    ''' The restored component name is only a string, so it matches a list entry only if it equals
    ''' one of the six descriptions added below.
    ''' </summary>
    Private Sub DoNewActions()
        _SelectedComponentName = SavedSelectedComponentName
        _StrainType = SavedStrainType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)

        ' The list is built after the pattern lists but before CreateView, so the view sees all
        ' six entries, Strain11 first and Strain23 last.
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain11, False))
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain22, False))
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain33, False))
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain12, False))
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain13, False))
        _ComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eComponent.Strain23, False))

        CreateView(ViewEnum.AssignLoadsSolidStrain, Nothing)

        ' Each instance subscribes to model-wide events so its pattern lists can be refreshed
        ' while the dialog is open.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub

    ''' <summary>
    ''' Returns a new list on each read, copied element by element, so callers cannot change the
    ''' internal list.
    ''' </summary>
    Public ReadOnly Property ComponentNameList() As Generic.List(Of String)
        Get
            Dim returnList As New Generic.List(Of String)
            For index = 0 To _ComponentNameList.Count - 1
                returnList.Add(_ComponentNameList(index))
            Next
            Return returnList
        End Get
    End Property

    Public Property SelectedComponentName() As String
        Get
            Return _SelectedComponentName
        End Get

        Set(ByVal value As String)

            ' The setter accepts any string without checking it against the list, then raises the
            ' change notice under this class's property name.
            _SelectedComponentName = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidStrainViewModel, String)(Function(obj) obj.SelectedComponentName))

        End Set
    End Property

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
            Return "AssignSolidStrainLoads"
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

    Public ReadOnly Property txtAssignSolidStrainLoads As String
        Get
            Return GetTranslation("Assign Solid Strain Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacessolidstrainloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces solid strain loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletessolidstrainloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes solid strain loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Solid_Loads_Strain
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IDH_BRIDGE_CMD_ASSIGN_LOADS_STRAIN_SOLID_2
        End Get
    End Property

    ''' <summary>
    ''' Counts solid objects, which matches the test in CanExecute.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedSolidObjects
    End Function

    ''' <summary>
    ''' The component is reset to Strain11 before the base reset runs, and its change notice is
    ''' raised after, so the view refreshes once both are done.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        _SelectedComponentName = cEnumTypeConverter.GetEnumDescription(eComponent.Strain11, False)
        MyBase.ResetFormToDefaultValues()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidStrainViewModel, String)(Function(obj) obj.SelectedComponentName))
    End Sub

    ''' <summary>
    ''' Only the strain value is read through a Value member; the others are copied as they are.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedComponentName = _SelectedComponentName
        SavedStrainType = _StrainType
        SavedStrain = _Strain.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Writes both the live property and its shared copy, so a later instance starts with this
    ''' pattern even without an apply, then raises the change notice.
    ''' </summary>
    Public Overloads Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidStrainViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' The change notice for ApplyCommand makes bound controls fetch the command again and recheck
    ''' CanExecute.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidStrainViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData must come first because every lookup below reads the shared fields.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim JointPatternIndex As Integer = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)

        ' Maps the saved description back to the enum integer; for example, "Strain12" gives 4 and
        ' the default "Strain11" gives 1.
        Dim ComponentIndex As Integer = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eComponent), SavedSelectedComponentName, False)

        ' The argument order here differs from the pore-pressure callback: the strain type and
        ' component come before the joint pattern index.
        CallBackDefinitions.AssignLoadsSolidStrain(LoadPatternIndex,
                                                    SavedStrainType,
                                                    ComponentIndex,
                                                    JointPatternIndex,
                                                    SavedStrain,
                                                    SavedApplyOption)
    End Sub

    Protected Overrides Function GetSavedStrain() As Double
        Return SavedStrain
    End Function

    Protected Overrides Function GetSavedCurvature() As Double
        Return 0 'not used
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

    ''' <summary>
    ''' The integer values 1 to 6 are what reach the callback, so reordering or renumbering these
    ''' values changes the component that is assigned.
    ''' </summary>
    Public Enum eComponent
        <cDescription("Strain11")> Strain11 = 1
        <cDescription("Strain22")> Strain22 = 2
        <cDescription("Strain33")> Strain33 = 3
        <cDescription("Strain12")> Strain12 = 4
        <cDescription("Strain13")> Strain13 = 5
        <cDescription("Strain23")> Strain23 = 6
    End Enum

    ''' <summary>
    ''' Strain-specific description attribute whose MyType override returns this view model's type;
    ''' its description text is what appears in ComponentNameList.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(AssignLoadsSolidStrainViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
