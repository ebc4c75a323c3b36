' Drives a dialog that assigns rotate loads, given as an angular velocity, to the selected area
' objects under one load pattern, either replacing or deleting them. Shared fields keep the last
' angular velocity, pattern name and apply option across dialog instances; the constructors seed
' the instance from them, build the pattern list, create the view and subscribe to pattern
' changes. Apply validates the view, copies the instance state into the shared fields, then reads
' those shared fields to resolve the pattern name to an index and call the assign callback.
' SaveSharedData must therefore run before the callbacks, or stale values would be sent.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports System.Linq.Expressions
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsAreaRotateViewModel
	Inherits ViewModelBaseAssign

	''' <summary>
	''' ResetFormToDefaultValues, SaveSharedData and Apply all read this through .Value, so it must
	''' be non-null before any of them runs.
	''' </summary>
	Protected _AngularVelocity As ViewModelBase.cValueDouble
	Protected _LoadPatternNameList As New List(Of String)
	''' <summary>
	''' Parallel to _LoadPatternNameList: each entry is the 1-based position in LoadPattern of the
	''' name at the same position in the sorted list.
	''' </summary>
	Protected _LoadPatternIndexList() As Integer

	Protected _SelectedLoadPatternName As String
	Protected _ApplyOption As eApplyOption

#Region "  Saved data  "
	''' <summary>
	''' Shared, so the values outlive a single dialog and seed the next one. They are written only
	''' by SaveSharedData and SetSelectedName.
	''' </summary>
	Private Shared SavedAngularVelocity As Double = 0.0
	Private Shared SavedSelectedLoadPatternName As String = ""
	Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region


#Region "  Constructors  "
	Public Sub New()
		MyBase.New()
		DoNewActions()
	End Sub

	Public Sub New(ByVal viewAction As eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub

	''' <summary>
	''' The saved fields are copied first so that UpdateLoadPatternNameList can reselect the saved
	''' pattern when it is still alive.
	''' </summary>
	Private Sub DoNewActions()
		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_ApplyOption = SavedApplyOption

		Me.UpdateLoadPatternNameList(_SelectedLoadPatternName)

		MyBase.CreateView(ViewEnum.AssignLoadsAreaRotate, Nothing)

		' Rebuilds the list whenever patterns change, keeping the current selection if that name
		' survives.
		AddHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged
	End Sub

#End Region

	<UnitType(CType(63, cDisplayUnit.eType))>
	<MultiValueConverter(GetType(TextBoxUnitConverter))>
	<Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
	Public Property AngularVelocity() As ViewModelBase.cValueDouble
		Get
			Return Me._AngularVelocity
		End Get
		Set(value As ViewModelBase.cValueDouble)
			Me._AngularVelocity = value
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.AngularVelocity))
		End Set
	End Property  'AngularVelocity


	''' <summary>
	''' Returns a fresh copy on each read, so bound controls cannot change the internal list. Each
	''' notification for this property therefore hands out a new instance.
	''' </summary>
	Public ReadOnly Property LoadPatternNameList() As List(Of String)
		Get
			Dim LocalList As New List(Of String)

			For i As Integer = 0 To _LoadPatternNameList.Count - 1
				LocalList.Add(_LoadPatternNameList(i))
			Next i

			Return LocalList
		End Get
	End Property

	''' <summary>
	''' The setter raises no change notification. SetSelectedName and UpdateLoadPatternNameList
	''' raise it themselves.
	''' </summary>
	Public Property SelectedLoadPatternName() As String
		Get
			Return Me._SelectedLoadPatternName
		End Get
		Set(value As String)
			Me._SelectedLoadPatternName = value
		End Set
	End Property

	Public Property ApplyOption() As eApplyOption
		Get
			Return Me._ApplyOption
		End Get
		Set(value As eApplyOption)
			' Both Delete flags are derived from this value, so they are notified together with
			' it.
			Me._ApplyOption = value
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.ApplyOption))
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.DeleteOptionSelected))
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.DeleteOptionNotSelected))
		End Set
	End Property

