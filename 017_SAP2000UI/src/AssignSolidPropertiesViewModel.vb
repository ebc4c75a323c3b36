' Drives a dialog that assigns a solid property to the selected solid objects. The work is split
' with the ViewModelBaseAssignProperties base class: this class supplies how names are loaded, how
' the define form opens, how a name becomes an index and how the assignment is sent. It subscribes
' to SolidPropertiesChanged so the list can refresh, and it turns off the none choice.
Imports ZENLELIX.Core
Namespace SAP2000UI
	Public Class AssignSolidPropertiesViewModel
		Inherits ViewModelBaseAssignProperties

		Public Sub New()
			MyBase.New(-1)
			DoNewActions()
		End Sub

		Public Sub New(viewAction As eViewAction)
			MyBase.New(viewAction)
			DoNewActions()
		End Sub

		Private Sub DoNewActions()
			AddHandler Events.SolidPropertiesChanged, AddressOf PropertiesChanged
		End Sub

		Protected Overrides Sub CreateTheView()
			CreateView(ViewEnum.AssignSolidProperties, Nothing)
		End Sub

		Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
			Get
				' The delegate captures the selected name at the moment of access, and UpdateApply
				' re-raises this property so the binding gets a delegate holding the current name.
				Return New ApplyCommandDelegate(AddressOf Apply, Me._SelectedName)
			End Get
		End Property

		Public Overrides ReadOnly Property TranslationKey As String
			Get
				Return "AssignSolidProperties"
			End Get
		End Property

		Public ReadOnly Property txtAssignSolidProperties As String
			Get
				Return GetTranslation("Assign Solid Properties")
			End Get
		End Property

		Public ReadOnly Property txtDefineSolidProperties As String
			Get
				Return GetTranslation("Define Solid Properties...")
			End Get
		End Property


		Public Overrides ReadOnly Property SAP2000HelpTopic As Core.UI.eSAP2000HelpTopic
			Get
				Return Core.UI.eSAP2000HelpTopic.h_Assign_Solid_Prop_SAP
			End Get
		End Property

		Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As Core.UI.eZENLELIXBridgeHelpTopic
			Get
				Return Core.UI.eZENLELIXBridgeHelpTopic.h_Assign_Solid_Prop_SAP
			End Get
		End Property

		Protected Overrides Function NumberSelectedObjects() As Integer
			Return SAPData.NumberSelectedSolidObjects
		End Function

		''' <summary>
		''' Reloads SolidProp through the callback. Every name is added to originalList in array
		''' order, but only alive names are added to _NameList, after which AfterFillNameList runs.
		''' </summary>
		Protected Overrides Sub FillNameList(ByVal nameList As List(Of String), originalList As List(Of String))
			CallBackDefinitions.GetSolidProps.Invoke(SAPData.NumberSolidProps, SAPData.SolidProp)
			For j As Integer = 1 To SAPData.NumberSolidProps
				originalList.Add(SAPData.SolidProp(j).name)
				If SAPData.SolidProp(j).alive Then
					_NameList.Add(SAPData.SolidProp(j).name)
				End If
			Next
			AfterFillNameList()
		End Sub

		Protected Overrides Sub UpdateApply()
			ApplyCommand.RaiseCanExecuteChanged()
			OnPropertyChanged(Function(obj As AssignSolidPropertiesViewModel) obj.ApplyCommand)
		End Sub

		Protected Overrides Sub Define()
			CallBackDefinitions.ShowDefineSolidPropertiesForm.Invoke()
		End Sub

		Protected Overrides Sub DoApplyCallBack(propertyIndex As Integer)
			' Index 0 is always passed on, and any other index is passed on only if that property
			' is alive.
			If SAPData.SolidProp(propertyIndex).alive OrElse propertyIndex = 0 Then
				CallBackDefinitions.AssignSolidProperty.Invoke(propertyIndex)
			End If
		End Sub

		Protected Overrides Sub SetAllowNone()
			' Solids must receive a real property, so no none entry is offered.
			_AllowNone = False
		End Sub

		Protected Overrides Function GetPropertyIndex(propertyName As String) As Integer
			' Resolves a display name to its index in the "SolidProp" table.
			Return CallBackDefinitions.GetIndex.Invoke("SolidProp", SAPData.NumberSolidProps, propertyName)
		End Function

		Public Class ApplyCommandDelegate
			Inherits ViewModelBase.DelegateCommand
			Private _SelectedName As String

			Public Sub New(action As Action, selectedName As String)
				MyBase.New(action)
				Me._SelectedName = selectedName
			End Sub

			Public Overrides Function CanExecute(parameter As Object) As Boolean
				' Requires an unlocked model, at least one selected solid and a non-empty name
				' captured when the delegate was created.
				Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0 AndAlso _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
			End Function
		End Class
	End Class
End Namespace
