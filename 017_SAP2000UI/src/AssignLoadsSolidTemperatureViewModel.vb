' Collects temperature-load settings for the currently selected solid objects and hands them to a
' host callback. Shared fields keep the last-used settings across instances: each new instance
' copies them into the base-class fields, builds the load-pattern and joint-pattern name lists,
' creates the view and subscribes to pattern-change events. On apply, DoApplyCallBack first writes
' the form values back to the shared fields, then converts the pattern names to indices for the
' callback. The apply command is enabled only while the model is unlocked and at least one solid
' is selected.
Imports ZENLELIX.Core.UI
Imports SAP2000UI

Namespace SAP2000UI
Public Class AssignLoadsSolidTemperatureViewModel 
    Inherits AssignLoadsTemperatureBaseViewModel


#Region " Private Members "

    ''' <summary>
    ''' Shared fields outlive any single dialog, so the next instance opens with the values last
    ''' saved by SaveSharedData or SetSelectedName.
    ''' </summary>
    Private Shared SavedTemperatureType As eTemperatureType = eTemperatureType.ByElement
    ''' <summary>
    ''' Temperature and multiplier are not copied in DoNewActions; the base class reads them through
    ''' GetSavedTemperature and GetSavedMultiplier instead.
    ''' </summary>
    Private Shared SavedTemperature As Double = 0.0
    Private Shared SavedMultiplier As Double = 0.0

    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""

    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New( eViewAction.NotSet )
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The selected names must be restored before the list updates run, because those updates
    ''' receive them as the names to select; the view is created only after the lists are filled.
    ''' </summary>
    Private Sub DoNewActions()
        _TemperatureType = SavedTemperatureType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        'Update member data and create view
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)
        CreateView(ViewEnum.AssignLoadsSolidTemperature, Nothing)

        ' Add event listeners
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        ' A handler is attached each time an instance is constructed, so every live instance
        ' reacts to pattern list changes.
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

    End Sub
#End Region

#Region " Commands "
    ''' <summary>
    ''' CanExecute reads only shared state, the model lock flag and the solid selection count, so
    ''' the command needs no reference to the view model instance.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
        End Function

    End Class

    ''' <summary>
    ''' The getter builds a new command on every read, so raising a change notification for this
    ''' property makes bindings fetch a fresh command and evaluate CanExecute again.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Apply(False)
                                             End Sub)
        End Get
    End Property

#End Region

#Region " Text Constants "

    '=== Strings for Translation, start with txt ====================================
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignSolidTemperatureLoads"
        End Get
    End Property

    '== inttexts.txt strings ===
    Public ReadOnly Property txtAssignSolidTemperatureLoads() As String
        Get
            Return GetTranslation("Assign Solid Temperature Loads")
        End Get
    End Property
    Public ReadOnly Property txtReplacessolidtemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces solid temperature loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletessolidtemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes solid temperature loads that are assigned to the specified load pattern")
        End Get
    End Property

    '=== Help (Overrides) ===============================================
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Definingsolidtemperatureloadpatterns
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.ZenleLixBridge_Template
        End Get
    End Property

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Tells the base class to count selected solid objects rather than another object type.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedSolidObjects
    End Function

    Protected Overrides Sub ResetFormToDefaultValues()
        MyBase.ResetFormToDefaultValues()
    End Sub

    ''' <summary>
    ''' Temperature and multiplier are wrapper objects, so only their Value is stored in the shared
    ''' fields.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedTemperatureType = _TemperatureType
        SavedTemperature = _Temperature.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Updates both the bound property and its shared copy, so a dialog opened later also starts on
    ''' this pattern.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        ' The property name comes from a lambda rather than a string literal, so renaming the
        ' property keeps this notification in step.
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of AssignLoadsSolidTemperatureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))

    End Sub
    ''' <summary>
    ''' Raises the CanExecuteChanged Event on the ViewModelBase.DelegateCommand classes.
    ''' called by base.UpdateView which is called eventually by base.DoRefreshView
    '''   
    ''' </summary>
    ''' <remarks>Override ViewModelBase for classes with ViewModelBase.DelegateCommand.</remarks>
    Protected Overrides Sub UpdateApply()
        'Update the ViewModelBase.DelegateCommand classes please!!!
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of AssignLoadsSolidTemperatureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData runs first so the indices below are looked up from the names currently on the
    ''' form, not from names left by an earlier apply.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()
        Dim lpi As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim pti As Integer = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        ' Arguments are passed positionally in the order the solid-temperature callback expects,
        ' all taken from the shared copies just saved.
        CallBackDefinitions.AssignLoadsSolidTemperature.Invoke(lpi, SavedTemperatureType, SavedTemperature, pti, SavedMultiplier, SavedApplyOption)
    End Sub

    Protected Overrides Function GetSavedTemperature() As Double
        Return SavedTemperature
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

#End Region

End Class
End Namespace