#Region "  Commands  "
	Public Class AssignCommandDelegate
		Inherits DelegateCommand
		Public Sub New(action As Action)
			MyBase.New(action)
		End Sub

		Public Overrides Function CanExecute(parameter As Object) As Boolean
			' Apply is enabled only while the model is unlocked and at least one area object is
			' selected.
			Return (ModelIsUnlockedShared) AndAlso (NumberSelectedAreaObjects > 0)
		End Function

	End Class

	Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
		Get
			' A new command object is built on every read. For this reason UpdateApply also
			' re-notifies the property, so bindings pick up a fresh instance.
			Return New AssignCommandDelegate(AddressOf Me.Apply)
		End Get
	End Property

	Public ReadOnly Property ResetFormToDefaultValuesCommand() As ViewModelBase.DelegateCommand
		Get
			Return New ViewModelBase.DelegateCommand(AddressOf Me.ResetFormToDefaultValues)
		End Get
	End Property
#End Region

	Public ReadOnly Property DeleteOptionSelected() As Boolean
		Get
			Return Me.ApplyOption = eApplyOption.Delete
		End Get
	End Property

	Public ReadOnly Property DeleteOptionNotSelected() As Boolean
		Get
			Return Not (Me.ApplyOption = eApplyOption.Delete)
		End Get
	End Property

	Public Overrides ReadOnly Property TranslationKey As String
		Get
			Return "AssignAreaRotateLoads"
		End Get
	End Property
	Public ReadOnly Property txtAssignAreaRotateLoads As String
		Get
			Return GetTranslation("Assign Area Rotate Loads")
		End Get
	End Property

	Public ReadOnly Property txtLoadValue As String
		Get
			Return GetTranslation("Load Value")
		End Get
	End Property

	Public ReadOnly Property txtAngularVelocity As String
		Get
			Return GetTranslation("Angular Velocity")
		End Get
	End Property

	Public ReadOnly Property txtReplacesarearotateloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces area rotate loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public ReadOnly Property txtDeletesarearotateloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes area rotate loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.Area_Loads_Rotate_Asolid_
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.Area_Loads_Rotate_Asolid_
		End Get
	End Property

	''' <summary>
	''' The override keeps the angular velocity display in step after a unit change.
	''' </summary>
	Protected Overrides Sub UnitsWereChanged()
		MyBase.OnPropertyChanged(AngularVelocity)
	End Sub

	Protected Overrides Function NumberSelectedObjects() As Integer
		Return NumberSelectedAreaObjects
	End Function

	''' <summary>
	''' The first pattern matching "Dead" without regard to case is selected; if there is none, the
	''' current selection stays. Backing fields are set directly, so each notification is raised by
	''' hand. The shared saved values are not touched.
	''' </summary>
	Protected Sub ResetFormToDefaultValues()
		For i As Integer = 0 To _LoadPatternNameList.Count - 1
			If StrCompX(_LoadPatternNameList(i), "Dead", CompareMethod.Text) = 0 Then
				_SelectedLoadPatternName = _LoadPatternNameList(i)
				Exit For
			End If
		Next

		_AngularVelocity.Value = 0.0
		_ApplyOption = eApplyOption.Replace

		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.SelectedLoadPatternName))
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.AngularVelocity))
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.ApplyOption))
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.DeleteOptionNotSelected))
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.DeleteOptionSelected))
	End Sub

	Protected Sub LoadPatternsChanged()
		UpdateLoadPatternNameList(Me._SelectedLoadPatternName)
	End Sub

	Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
		Dim LocalList As New List(Of String)

		_LoadPatternNameList.Clear()

		' Fills NumberLoadPatterns and the 1-based LoadPattern array.
		CallBackDefinitions.GetLoadPatterns.Invoke(NumberLoadPatterns, LoadPattern)

		For i As Integer = 1 To NumberLoadPatterns
			' LocalList keeps every pattern, including ones that are not alive, so a name's
			' position + 1 matches its LoadPattern index. For example, with 1 "DEAD" alive, 2
			' "OLD" not alive and 3 "LIVE" alive, a sorted list of ["DEAD","LIVE"] yields an index
			' list of [1,3].
			LocalList.Add(LoadPattern(i).Name) 'just to match up the integer index (below)
			If LoadPattern(i).alive Then
				_LoadPatternNameList.Add(LoadPattern(i).Name)
			End If
		Next i

		fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

		If _LoadPatternNameList.Count > 0 Then
			ReDim _LoadPatternIndexList(_LoadPatternNameList.Count - 1)

			For i As Integer = 0 To _LoadPatternNameList.Count - 1
				_LoadPatternIndexList(i) = LocalList.IndexOf(_LoadPatternNameList(i)) + 1
			Next i
		Else
			' An empty name list still leaves a one-element index array holding 0.
			ReDim _LoadPatternIndexList(0)
		End If
		If _LoadPatternNameList.Count > 0 Then
			Dim itemToSelect As String = ""

			' Selection priority is the requested name, then the shared saved name, then the first
			' sorted entry. The selection becomes Nothing when no pattern is alive.
			If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
				itemToSelect = desiredSelectedName
			ElseIf SavedSelectedLoadPatternName <> "" AndAlso _LoadPatternNameList.Contains(SavedSelectedLoadPatternName) Then
				itemToSelect = SavedSelectedLoadPatternName
			End If

			If itemToSelect <> "" Then
				_SelectedLoadPatternName = itemToSelect
			Else
				_SelectedLoadPatternName = _LoadPatternNameList(0)
			End If
		Else
			_SelectedLoadPatternName = Nothing
		End If

		'NOTE: list could still be zero size
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.SelectedLoadPatternName))
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.LoadPatternNameList))
	End Sub


	''' <summary>
	''' Apply reads the values back from these shared fields, so this call defines what gets
	''' assigned.
	''' </summary>
	Protected Overrides Sub SaveSharedData()
		SavedAngularVelocity = Me._AngularVelocity.Value
		SavedSelectedLoadPatternName = _SelectedLoadPatternName
		SavedApplyOption = _ApplyOption
	End Sub

	''' <summary>
	''' Updates the saved name as well, so Apply and the next dialog both use it.
	''' </summary>
	Public Sub SetSelectedName(ByVal inValue As String)
		SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.SelectedLoadPatternName))
	End Sub

	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.ApplyCommand))
	End Sub

	Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
		Dim Index As Integer

		' With no view attached, validation is skipped and the assignment still runs.
		If _View Is Nothing OrElse ValidateView(_View) Then
			Me.SaveSharedData()

			' Resolves the saved name to a pattern index by searching among NumberLoadPatterns
			' entries.
			Index = CallBackDefinitions.GetIndex.Invoke("LoadPattern", NumberLoadPatterns, SavedSelectedLoadPatternName)

			CallBackDefinitions.AssignLoadsAreaRotate.Invoke(Index, SavedAngularVelocity, SavedApplyOption)
		End If
	End Sub

	''' <summary>
	''' Returns True only for a non-null box bound to AngularVelocity, which is set up with the
	''' shared saved value as its source. Every other case returns False.
	''' </summary>
	Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
		Dim ViewModelType As Type = GetType(AssignLoadsAreaRotateViewModel)
		Dim IsOneOfMine = True 'preset to true and set to false in Case Else item below
		Dim localStr As String

		If oneTextBox Is Nothing Then
			IsOneOfMine = False
		Else
			Select Case propertyName
				Case "AngularVelocity"
					localStr = cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsAreaRotateViewModel) obj.AngularVelocity)

					MyBase.SetTextBoxDouble(oneTextBox, propertyName, ViewModelType, localStr, SavedAngularVelocity, _AngularVelocity)

				Case Else
					IsOneOfMine = False
			End Select
		End If

		Return IsOneOfMine
	End Function

End Class
End Namespace
