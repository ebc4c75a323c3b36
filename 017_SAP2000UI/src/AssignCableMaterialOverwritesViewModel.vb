' Backs the cable material overwrite dialog, where the user either keeps the material given by the
' section property or overwrites it with one picked from a list of live materials. The list is
' built from host data at construction and again on each materials-changed event, keeping the
' current pick when it still exists. On apply, the option and chosen name are saved to shared
' fields, the name is turned into a material index through a lookup callback, and the option as an
' integer plus that index go to the assignment callback. The Define Materials command opens the
' host's material form and is enabled only while Overwrite is chosen.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignCableMaterialOverwritesViewModel
	Inherits ViewModelBaseAssign

	''' <summary>
	''' Apply sends these values to the host through CInt, so renumbering them changes the
	''' assignment that is sent.
	''' </summary>
	Public Enum eMaterialOverwriteOption As Integer
		AsSpecifiedForSectionProperty = 0
		Overwrite = 1
	End Enum

	Public Sub New()
		MyBase.New(eViewAction.NotSpecified)
		DoNewActions()
	End Sub


	Public Sub New(ByVal viewAction As eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub

	Private Sub DoNewActions()
		' The list build that follows restores the saved material name when it still exists, so
		' only the option needs restoring here.
		_MaterialOverwriteOption = SavedMaterialOverwriteOption

		' Called with no desired name, so the saved name or else the first sorted item is
		' selected.
		UpdateMaterialNameList()

		CreateView(ViewEnum.AssignCableMaterialOverwrites)

		' After this, later material edits rebuild the list while passing the current selection so
		' it is kept when possible.
		AddHandler Events.MaterialsChanged, AddressOf MaterialsChanged
	End Sub


#Region "Common"

	Public Overrides ReadOnly Property TranslationKey() As String
		Get
			Return "AssignCableMaterialOverwrites"
		End Get
	End Property


	Public ReadOnly Property txtAssignCableMaterialOverwrites() As String
		Get
			Return GetTranslation("Assign Cable Material Overwrites")
		End Get
	End Property

	Public ReadOnly Property txtUseMaterialSpecifiedinSectionProperty As String
		Get
			Return GetTranslation("Use Material Specified in Section Property")
		End Get
	End Property

	Public ReadOnly Property txtOverwriteMaterial As String
		Get
			Return GetTranslation("Overwrite Material")
		End Get
	End Property

	Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.AssignCableMaterialOverwrites_htm
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.hs_Dlg_Bridge_Frame_Assigns_Material_Overwrites
		End Get
	End Property

#End Region

#Region "Properties"

	Private _MaterialOverwriteOption As eMaterialOverwriteOption
	Public Property MaterialOverwriteOption() As eMaterialOverwriteOption
		Get
			Return _MaterialOverwriteOption
		End Get
		Set
			_MaterialOverwriteOption = Value
			OnPropertyChanged(NameOf(MaterialOverwriteOption))
			' Both flags and the command read the option, so each must be re-raised here or the
			' view would show stale state.
			OnPropertyChanged(NameOf(OverwriteMaterialSelected))
			OnPropertyChanged(NameOf(OverwriteMaterialNotSelected))
			' The command copies the option when it is built, so a fresh one has to be fetched
			' through this property change for its enabled state to follow the option.
			DefineMaterialsCommand.RaiseCanExecuteChanged()
			OnPropertyChanged(NameOf(DefineMaterialsCommand))
		End Set
	End Property


	Private _MaterialNameList As New List(Of String)
	Public ReadOnly Property MaterialNameList() As List(Of String)
		Get
			' Returns a copy, so callers cannot alter the internal list.
			Dim list As New List(Of String)
			For i As Integer = 0 To _MaterialNameList.Count - 1
				list.Add(_MaterialNameList(i))
			Next
			Return list
		End Get
	End Property


	''' <summary>
	''' For each entry of the sorted name list, the 1-based position of that name in the full host
	''' material array, dead materials included.
	''' </summary>
	Private _MaterialIndexList() As Integer

	Private _SelectedMaterialName As String
	Public Property SelectedMaterialName() As String
		Get
			Return _SelectedMaterialName
		End Get
		Set
			_SelectedMaterialName = Value
		End Set
	End Property


	''' <summary>
	''' Shared so the next dialog opens with the last applied choices; until the first apply the
	''' name matches nothing, and list building falls back to the first item.
	''' </summary>
	Private Shared SavedMaterialOverwriteOption As eMaterialOverwriteOption = eMaterialOverwriteOption.AsSpecifiedForSectionProperty
	Private Shared SavedSelectedMaterialName As String = kEmptyString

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


	Public Class DefineMaterialsCommandDelegate
		Inherits ViewModelBase.DelegateCommand

		Private m_materialOverwriteOption As eMaterialOverwriteOption

		Public Sub New(ByVal action As Action, ByVal materialOverwriteOption As eMaterialOverwriteOption)
			MyBase.New(action)
			m_materialOverwriteOption = materialOverwriteOption
		End Sub

		''' <summary>
		''' Checks the option copied at construction, not the view model's current value.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			Return ModelIsUnlockedShared AndAlso m_materialOverwriteOption = eMaterialOverwriteOption.Overwrite
		End Function

	End Class


	Public ReadOnly Property DefineMaterialsCommand() As DefineMaterialsCommandDelegate
		Get
			Return New DefineMaterialsCommandDelegate(AddressOf DefineMaterials, _MaterialOverwriteOption)
		End Get
	End Property


	Public ReadOnly Property OverwriteMaterialSelected As Boolean
		Get
			Return (_MaterialOverwriteOption = eMaterialOverwriteOption.Overwrite)
		End Get
	End Property

	Public ReadOnly Property OverwriteMaterialNotSelected As Boolean
		Get
			Return (_MaterialOverwriteOption <> eMaterialOverwriteOption.Overwrite)
		End Get
	End Property


	Protected Overrides Sub UnitsWereChanged()
		'NOTE: No units affecting this view
	End Sub


	Protected Overrides Function NumberSelectedObjects() As Integer
		Return SAPData.NumberSelectedCableObjects
	End Function

	Private Sub DefineMaterials()
		CallBackDefinitions.ShowDefineMaterialsForm.Invoke()
	End Sub


	Private Sub MaterialsChanged()
		UpdateMaterialNameList(_SelectedMaterialName)
	End Sub


	Private Sub UpdateMaterialNameList(Optional ByVal desiredSelectedName As String = "")

		' Holds every material, dead or alive, in host array order so sorted names can be mapped
		' back to host positions.
		Dim baseList As New List(Of String)

		_MaterialNameList.Clear()

		' Refreshes the host's material count and array before the loop reads them.
		CallBackDefinitions.GetMaterials.Invoke(SAPData.NumberMaterials, SAPData.Material)
		For i As Integer = 1 To SAPData.NumberMaterials
			baseList.Add(SAPData.Material(i).Name)
			If SAPData.Material(i).alive Then
				_MaterialNameList.Add(SAPData.Material(i).Name)
			End If
		Next
		ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_MaterialNameList)

		'NOTE:  _MaterialIndexList always exists, even if only item after the last one,
		'       but it is only valid if _MaterialNameList contains at least one item
		If _MaterialNameList.Count > 0 Then
			ReDim _MaterialIndexList(_MaterialNameList.Count - 1)
			For i As Integer = 0 To _MaterialNameList.Count - 1
				' Example: materials A alive, B dead, C alive give baseList [A, B, C]; if sorting
				' leaves [A, C], the index list becomes [1, 3].
				_MaterialIndexList(i) = baseList.IndexOf(_MaterialNameList(i)) + 1	'NOTE:  one base
			Next i
		Else
			' With no live materials a one-element array is kept so the field is never Nothing,
			' though its entry means nothing.
			ReDim _MaterialIndexList(0)
		End If

        'NOTE: Guarantee that at least one item is selected
        If _MaterialNameList.Count > 0 Then
            Dim newSelectedMaterialName As String = kEmptyString
            ' Selection priority is the name passed in, then the last applied name, then the first
            ' sorted item; a name no longer in the list is passed over.
            If desiredSelectedName <> kEmptyString AndAlso _MaterialNameList.Contains(desiredSelectedName) Then
                newSelectedMaterialName = desiredSelectedName
            ElseIf SavedSelectedMaterialName <> kEmptyString AndAlso _MaterialNameList.Contains(SavedSelectedMaterialName) Then
                newSelectedMaterialName = SavedSelectedMaterialName
            End If

            If newSelectedMaterialName <> kEmptyString Then
                ' Use previously selected item
                _SelectedMaterialName = newSelectedMaterialName
            Else
                ' Use defined default item
                _SelectedMaterialName = _MaterialNameList(0)
            End If
        Else
            ' No live materials means no selection at all.
            _SelectedMaterialName = Nothing
        End If

        ' Raised after the rebuild so the bound selector sees the new list and selection together.
        OnPropertyChanged(NameOf(SelectedMaterialName))
        OnPropertyChanged(NameOf(MaterialNameList))

	End Sub


	Protected Overrides Sub SaveSharedData()
		SavedMaterialOverwriteOption = _MaterialOverwriteOption
		SavedSelectedMaterialName = _SelectedMaterialName
	End Sub


	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(NameOf(ApplyCommand))
	End Sub


	Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
		If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Exit Sub

		SaveSharedData()

		' The lookup uses the shared name just written, so the material sent is the one shown when
		' Apply ran.
		Dim savedIndex As Integer = CallBackDefinitions.GetIndex.Invoke(NameOf(SAPData.Material), SAPData.NumberMaterials, SavedSelectedMaterialName)

		CallBackDefinitions.AssignCableMaterialOverwrite.Invoke(CInt(SavedMaterialOverwriteOption), savedIndex)

	End Sub
#End Region
End Class
End Namespace
