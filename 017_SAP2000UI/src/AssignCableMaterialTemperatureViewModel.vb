' Backs the cable material temperature dialog. It holds a temperature value and a joint pattern
' chosen from a list of live patterns plus a none entry, and sends both to the host when applied.
' The pattern list is built from host data at construction and rebuilt on each
' joint-patterns-changed event, keeping the current choice if it still exists. Apply validates the
' view, copies the temperature and pattern name to shared fields, converts the name to a pattern
' index through a lookup callback, and passes the temperature and that index to the assignment
' callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignCableMaterialTemperatureViewModel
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
		' Builds the list through the same path as the change event; no pattern is selected yet at
		' construction, so the saved name or the none entry is chosen.
		JointPatternsChanged()

		CreateView(ViewEnum.AssignCableMaterialTemperatures)

		AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
	End Sub


#Region "Common"

	Public Overrides ReadOnly Property TranslationKey() As String
		Get
			Return "AssignCableMaterialTemperature"
		End Get
	End Property


	Public ReadOnly Property txtAssignCableMaterialTemperature() As String
		Get
			Return GetTranslation("Assign Cable Material Temperature")
		End Get
	End Property


	Public ReadOnly Property txtTemperatureData() As String
		Get
			Return GetTranslation("Temperature Data")
		End Get
	End Property


	Public ReadOnly Property txtTemperature() As String
		Get
			Return GetTranslation("Temperature")
		End Get
	End Property


	Public ReadOnly Property txtJointPattern() As String
		Get
			Return GetTranslation("Joint Pattern")
		End Get
	End Property

	Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.AssignCableMaterialTemperatures_htm
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.hs_Dlg_Bridge_Frame_Assigns_Temperatures
		End Get
	End Property

#End Region

#Region "Properties"

	Private _Temperature As ViewModelBase.cValueDouble
	Public Property Temperature() As ViewModelBase.cValueDouble
		Get
			Return _Temperature
		End Get
		Set
			_Temperature = Value
			OnPropertyChanged(NameOf(Temperature))
		End Set
	End Property


	Private _JointPatternNameList As New List(Of String)
	Public ReadOnly Property JointPatternNameList() As List(Of String)
		Get
			Dim list As New List(Of String)
			For i As Integer = 0 To _JointPatternNameList.Count - 1
				list.Add(_JointPatternNameList(i))
			Next
			Return list
		End Get
	End Property


	''' <summary>
	''' For each sorted entry, the 1-based position of that name among all host patterns; the none
	''' entry is not in that base list, so IndexOf gives -1 and its index becomes 0.
	''' </summary>
	Private _JointPatternIndexList() As Integer

	Private _SelectedJointPatternName As String
	Public Property SelectedJointPatternName() As String
		Get
			Return _SelectedJointPatternName
		End Get
		Set
			_SelectedJointPatternName = Value
		End Set
	End Property


	''' <summary>
	''' Shared across instances so the next dialog starts from the last applied temperature and
	''' pattern.
	''' </summary>
	Private Shared SavedTemperature As Double = 0
	Private Shared SavedSelectedJointPatternName As String = kEmptyString

#End Region

