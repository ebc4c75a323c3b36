' Backs the cable mass assignment dialog. It exposes translated labels and help topics, holds the
' mass value and the apply option, and sends them to the host through a callback when Apply runs.
' Each apply copies the mass and the apply option into shared fields, so the next instance of the
' dialog starts from the last values used. Apply validates the view, then saves the shared data,
' and only then invokes the callback with those saved values, so what is saved and what is
' assigned always agree.
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class AssignCableMassViewModel
	Inherits ViewModelBaseAssign

	Public Sub New()
		MyBase.New(eViewAction.NotSpecified)
		DoNewActions()
	End Sub


	Public Sub New(ByVal viewAction As eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub


	Private Sub DoNewActions()
		'NOTE: Default values will have already been loaded in the base class
		'      Any changes should be done to those values -- the intent is
		'	   to load the previous values used in the form.
		_ApplyOption = SavedApplyOption

		CreateView(ViewEnum.AssignCableMass)
	End Sub

#Region "Common"

	Public Overrides ReadOnly Property TranslationKey() As String
		Get
			Return "AssignCableMass"
		End Get
	End Property


	Public ReadOnly Property txtAssignCableMass() As String
		Get
			Return GetTranslation("Assign Cable Mass")
		End Get
	End Property

	Public ReadOnly Property txtMass() As String
		Get
			Return GetTranslation("Mass")
		End Get
	End Property

	Public ReadOnly Property txtMassperUnitLength As String
		Get
			Return GetTranslation("Mass per Unit Length")
		End Get
	End Property

	Public ReadOnly Property txtAddtoExistingMasses As String
		Get
			Return GetTranslation("Add to Existing Masses")
		End Get
	End Property

	Public ReadOnly Property txtReplaceExistingMasses As String
		Get
			Return GetTranslation("Replace Existing Masses")
		End Get
	End Property

	Public ReadOnly Property txtDeleteExistingMasses As String
		Get
			Return GetTranslation("Delete Existing Masses")
		End Get
	End Property

	Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.AssignCableMass_htm
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.hs_Dlg_Bridge_Frame_Assigns_Assign_Cable_Mass
		End Get
	End Property

#End Region

#Region "Properties"

	Private _Mass As ViewModelBase.cValueDouble
	Public Property Mass() As ViewModelBase.cValueDouble
		Get
			Return _Mass
		End Get
		Set
			_Mass = Value
			OnPropertyChanged(NameOf(Mass))
		End Set
	End Property


	Private _ApplyOption As eApplyOption
	Public Property ApplyOption() As eApplyOption
		Get
			Return _ApplyOption
		End Get
		Set
			_ApplyOption = Value
			OnPropertyChanged(NameOf(ApplyOption))
			' DeleteOptionNotSelected is derived from ApplyOption, so its change must be raised
			' here too, or bindings to it would keep showing the old state.
			OnPropertyChanged(NameOf(DeleteOptionNotSelected))
		End Set
	End Property


	''' <summary>
	''' Shared across all instances, so the values survive closing and reopening the dialog; the
	''' apply option is Replace until the first apply.
	''' </summary>
	Private Shared SavedMass As Double = 0
	Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

#End Region


#Region "Methods"

	''' <summary>
	''' Apply is enabled only when the model is unlocked and at least one cable object is selected;
	''' with zero selected cables the command stays disabled.
	''' </summary>
	Public Class AssignCommandDelegate
		Inherits ViewModelBase.DelegateCommand
		Public Sub New(ByVal action As Action)
			MyBase.New(action)
		End Sub

		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
		End Function
	End Class

	''' <summary>
	''' A new command is built on every read, so UpdateApply must also raise the property change for
	''' bindings to fetch a command with a fresh CanExecute state.
	''' </summary>
	Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
		Get
			Return New AssignCommandDelegate(AddressOf Apply)
		End Get
	End Property

	Public ReadOnly Property DeleteOptionNotSelected As Boolean
		Get
			Return (ApplyOption <> eApplyOption.Delete)
		End Get
	End Property


	Protected Overrides Sub UnitsWereChanged()
		OnPropertyChanged(Mass)
	End Sub


	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	Protected Overrides Sub SaveSharedData()
		SavedMass = _Mass.Value
		SavedApplyOption = _ApplyOption
	End Sub


	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(NameOf(ApplyCommand))
	End Sub


	Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
		' A failed validation stops the apply before anything is saved or sent; with no view
		' attached, validation is skipped.
		If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Exit Sub

		' Must run before the callback, which is passed the shared fields rather than the instance
		' fields.
		SaveSharedData()

		CallBackDefinitions.AssignCableMass.Invoke(SavedMass, SavedApplyOption)
	End Sub


	Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

		If oneTextBox Is Nothing Then Return False

		' Only Mass has a text box here; any other property name returns False so the caller can
		' handle it.
		Select Case propertyName
			Case NameOf(Mass)
				SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.TYFMass), NameOf(CSIMDIForm.SAP2000Form.TYFMass.mpl), SavedMass, _Mass)
				Return True
		End Select

		Return False
	End Function

#End Region

End Class
End Namespace
