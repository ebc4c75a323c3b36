' Drives the dialog that assigns gravity loads to the selected cable objects. Both constructors
' run DoNewActions. It restores the last-used load pattern, coordinate system and apply option
' from shared fields, fills the combo lists, creates the view and subscribes to model change
' events. On apply, DoApplyCallBack copies the form values into those shared fields, turns the
' chosen names into indexes and passes everything to the cable gravity callback. Because the
' fields are shared, the last applied values carry over to every later instance of the dialog.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsCableGravityViewModel
	Inherits AssignLoadsGravityBaseViewModel

#Region "Class Globals"

	''' <summary>
	''' Shared by all instances, so these values outlive a single form. SaveSharedData writes them,
	''' and the GetSaved getters hand them back to the base view model.
	''' </summary>
	Protected Shared SavedMultiplierX As Double = 0.0	' Multiplier for X direction - default value when form loads
	Protected Shared SavedMultiplierY As Double = 0.0	' Multiplier for Y direction - default value when form loads
	Protected Shared SavedMultiplierZ As Double = 0.0	' Multiplier for Z direction - default value when form loads
	Protected Shared SavedSelectedLoadPatternName As String = ""				' Name of saved selected load pattern
	Protected Shared SavedSelectedCoordSystemName As String = ""				' Name of saved selected Coordinate System for this load case
	''' <summary>
	''' Stays Replace until an apply stores the user's choice.
	''' </summary>
	Protected Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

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
	''' The saved names must be in the backing fields before the lists are built, because the load
	''' pattern list receives the selected name as its preselection. The view is created only after
	''' both lists are filled.
	''' </summary>
	Protected Sub DoNewActions()
		' Load cached static values
		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_SelectedCoordSystemName = SavedSelectedCoordSystemName
		' The saved coordinate system name is resolved against the model's current list. A lookup
		' result of 0 is replaced by index 1 rather than left at 0.
		_CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
		If _CoordSystem = 0 Then
			_CoordSystem = 1
		End If
		_ApplyOption = SavedApplyOption

		' Populate combo box item lists
		Me.UpdateLoadPatternNameList(_SelectedLoadPatternName)
		' Unlike the load pattern list, no name is passed here for preselection.
		Me.UpdateCoordSystemNameList("")

		' Show View
		Me.CreateView(ViewEnum.AssignLoadsCableGravity, Nothing)

		' Subscribed after the view exists, so model-side changes to load patterns or coordinate
		' systems reach the matching handlers while the form is open.
		AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
		AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

	End Sub

#End Region

#Region "Properties Visible in GUI"

	''' <summary>
	''' Each read builds a new command whose action runs Apply(False). Its CanExecute gates the OK
	''' button.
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
			Return "AssignCableGravityLoads"
		End Get
	End Property

#Region "Class Text Functions"

	Public ReadOnly Property txtAssignCableGravityLoads As String
		Get
			Return GetTranslation("Assign Cable Gravity Loads")
		End Get
	End Property

	Public ReadOnly Property txtReplacescablegravityloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces cable gravity loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public ReadOnly Property txtDeletescablegravityloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes cable gravity loads that are assigned to the specified load pattern")
		End Get
	End Property

#End Region

#End Region

#Region "Overridden Properties and Methods"

	Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.CS2T_AssignLoads_Gravity_Cable
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.CBT_AssignLoads_Gravity_Cable
		End Get
	End Property

	''' <summary>
	''' Cable objects are the only selection this form assigns to, so the base class counts just
	''' those.
	''' </summary>
	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	''' <summary>
	''' Called first in DoApplyCallBack, so the callback reads exactly the values currently on the
	''' form.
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
	''' Writes both the bound property and the shared cache, so the pattern survives into the next
	''' instance even if nothing is applied. It then notifies the view.
	''' </summary>
	Public Sub SetSelectedName(ByVal inValue As String)
		Me.SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableGravityViewModel, String)(Function(vm) vm.SelectedLoadPatternName))
	End Sub

	''' <summary>
	''' ApplyCommand yields a fresh object on every read, so the property-changed notice makes
	''' bindings fetch a new command and re-query CanExecute.
	''' </summary>
	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableGravityViewModel, AssignCommandDelegate)(Function(vm) vm.ApplyCommand))
	End Sub

	''' <summary>
	''' Names are converted to indexes at apply time, so the indexes match the model's lists as they
	''' stand now, not as they were when the form opened.
	''' </summary>
	Protected Overrides Sub DoApplyCallBack()
		Dim LoadPatternIndex As Integer		 'Index of saved selected Load Pattern
		Dim CoordSystemIndex As Integer		 'Index of saved selected Coordinate System for this load

		SaveSharedData()
		LoadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
		CoordSystemIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)

		CallBackDefinitions.AssignLoadsCableGravity.Invoke(LoadPatternIndex, CoordSystemIndex, SavedMultiplierX, SavedMultiplierY, SavedMultiplierZ, SavedApplyOption)
	End Sub

	''' <summary>
	''' These getters expose the shared values to the base view model, which declares _MultiplierX
	''' and the other edited fields.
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

#End Region

#Region "Define the standard delegate command for this form to enable/disable the OK button"

	''' <summary>
	''' OK stays disabled while the model is locked or while no cable object is selected. For
	''' example, 0 selected cables gives False even on an unlocked model.
	''' </summary>
	Public Class AssignCommandDelegate
		Inherits DelegateCommand

		Public Sub New(ByVal action As Action)
			MyBase.New(action)
		End Sub

		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
		End Function

	End Class

#End Region

End Class
End Namespace