#Region "Methods"

	Public Class AssignCommandDelegate
		Inherits ViewModelBase.DelegateCommand
		Public Sub New(ByVal action As Action)
			MyBase.New(action)
		End Sub

		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
		End Function
	End Class
	

	Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
		Get
			Return New AssignCommandDelegate(AddressOf Apply)
		End Get
	End Property


	Public Class DefineJointPatternsCommandDelegate
		Inherits ViewModelBase.DelegateCommand
		Public Sub New(ByVal action As Action)
			MyBase.New(action)
		End Sub

		''' <summary>
		''' Unlike Apply, defining patterns needs only an unlocked model, not a cable selection.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared
		End Function

	End Class

	Public ReadOnly Property DefineJointPatternsCommand() As DefineJointPatternsCommandDelegate
		Get
			Return New DefineJointPatternsCommandDelegate(AddressOf DefineJointPatterns)
		End Get
	End Property



	Protected Overrides Sub UnitsWereChanged()
		' Raised so the bound temperature field is read again after a units change.
		OnPropertyChanged(Temperature)
	End Sub


	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	Private Sub DefineJointPatterns()
		CallBackDefinitions.ShowDefineJointPatternsForm.Invoke()
	End Sub


	Private Sub JointPatternsChanged()
		UpdateJointPatternNameList(_SelectedJointPatternName)
	End Sub

    Private Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")

		Dim baseList As New List(Of String)

		_JointPatternNameList.Clear()

		CallBackDefinitions.GetJointPatterns.Invoke(SAPData.NumberPatterns, SAPData.Pattern)
        ' Added before sorting, so where the none entry ends up in the final list depends on the
        ' sort.
        _JointPatternNameList.Add(xApplication.ZenleLixTextNone)
		For i As Integer = 1 To SAPData.NumberPatterns
			' Every pattern, dead or alive, is kept in host order so sorted names can be mapped
			' back to host positions.
			baseList.Add(SAPData.Pattern(i).Name)
			If SAPData.Pattern(i).alive Then
				_JointPatternNameList.Add(SAPData.Pattern(i).Name)
			End If
		Next
		ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_JointPatternNameList)

		'NOTE:  _JointPatternIndexList always exists, even if only item after the last one,
		'       but it is only valid if _JointPatternNameList contains at least one item
		If _JointPatternNameList.Count > 0 Then
			ReDim _JointPatternIndexList(_JointPatternNameList.Count - 1)
			For i As Integer = 0 To _JointPatternNameList.Count - 1
				_JointPatternIndexList(i) = baseList.IndexOf(_JointPatternNameList(i)) + 1	'NOTE:  one base
			Next i
		Else
			ReDim _JointPatternIndexList(0)
		End If

		'NOTE: Guarantee that at least one item is selected
		If _JointPatternNameList.Count > 0 Then
			Dim newSelectedJointPatternName As String = kEmptyString
			' Priority is the passed name, then the last applied name, then the none entry, rather
			' than the first item as in the material dialog.
			If desiredSelectedName <> kEmptyString AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
				newSelectedJointPatternName = desiredSelectedName
			ElseIf SavedSelectedJointPatternName <> kEmptyString AndAlso _JointPatternNameList.Contains(SavedSelectedJointPatternName) Then
				newSelectedJointPatternName = SavedSelectedJointPatternName
			Else
                newSelectedJointPatternName = xApplication.ZenleLixTextNone
			End If

			If newSelectedJointPatternName <> kEmptyString Then
				_SelectedJointPatternName = newSelectedJointPatternName
			Else
				_SelectedJointPatternName = _JointPatternNameList(0)
			End If
		Else
			_SelectedJointPatternName = Nothing
		End If

		OnPropertyChanged(NameOf(SelectedJointPatternName))
		OnPropertyChanged(NameOf(JointPatternNameList))

	End Sub


	Protected Overrides Sub SaveSharedData()
		SavedTemperature = _Temperature.Value
		SavedSelectedJointPatternName = _SelectedJointPatternName
	End Sub


	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(NameOf(ApplyCommand))
	End Sub


	Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
		If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Exit Sub

		SaveSharedData()

		' The name is looked up the same way for the none entry as for any pattern; the index
		' returned is decided by the lookup callback.
		Dim savedIndex As Integer = CallBackDefinitions.GetIndex.Invoke(NameOf(SAPData.Pattern), SAPData.NumberPatterns, SavedSelectedJointPatternName)

		' Temperature and index are the shared values just saved, so the next dialog reopens with
		' exactly what was sent.
		CallBackDefinitions.AssignCableMaterialTemperature.Invoke(SavedTemperature, savedIndex)
	End Sub


	Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

		If oneTextBox Is Nothing Then Return False

		' Only Temperature has a text box here; other names return False for the caller to handle.
		Select Case propertyName
			Case NameOf(Temperature)
				SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.TYELEMTEMP), NameOf(CSIMDIForm.SAP2000Form.TYELEMTEMP.V), SavedTemperature, _Temperature)
				Return True
		End Select

		Return False
	End Function


#End Region

End Class
End Namespace
