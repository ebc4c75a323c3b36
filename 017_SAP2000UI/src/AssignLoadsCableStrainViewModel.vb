' Drives the dialog that assigns strain loads to the selected cable objects. The constructors
' restore the last strain type, load pattern, joint pattern and apply option from private shared
' fields, fill both combo lists, create the view and subscribe to pattern change events. On apply,
' DoApplyCallBack stores the form values back into the shared fields and resolves the two pattern
' names to indexes. It then invokes the cable strain callback with a fixed segment type of 1. The
' shared strain value reaches the base view model only through GetSavedStrain, not through
' DoNewActions.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

Public Class AssignLoadsCableStrainViewModel
	Inherits AssignLoadsStrainBaseViewModel

#Region "Class Globals"

	''' <summary>
	''' Private and shared, so only this class reads or writes them, and they persist between dialog
	''' instances until the next apply.
	''' </summary>
	Private Shared SavedStrainType As AssignLoadsStrainBaseViewModel.eStrainType = AssignLoadsStrainBaseViewModel.eStrainType.ByElement	' Cable strain type
	Private Shared SavedStrain As Double = 0.0												' Cable strain
	Private Shared SavedSelectedLoadPatternName As String = ""				' Name of saved selected load pattern
	Private Shared SavedSelectedJointPatternName As String = ""				' Name of saved selected joint pattern
	''' <summary>
	''' Stays Replace until an apply stores the user's choice.
	''' </summary>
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
	''' Restores the cached selections before building the lists, because each list receives its
	''' current selection as an argument. The strain value itself is left to the base class, which
	''' reads it through GetSavedStrain.
	''' </summary>
	Private Sub DoNewActions()
		' Load cached static values
		_StrainType = SavedStrainType
		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_SelectedJointPatternName = SavedSelectedJointPatternName
		_ApplyOption = SavedApplyOption

		' Populate combo box item lists
		Me.UpdateLoadPatternNameList(_SelectedLoadPatternName)
		' Joint patterns are listed separately from load patterns because the callback takes an
		' index from each.
		Me.UpdateJointPatternNameList(_SelectedJointPatternName)

		' Show View
		Me.CreateView(ViewEnum.AssignLoadsCableStrain, Nothing)

		' Hooked up once the view exists, so changes to load or joint patterns in the model reach
		' this form's handlers.
		AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
		AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

	End Sub

#End Region

#Region "Properties Visible in GUI"

	''' <summary>
	''' A new command is built on every read, and its action runs Apply(False).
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
			Return "AssignCableStrainLoads"
		End Get
	End Property

#Region "Class Text Functions"

	Public ReadOnly Property txtAssignCableStrainLoads As String
		Get
			Return GetTranslation("Assign Cable Strain Loads")
		End Get
	End Property

	Public ReadOnly Property txtReplacescablestrainloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces cable strain loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public ReadOnly Property txtDeletescablestrainloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes cable strain loads that are assigned to the specified load pattern")
		End Get
	End Property

#End Region

#End Region

#Region "Overridden Properties and Methods"

	Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.CS2T_AssignLoads_Strain_Cable
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.CBT_AssignLoads_Strain_Cable
		End Get
	End Property

	''' <summary>
	''' Cable objects are the only selection this form assigns strain to.
	''' </summary>
	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	''' <summary>
	''' Adds nothing to the base reset.
	''' </summary>
	Protected Overrides Sub ResetFormToDefaultValues()
		MyBase.ResetFormToDefaultValues()
	End Sub

	''' <summary>
	''' Runs at the start of DoApplyCallBack. This is also the only place where _Strain.Value is
	''' copied into the shared cache.
	''' </summary>
	Protected Overrides Sub SaveSharedData()
		SavedStrainType = _StrainType
		SavedStrain = _Strain.Value
		SavedSelectedLoadPatternName = _SelectedLoadPatternName
		SavedSelectedJointPatternName = _SelectedJointPatternName
		SavedApplyOption = _ApplyOption
	End Sub

	''' <summary>
	''' Sets the bound property and the shared cache together, so the next instance preselects this
	''' pattern even without an apply.
	''' </summary>
	Public Sub SetSelectedName(ByVal inValue As String)
		Me.SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableStrainViewModel, String)(Function(vm) vm.SelectedLoadPatternName))
	End Sub

	''' <summary>
	''' Since ApplyCommand returns a new object on each read, the property-changed notice makes the
	''' view re-fetch it and re-evaluate CanExecute.
	''' </summary>
	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableStrainViewModel, AssignCommandDelegate)(Function(vm) vm.ApplyCommand))
	End Sub

	''' <summary>
	''' Values are saved first, and the pattern names are then resolved against the model's current
	''' lists. Load patterns use the "LoadPattern" key and joint patterns use "Pattern" with
	''' NumberPatterns. In the call, the segment type comes before the joint pattern index, and the
	''' strain comes after it.
	''' </summary>
	Protected Overrides Sub DoApplyCallBack()
		Dim LoadPatternIndex As Integer		 'Index of saved selected Load Pattern
		Dim JointPatternIndex As Integer		 'Index of saved selected joint pattern
		' Always 1, so the callback receives the same segment type on every apply.
		Dim MySegType As Integer = 1		 'I assume we should not be asking how the program wants to apply the straight line, uniform load to multiple segments
		' Will need to pass a 1 to SAP.
		SaveSharedData()
		LoadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
		JointPatternIndex = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
		CallBackDefinitions.AssignLoadsCableStrain.Invoke(LoadPatternIndex, SavedStrainType, MySegType, JointPatternIndex, SavedStrain, SavedApplyOption)

	End Sub

	''' <summary>
	''' Gives the base view model the last applied strain.
	''' </summary>
	Protected Overrides Function GetSavedStrain() As Double
		Return SavedStrain
	End Function

	''' <summary>
	''' Cable strain carries no curvature here, so the base class always receives 0.
	''' </summary>
	Protected Overrides Function GetSavedCurvature() As Double
		Return 0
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
		''' Enabled only while the model is unlocked and at least one cable object is selected. With
		''' 0 cables selected it returns False.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

			Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
		End Function

	End Class

#End Region

#Region "Custom ZENLELIX Description Attributes"

	''' <summary>
	''' Ties description attributes to this view model: MyType reports
	''' AssignLoadsCableStrainViewModel to the base attribute class.
	''' </summary>
	Public Class cDescriptionAttribute
		Inherits cDescriptionAttributeBase

		Public Sub New(ByVal Description As String)
			MyBase.New(Description)
		End Sub

		Protected Overrides ReadOnly Property MyType As Type
			Get
				Return GetType(AssignLoadsCableStrainViewModel)
			End Get
		End Property

	End Class

#End Region

End Class
End Namespace
