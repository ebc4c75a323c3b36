' Drives the dialog that assigns temperature loads to the selected cable objects. Both
' constructors restore the last temperature type, load pattern, joint pattern and apply option,
' fill the two combo lists, create the view and subscribe to pattern change events. On apply,
' DoApplyCallBack writes the form values into private shared fields, resolves both pattern names
' to indexes and passes them with the temperature and multiplier to the cable temperature
' callback. The temperature and multiplier reach a new form only through the GetSaved getters,
' because the constructors do not touch them.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

Public Class AssignLoadsCableTemperatureViewModel
	Inherits AssignLoadsTemperatureBaseViewModel

#Region "Class Globals"

	''' <summary>
	''' Shared, so the last applied values persist across dialog instances. They are written only by
	''' SaveSharedData and SetSelectedName.
	''' </summary>
	Private Shared SavedTemperatureType As AssignLoadsTemperatureBaseViewModel.eTemperatureType = AssignLoadsTemperatureBaseViewModel.eTemperatureType.ByElement	' Cable temperature type
	Private Shared SavedTemperature As Double = 0.0												' Cable temperature
	''' <summary>
	''' Sent to the callback right after the joint pattern index.
	''' </summary>
	Private Shared SavedMultiplier As Double = 0.0						' Multiplier for temperature load
	Private Shared SavedSelectedLoadPatternName As String = ""				' Name of saved selected load pattern
	Private Shared SavedSelectedJointPatternName As String = ""				' Name of saved selected joint pattern
	Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

#End Region

#Region "Constructors"

	Public Sub New()
		MyBase.New(ZENLELIX.Core.UI.eViewAction.None)
		DoNewActions()
	End Sub

	Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub

	''' <summary>
	''' The selections are cached into the backing fields before the lists are built, because each
	''' list is handed its current selection. The view is created last.
	''' </summary>
	Private Sub DoNewActions()
		' Load cached static values
		_TemperatureType = SavedTemperatureType
		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_SelectedJointPatternName = SavedSelectedJointPatternName
		_ApplyOption = SavedApplyOption

		' Populate combo box item lists
		Me.UpdateLoadPatternNameList(_SelectedLoadPatternName)
		Me.UpdateJointPatternNameList(_SelectedJointPatternName)

		' Show View
		Me.CreateView(ViewEnum.AssignLoadsCableTemperature, Nothing)

		' Subscribed after the view is created, so later changes to load or joint patterns reach
		' this form's handlers.
		AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
		AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

	End Sub

#End Region

#Region "Properties Visible in GUI"

	''' <summary>
	''' Each read returns a new command that runs Apply(False) and whose CanExecute gates OK.
	''' </summary>
	Public ReadOnly Property ApplyCommand As AssignCommandDelegate
		Get
			Return New AssignCommandDelegate(			 'If Command Left/OK
			Sub()
				Apply(False)
			End Sub)
		End Get
	End Property

#End Region

#Region "Translation Text"
	Public Overrides ReadOnly Property TranslationKey As String
		Get
			Return "AssignCableTemperatureLoads"
		End Get
	End Property

#Region "Class Text Functions"

	Public ReadOnly Property txtAssignCableTemperatureLoads As String
		Get
			Return GetTranslation("Assign Cable Temperature Loads")
		End Get
	End Property

	Public ReadOnly Property txtReplacescabletemperatureloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces cable temperature loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public ReadOnly Property txtDeletescabletemperatureloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes cable temperature loads that are assigned to the specified load pattern")
		End Get
	End Property

#End Region

#End Region

#Region "Overridden Properties and Methods"

	Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.CS2T_AssignLoads_Temp_Cable
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.CBT_AssignLoads_Temp_Cable
		End Get
	End Property

	''' <summary>
	''' Limits the count to cable objects, the only type this form assigns temperatures to.
	''' </summary>
	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	''' <summary>
	''' Adds nothing beyond the base reset.
	''' </summary>
	Protected Overrides Sub ResetFormToDefaultValues()
		MyBase.ResetFormToDefaultValues()
	End Sub

	''' <summary>
	''' Copies every edited value, including _Temperature.Value and _Multiplier.Value, into the
	''' shared cache. DoApplyCallBack calls it before reading that cache.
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
	''' The saved name is updated at once, so reopening the form preselects this pattern even if the
	''' user never applies.
	''' </summary>
	Public Sub SetSelectedName(ByVal inValue As String)
		Me.SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableTemperatureViewModel, String)(Function(vm) vm.SelectedLoadPatternName))
	End Sub

	''' <summary>
	''' Because ApplyCommand is rebuilt on each read, the property-changed notice makes the view
	''' fetch it again and re-query CanExecute.
	''' </summary>
	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableTemperatureViewModel, AssignCommandDelegate)(Function(vm) vm.ApplyCommand))
	End Sub

	''' <summary>
	''' Resolution happens at apply time against the model's current counts. The load pattern uses
	''' the "LoadPattern" key, and the joint pattern uses "Pattern" with NumberPatterns. The
	''' argument order is pattern index, type, temperature, joint pattern index, multiplier and
	''' apply option.
	''' </summary>
	Protected Overrides Sub DoApplyCallBack()
		Dim LoadPatternIndex As Integer		 'Index of saved selected Load Pattern
		Dim JointPatternIndex As Integer		 'Index of saved selected joint pattern

		SaveSharedData()
		LoadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
		JointPatternIndex = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
		CallBackDefinitions.AssignLoadsCableTemperature.Invoke(LoadPatternIndex, SavedTemperatureType, SavedTemperature, JointPatternIndex, SavedMultiplier, SavedApplyOption)

	End Sub

	''' <summary>
	''' Supplies the last applied temperature and multiplier to the base view model.
	''' </summary>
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

#Region "Define the standard delegate command for this form to enable/disable the OK button"

	Public Class AssignCommandDelegate
		Inherits DelegateCommand

		Public Sub New(ByVal action As Action)
			MyBase.New(action)
		End Sub

		''' <summary>
		''' OK is enabled only on an unlocked model with at least one cable object selected. Zero
		''' selected cables gives False.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
		End Function

	End Class

#End Region

End Class
End Namespace
