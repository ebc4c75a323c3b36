' Drives a dialog that assigns a temperature and an optional joint pattern to the selected solid
' objects. Both constructors run DoNewActions, which fills the pattern list before the view is
' created and then re-fills it whenever joint patterns change. UpdateJointPatternNameList reloads
' patterns into SAPData, builds the sorted display list with a none entry, and chooses a selection
' that the list actually contains. Apply validates the view, copies the current values into the
' shared fields, resolves the pattern name to its index and invokes the assignment callback. The
' shared fields carry the last applied values to the next instance, where they seed the text box
' and the selection.
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core
Namespace SAP2000UI
	Public Class AssignSolidMaterialTemperatureViewModel
		Inherits ViewModelBaseAssign

		''' <summary>
		''' Shared by all instances, so a later dialog starts from the temperature last applied.
		''' </summary>
		Private Shared SavedTemperature As Double = 0.0
		''' <summary>
		''' Second choice when picking a selection in UpdateJointPatternNameList, after the caller's
		''' desired name.
		''' </summary>
		Private Shared SavedSelectedJointPatternName As String = ""

		Private _Temperature As Core.UI.ViewModelBase.cValueDouble

		Private _JointPatternNameList As New List(Of String)
		''' <summary>
		''' Maps each position in the sorted name list to the 1-based index of that pattern in
		''' SAPData.Pattern; names not found there, such as the none entry, map to 0.
		''' </summary>
		Private _JointPatternIndexList() As Integer
		Private _SelectedJointPatternName As String

		Public Sub New()
			MyBase.New(-1)
			DoNewActions()
		End Sub

		Public Sub New(viewAction As eViewAction)
			MyBase.New(viewAction)
			DoNewActions()
		End Sub

		Private Sub DoNewActions()
			' Filled first so the view is created with the list and selection already in place.
			JointPatternsChanged()
			CreateView(ViewEnum.AssignSolidMaterialTemperatures, Nothing)
			' Refreshes with the current selection as the desired name, so the choice survives as
			' long as that pattern still exists.
			AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
		End Sub

		Public Property Temperature As Core.UI.ViewModelBase.cValueDouble
			Get
				Return _Temperature
			End Get
			Set(value As Core.UI.ViewModelBase.cValueDouble)
				_Temperature = value
				OnPropertyChanged(Function(obj As AssignSolidMaterialTemperatureViewModel) obj.Temperature)
			End Set
		End Property

		Public ReadOnly Property JointPatternNameList As List(Of String)
			Get
				' Returns a new copy on each get, so changes made by a caller never reach the
				' internal list.
				Dim newList As New List(Of String)
				For n As Integer = 0 To _JointPatternNameList.Count - 1
					newList.Add(_JointPatternNameList(n))
				Next
				Return newList
			End Get
		End Property

		Public Property SelectedJointPatternName As String
			Get
				Return _SelectedJointPatternName
			End Get
			Set(value As String)
				_SelectedJointPatternName = value
			End Set
		End Property

		Public ReadOnly Property ApplyCommand As AssignCommandDelegate
			Get
				Return New AssignCommandDelegate(AddressOf Apply)
			End Get
		End Property

		Public ReadOnly Property DefineJointPatternsCommand As DefineJointPatternsCommandDelegate
			Get
				Return New DefineJointPatternsCommandDelegate(AddressOf DefineJointPatterns)
			End Get
		End Property

		Public Overrides ReadOnly Property TranslationKey As String
			Get
				Return "AssignSolidMaterialTemperature"
			End Get
		End Property

		Public ReadOnly Property txtAssignSolidMaterialTemperature As String
			Get
				Return GetTranslation("Assign Solid Material Temperature")
			End Get
		End Property

		Public ReadOnly Property txtTemperatureData As String
			Get
				Return GetTranslation("Temperature Data")
			End Get
		End Property

		Public ReadOnly Property txtTemperature As String
			Get
				Return GetTranslation("Temperature")
			End Get
		End Property

		Public ReadOnly Property txtJointPattern As String
			Get
				Return GetTranslation("Joint Pattern")
			End Get
		End Property

		Public Overrides ReadOnly Property SAP2000HelpTopic As Core.UI.eSAP2000HelpTopic
			Get
				Return Core.UI.eSAP2000HelpTopic.h_Assign_Solid_Temperature_SAP
			End Get
		End Property

		Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As Core.UI.eZENLELIXBridgeHelpTopic
			Get
				Return Core.UI.eZENLELIXBridgeHelpTopic.h_Assign_Solid_Temperature_SAP
			End Get
		End Property

		Protected Overrides Sub UnitsWereChanged()
			OnPropertyChanged(Temperature)
		End Sub

		Protected Overrides Function NumberSelectedObjects() As Integer
			Return SAPData.NumberSelectedSolidObjects
		End Function

		Private Sub DefineJointPatterns()
			CallBackDefinitions.ShowDefineJointPatternsForm.Invoke()
		End Sub

		Private Sub JointPatternsChanged()
			UpdateJointPatternNameList(_SelectedJointPatternName)
		End Sub

		' Update the list of Joint Patterns for ComboBox
		Private Sub UpdateJointPatternNameList(Optional desiredSelectedName As String = "")
			Dim originalNameList As New List(Of String)
			_JointPatternNameList.Clear()
			' The callback refills SAPData.NumberPatterns and the 1-based SAPData.Pattern array
			' that the loop below reads.
			CallBackDefinitions.GetJointPatterns.Invoke(SAPData.NumberPatterns, SAPData.Pattern)
			_JointPatternNameList.Add(xApplication.ZenleLixTextNone)
			For j As Integer = 1 To SAPData.NumberPatterns
				' Every pattern, including ones that are not alive, goes into originalNameList so
				' its positions follow the array order; only alive patterns are offered for
				' display.
				originalNameList.Add(SAPData.Pattern(j).Name)
				If SAPData.Pattern(j).alive Then
					_JointPatternNameList.Add(SAPData.Pattern(j).Name)
				End If
			Next
			' The none entry is sorted along with the pattern names, so its position follows the
			' sort.
			fFormBaseZero.SortListBoxLabels(_JointPatternNameList)
			'
			' Create index list for Joint Patterns
			'
			If _JointPatternNameList.Count > 0 Then
				ReDim _JointPatternIndexList(0 To _JointPatternNameList.Count - 1)
				For j As Integer = 0 To _JointPatternNameList.Count - 1
					' Example: Pattern(1) "A" is not alive and Pattern(2) "B" is alive, so
					' originalNameList is {"A","B"}; "B" gives IndexOf 1 + 1 = 2, its array index,
					' and the none entry gives -1 + 1 = 0.
					_JointPatternIndexList(j) = originalNameList.IndexOf(_JointPatternNameList(j)) + 1
				Next
			Else
				ReDim _JointPatternIndexList(0 To 0)
				_JointPatternIndexList(0) = 0
			End If
			'
			' Put the selected name into a valid one
			'
			If _JointPatternNameList.Count > 0 Then
				Dim initialSelectedJointPatternName As String = ""
				' Selection priority: the desired name, then the name saved at the last Apply,
				' then the none entry, each only if present in the list.
				If desiredSelectedName <> "" AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
					initialSelectedJointPatternName = desiredSelectedName
				ElseIf SavedSelectedJointPatternName <> "" AndAlso _JointPatternNameList.Contains(SavedSelectedJointPatternName) Then
					initialSelectedJointPatternName = SavedSelectedJointPatternName
				Else
					initialSelectedJointPatternName = xApplication.ZenleLixTextNone
				End If
				If initialSelectedJointPatternName <> "" Then
					_SelectedJointPatternName = initialSelectedJointPatternName
				Else
					_SelectedJointPatternName = _JointPatternNameList(0)
				End If
			Else
				_SelectedJointPatternName = Nothing
			End If
			' Both notifications are needed so the combo box picks up the new items as well as the
			' new selection.
			OnPropertyChanged(Function(obj As AssignSolidMaterialTemperatureViewModel) obj.SelectedJointPatternName)
			OnPropertyChanged(Function(obj As AssignSolidMaterialTemperatureViewModel) obj.JointPatternNameList)
		End Sub

		Protected Overrides Sub SaveSharedData()
			SavedTemperature = _Temperature.Value
			SavedSelectedJointPatternName = _SelectedJointPatternName
		End Sub

		Protected Overrides Sub UpdateApply()
			ApplyCommand.RaiseCanExecuteChanged()
			' Re-fetching ApplyCommand through the binding yields a fresh delegate whose
			' CanExecute is evaluated again.
			OnPropertyChanged(Function(obj As AssignSolidMaterialTemperatureViewModel) obj.ApplyCommand)
		End Sub

		Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
			Dim indexOfJointPattern As Integer
			' With no view there is nothing to validate, so the values are applied directly.
			If _View Is Nothing OrElse ValidateView(_View) Then
				' Saving first means the callback below reads the shared fields, and those fields
				' also seed the next dialog.
				SaveSharedData()
				' The none entry, or any name the lookup cannot resolve, gets whatever index
				' GetIndex returns for it.
				indexOfJointPattern = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
				CallBackDefinitions.AssignSolidMaterialTemperature.Invoke(SavedTemperature, indexOfJointPattern)
			End If
		End Sub

		''' <summary>
		''' Returns True only for the "Temperature" property; a missing text box or any other name
		''' returns False. Metadata comes from the V member of TYELEMTEMP, the starting value from
		''' SavedTemperature, and the edited value is held in _Temperature.
		''' </summary>
		Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
			If oneTextBox Is Nothing Then
				Return False
			End If
			Dim dataType As Type = GetType(CSIMDIForm.SAP2000Form.TYELEMTEMP)
			Select Case propertyName
				Case "Temperature"
					Dim name As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYELEMTEMP, Double)(Function(obj As CSIMDIForm.SAP2000Form.TYELEMTEMP) obj.V)
					SetTextBoxDouble(oneTextBox, propertyName, dataType, name, SavedTemperature, _Temperature)
					Return True
				Case Else
					Return False
			End Select
		End Function

		Public Class AssignCommandDelegate
			Inherits ViewModelBase.DelegateCommand

			Public Sub New(action As Action)
				MyBase.New(action)
			End Sub

			Public Overrides Function CanExecute(parameter As Object) As Boolean
				' Apply is enabled only while the model is unlocked and at least one solid object
				' is selected.
				Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
			End Function
		End Class

		Public Class DefineJointPatternsCommandDelegate
			Inherits ViewModelBase.DelegateCommand

			Public Sub New(action As Action)
				MyBase.New(action)
			End Sub

			Public Overrides Function CanExecute(parameter As Object) As Boolean
				' Defining patterns needs only an unlocked model, not a selection.
				Return ModelIsUnlockedShared
			End Function
		End Class
	End Class
End Namespace
