' Drives a dialog that picks one kind of miscellaneous joint assignment (restraints, constraints,
' springs, masses, patterns and so on) and, on Apply, passes that kind with an optional name and
' coordinate-system code to DisplayMiscellaneousAssignsJoints. Construction restores the last
' applied choices from shared fields, builds the view, subscribes to model change events and fills
' the name lists from the SAPData arrays. Each assigns-changed handler re-queries whether its
' assignment exists and falls back to LocalAxes when the chosen kind has nothing to show. Apply
' and OK are enabled from a joint-objects flag refreshed on every view activation, and
' SaveSharedData carries the choices to the next instance.
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
	Public Class DisplayMiscAssignsJointObjectsViewModel
		Inherits ViewModelBaseDisplay

		Public Sub New()
			MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
			Call DoNewActions()
		End Sub

		Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
			MyBase.New(viewAction)
			Call DoNewActions()
		End Sub

		''' <summary>
		''' Order matters: the texts must exist before the coordinate-system list is built, and the
		''' assignment type and selections are restored before any refresh so they act as the
		''' desired values that the list and reset logic test against.
		''' </summary>
		Private Sub DoNewActions()
			' _LocalText is added as an entry of the coordinate-system list and compared again in
			' Apply, so it has to be set before CoordSystemsChanged runs below.
			_LocalText = GetTranslation("Joint Local")
			_CurrentText = GetTranslation("Current Display System")

			' The Saved* fields are shared across instances, so a reopened dialog starts from the
			' last applied choices; the names only survive if the refreshes below still find them
			' listed.
			_AssignmentType = SavedAssignmentType
			_SelectedConstraintName = SavedSelectedConstraintName
			_SelectedCSysName = SavedSelectedCSysName
			_SelectedPointObjectName = SavedSelectedPointObjectName
			_SelectedJointPatternName = SavedSelectedJointPatternName

			' The view is created before the Activated handler is attached, since that handler is
			' only hooked when View is not Nothing.
			Me.CreateView(ViewEnum.DisplayMiscAssignsJointObjects, Nothing)

			AddHandler Events.JointRestraintAssignsChanged, AddressOf JointRestraintAssignsChanged
			AddHandler Events.JointConstraintAssignsChanged, AddressOf JointConstraintAssignsChanged
			AddHandler Events.JointSpringAssignsChanged, AddressOf JointSpringAssignsChanged
			AddHandler Events.JointMassAssignsChanged, AddressOf JointMassAssignsChanged
			AddHandler Events.JointPanelZoneAssignsChanged, AddressOf JointPanelZoneAssignsChanged
			AddHandler Events.JointPatternAssignsChanged, AddressOf JointPatternAssignsChanged
			AddHandler Events.JointVehRespCompAssignsChanged, AddressOf JointVehRespCompAssignsChanged
			AddHandler Events.JointConstraintsChanged, AddressOf JointConstraintsChanged
			AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
			AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

			' Lists are filled first; each keeps its restored selection when the name is still
			' present and otherwise takes the first sorted entry.
			Call JointConstraintsChanged()
			Call CoordSystemsChanged()
			Call JointPatternsChanged()

			' Any of these checks can change _AssignmentType: a restored kind of Masses with no
			' mass assigns in the model becomes LocalAxes here.
			Call JointRestraintAssignsChanged()
			Call JointConstraintAssignsChanged()
			Call JointSpringAssignsChanged()
			Call JointMassAssignsChanged()
			Call JointPanelZoneAssignsChanged()
			Call JointPatternAssignsChanged()
			Call JointVehRespCompAssignsChanged()

			If Me.View IsNot Nothing Then AddHandler Me.View.Activated, New System.EventHandler(AddressOf FormActivated)
			' Called directly once so JointObjectsExist and the command states are set without
			' waiting for the first activation.
			Call FormActivated(Nothing, Nothing)
		End Sub

#Region "EventHandlers"

		''' <summary>
		''' Runs on every activation of the view, re-reading the model so the existence flags, the
		''' fallback of the assignment type and the joint list match its current state.
		''' </summary>
		Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)
			Dim bExists As Boolean
			bExists = GetPointObjectsExist()
			_JointObjectsExist = bExists
			' JointObjectsExist has no setter, so its change is announced here by hand.
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointObjectsExist))

			Call JointRestraintAssignsChanged()
			Call JointConstraintAssignsChanged()
			Call JointSpringAssignsChanged()
			Call JointMassAssignsChanged()
			Call JointPanelZoneAssignsChanged()
			Call JointPatternAssignsChanged()
			Call JointVehRespCompAssignsChanged()

			' The current name is passed, so for Spring Matrix the selected joint is kept while it
			' is still listed.
			UpdatePointObjectNameList(_SelectedPointObjectName)

			' The ApplyCommand getter builds a new delegate that captures _JointObjectsExist at
			' that moment; raising the property change makes bindings fetch a fresh command
			' carrying the new flag, while RaiseCanExecuteChanged on an old instance would keep
			' returning its old value.
			ApplyCommand.RaiseCanExecuteChanged()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ApplyCommand))
			OKCommand.RaiseCanExecuteChanged()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.OKCommand))
		End Sub

#End Region '#Region "EventHandlers"


#Region "Protected Functionality Override"

		''' <summary>
		''' Runs only when there is no view or the view validates. SaveSharedData comes first
		''' because everything below reads the Saved* fields rather than the instance fields.
		''' </summary>
		Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
			If _View Is Nothing OrElse ValidateView(_View) Then
				' update shared properties
				Call SaveSharedData()

				' For kinds with no extra input, the call gets an empty name and a
				' coordinate-system code of 0.
				Dim elmName As String = ""
				Dim csys As Integer = 0

				Select Case _AssignmentType
					Case eAssignmentType.Constraints
						elmName = SavedSelectedConstraintName
					Case eAssignmentType.SpringMatrix
						elmName = SavedSelectedPointObjectName
						' Code mapping: -1 for the joint-local entry, -2 for the
						' current-display-system text, otherwise the 1-based index in
						' SAPData.CoordSystem. If the name matches CoordSystem(3), csys is 3; with
						' no match it stays 0.
						If SavedSelectedCSysName = _LocalText Then
							csys = -1
						ElseIf SavedSelectedCSysName = _CurrentText Then
							csys = -2
						Else
							' The arrays are reloaded because the index has to match SAPData, not
							' the position in the sorted name list.
							Call GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
							For i As Integer = 1 To SAPData.NumberCoordSystems
								If StrCompX(SAPData.CoordSystem(i).csname, SavedSelectedCSysName) Then
									csys = i
									Exit For
								End If
							Next i
						End If
					Case eAssignmentType.JointPatterns
						elmName = SavedSelectedJointPatternName
				End Select

				' SavedAssignmentType equals _AssignmentType here, since SaveSharedData has just
				' copied it.
				DisplayMiscellaneousAssignsJoints(SavedAssignmentType, elmName, csys)
			End If
		End Sub

		''' <summary>
		''' Copies the current choices into the shared fields, which outlive this instance and seed
		''' the next one in DoNewActions.
		''' </summary>
		Protected Overrides Sub SaveSharedData()
			SavedAssignmentType = _AssignmentType
			SavedSelectedConstraintName = _SelectedConstraintName
			SavedSelectedCSysName = _SelectedCSysName
			SavedSelectedPointObjectName = _SelectedPointObjectName
			SavedSelectedJointPatternName = _SelectedJointPatternName
		End Sub

		''' <summary>
		''' Empty: no value held by this view model depends on units.
		''' </summary>
		Protected Overrides Sub UnitsWereChanged()
		End Sub

		''' <summary>
		''' Same refresh pattern as FormActivated, so bindings pick up a new command instance.
		''' </summary>
		Protected Overrides Sub UpdateApply()
			ApplyCommand.RaiseCanExecuteChanged()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ApplyCommand))
		End Sub

#End Region '#Region "Protected Functionality Override"


#Region "Shared Data"

		''' <summary>
		''' Shared by all instances; the LocalAxes default matches the fallback in
		''' ResetToDefaultAssignmentType, and empty names make the list refreshes select their first
		''' entry.
		''' </summary>
		Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.LocalAxes
		Private Shared SavedSelectedConstraintName As String = ""
		Private Shared SavedSelectedCSysName As String = ""
		Private Shared SavedSelectedPointObjectName As String = ""
		Private Shared SavedSelectedJointPatternName As String = ""

#End Region '#Region "Shared Data"

#Region "AssignmentType"
		''' <summary>
		''' Description attribute for the eAssignmentType members; MyType reports this view model as
		''' the owning type to the base class.
		''' </summary>
		Public Class cDescriptionAttribute
			Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

			Public Sub New(ByVal Description As String)
				MyBase.New(Description)
			End Sub

			Protected Overrides ReadOnly Property MyType As System.Type
				Get
					Return GetType(DisplayMiscAssignsJointObjectsViewModel)
				End Get
			End Property
		End Class

		''' <summary>
		''' Explicit values 1 to 11; LocalAxes (4) is both the initial shared value and the fallback
		''' when a chosen kind has nothing to display.
		''' </summary>
		Public Enum eAssignmentType As Integer
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Labels")> Labels = 1
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Restraints")> Restraints = 2
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Constraints")> Constraints = 3
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("LocalAxes")> LocalAxes = 4
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Spring Diagram In Joint Local Coord System")> SpringDiagramInJointLocalCoordSystem = 5
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Spring Matrix")> SpringMatrix = 6
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Masses")> Masses = 7
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Panel Zones")> PanelZones = 8
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Joint Patterns")> JointPatterns = 9
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites = 10
			<DisplayMiscAssignsJointObjectsViewModel.cDescriptionAttribute("Point Object Merge Numbers")> PointObjectMergeNumbers = 11
		End Enum

		Private _AssignmentType As eAssignmentType
		Public Property AssignmentType() As eAssignmentType
			Get
				Return _AssignmentType
			End Get
			Set(ByVal value As eAssignmentType)
				' The setter notifies all six derived selection flags alongside the type itself,
				' so every dependent control updates together.
				_AssignmentType = value
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.AssignmentType))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ContraintsSelected))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ContraintsSelectedNot))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SpringMatrixSelected))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SpringMatrixSelectedNot))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternsSelected))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternsSelectedNot))

				' Rebuilds the joint list for the new kind; it is filled only for SpringMatrix,
				' and the current joint is kept if it is still listed.
				UpdatePointObjectNameList(_SelectedPointObjectName)
			End Set
		End Property

#End Region ' #Region "AssignmentType"

#Region "DialogState"

		' Object exists functionality
		Private _JointObjectsExist As Boolean
		''' <summary>
		''' Set only in FormActivated; it is the value captured by the Apply and OK commands.
		''' </summary>
		Public ReadOnly Property JointObjectsExist() As Boolean
			Get
				Return _JointObjectsExist
			End Get
		End Property
		''' <summary>
		''' Each of these flags is written only by its matching assigns-changed handler, which also
		''' raises its property change.
		''' </summary>
		Private _RestraintAssignsExist As Boolean
		Public ReadOnly Property RestraintAssignsExist() As Boolean
			Get
				Return _RestraintAssignsExist
			End Get
		End Property
		Private _ConstraintAssignsExist As Boolean
		Public ReadOnly Property ConstraintAssignsExist() As Boolean
			Get
				Return _ConstraintAssignsExist
			End Get
		End Property
		Private _SpringAssignsExist As Boolean
		Public ReadOnly Property SpringAssignsExist() As Boolean
			Get
				Return _SpringAssignsExist
			End Get
		End Property
		Private _MassAssignsExist As Boolean
		Public ReadOnly Property MassAssignsExist() As Boolean
			Get
				Return _MassAssignsExist
			End Get
		End Property
		Private _PanelZoneAssignsExist As Boolean
		Public ReadOnly Property PanelZoneAssignsExist() As Boolean
			Get
				Return _PanelZoneAssignsExist
			End Get
		End Property
		Private _JointPatternAssignsExist As Boolean
		Public ReadOnly Property JointPatternAssignsExist() As Boolean
			Get
				Return _JointPatternAssignsExist
			End Get
		End Property
		Private _VehRespCompAssignsExist As Boolean
		Public ReadOnly Property VehRespCompAssignsExist() As Boolean
			Get
				Return _VehRespCompAssignsExist
			End Get
		End Property

#End Region '#Region "DialogState"

#Region "SelectedEntities"

		' SelectedEntities functionality
		Private _ConstraintNameList As New List(Of String)
		''' <summary>
		''' Each read returns a new copy, so callers cannot change the backing list and get a new
		''' reference every time the property is read.
		''' </summary>
		Public ReadOnly Property ConstraintNameList() As List(Of String)
			Get
				Dim nameList As New List(Of String)
				For i As Integer = 0 To (_ConstraintNameList.Count - 1)
					nameList.Add(_ConstraintNameList(i))
				Next
				Return nameList
			End Get
		End Property
		''' <summary>
		''' The selection setters raise no notification; the Update*List methods raise it when they
		''' change a selection.
		''' </summary>
		Private _SelectedConstraintName As String
		Public Property SelectedConstraintName() As String
			Get
				Return _SelectedConstraintName
			End Get
			Set(ByVal value As String)
				_SelectedConstraintName = value
			End Set
		End Property
		Private _CSysNameList As New List(Of String)
		Public ReadOnly Property CSysNameList() As List(Of String)
			Get
				Dim nameList As New List(Of String)
				For i As Integer = 0 To (_CSysNameList.Count - 1)
					nameList.Add(_CSysNameList(i))
				Next
				Return nameList
			End Get
		End Property
		Private _SelectedCSysName As String
		Public Property SelectedCSysName() As String
			Get
				Return _SelectedCSysName
			End Get
			Set(ByVal value As String)
				_SelectedCSysName = value
			End Set
		End Property
		Private _PointObjectNameList As New List(Of String)
		Public ReadOnly Property PointObjectNameList() As List(Of String)
			Get
				Dim nameList As New List(Of String)
				For i As Integer = 0 To (_PointObjectNameList.Count - 1)
					nameList.Add(_PointObjectNameList(i))
				Next
				Return nameList
			End Get
		End Property
		Private _SelectedPointObjectName As String
		Public Property SelectedPointObjectName() As String
			Get
				Return _SelectedPointObjectName
			End Get
			Set(ByVal value As String)
				_SelectedPointObjectName = value
			End Set
		End Property
		Private _JointPatternNameList As New List(Of String)
		Public ReadOnly Property JointPatternNameList() As List(Of String)
			Get
				Dim nameList As New List(Of String)
				For i As Integer = 0 To (_JointPatternNameList.Count - 1)
					nameList.Add(_JointPatternNameList(i))
				Next
				Return nameList
			End Get
		End Property
		Private _SelectedJointPatternName As String
		Public Property SelectedJointPatternName() As String
			Get
				Return _SelectedJointPatternName
			End Get
			Set(ByVal value As String)
				_SelectedJointPatternName = value
			End Set
		End Property

		''' <summary>
		''' _LocalText is both a list entry and an Apply comparison value; _CurrentText is only
		''' compared in Apply.
		''' </summary>
		Private _LocalText As String
		Private _CurrentText As String

#End Region '#Region "SelectedEntities"

#Region "Commands"

		''' <summary>
		''' Each flag has a negated twin so bindings get both polarities; all six are notified
		''' together by the AssignmentType setter and by ResetToDefaultAssignmentType.
		''' </summary>
		Public ReadOnly Property ContraintsSelected() As Boolean
			Get
				Return (_AssignmentType = eAssignmentType.Constraints)
			End Get
		End Property
		Public ReadOnly Property ContraintsSelectedNot() As Boolean
			Get
				Return Not (_AssignmentType = eAssignmentType.Constraints)
			End Get
		End Property
		Public ReadOnly Property SpringMatrixSelected() As Boolean
			Get
				Return (_AssignmentType = eAssignmentType.SpringMatrix)
			End Get
		End Property
		Public ReadOnly Property SpringMatrixSelectedNot() As Boolean
			Get
				Return Not (_AssignmentType = eAssignmentType.SpringMatrix)
			End Get
		End Property
		Public ReadOnly Property JointPatternsSelected() As Boolean
			Get
				Return (_AssignmentType = eAssignmentType.JointPatterns)
			End Get
		End Property
		Public ReadOnly Property JointPatternsSelectedNot() As Boolean
			Get
				Return Not (_AssignmentType = eAssignmentType.JointPatterns)
			End Get
		End Property

#Region "ApplyCommand"
		''' <summary>
		''' CanExecute returns a value fixed at construction, so a state change has to be shown by
		''' creating a new instance.
		''' </summary>
		Public Class ApplyCommandDelegate
			Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

			Private _objectExists As Boolean
			Public Sub New(action As Action, objectExists As Boolean)
				MyBase.New(action)
				_objectExists = objectExists
			End Sub

			Public Overrides Function CanExecute(parameter As Object) As Boolean
				Return _objectExists
			End Function
		End Class
		Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
			Get
				' Every read builds a new command bound to Apply(False) with the current
				' joint-objects flag.
				Return New ApplyCommandDelegate(New Action(
									  Sub()
										  Call Apply(False)
									  End Sub
									  ), _JointObjectsExist
				)
			End Get
		End Property

		Public Class OKCommandDelegate
			Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

			Private _objectExists As Boolean
			Public Sub New(action As Action, objectExists As Boolean)
				MyBase.New(action)
				_objectExists = objectExists
			End Sub

			Public Overrides Function CanExecute(parameter As Object) As Boolean
				Return _objectExists
			End Function
		End Class
		Public ReadOnly Property OKCommand() As OKCommandDelegate
			Get
				' Same pattern as ApplyCommand, with OK as the action.
				Return New OKCommandDelegate(New Action(AddressOf OK), _JointObjectsExist)
			End Get
		End Property

#End Region ' #Region "ApplyCommand"

#End Region '#Region "Commands"

#Region "Private Event Handlers"

		''' <summary>
		''' Pattern shared by the handlers below: re-query existence, notify, and fall back to
		''' LocalAxes only when the current kind is the one that lost its data.
		''' </summary>
		Private Sub JointRestraintAssignsChanged()
			_RestraintAssignsExist = GetJointRestraintAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.RestraintAssignsExist))
			If _RestraintAssignsExist = False AndAlso _AssignmentType = eAssignmentType.Restraints Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointConstraintAssignsChanged()
			_ConstraintAssignsExist = GetJointConstraintAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ConstraintAssignsExist))
			If _ConstraintAssignsExist = False AndAlso _AssignmentType = eAssignmentType.Constraints Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointSpringAssignsChanged()
			_SpringAssignsExist = GetJointSpringAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SpringAssignsExist))
			' Both spring-based kinds depend on the same existence flag, so either one is reset
			' when no spring assigns remain.
			If _SpringAssignsExist = False Then
				If _AssignmentType = eAssignmentType.SpringDiagramInJointLocalCoordSystem Then Call ResetToDefaultAssignmentType()
				If _AssignmentType = eAssignmentType.SpringMatrix Then Call ResetToDefaultAssignmentType()
			End If
		End Sub

		Private Sub JointMassAssignsChanged()
			_MassAssignsExist = GetJointMassAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.MassAssignsExist))
			If _MassAssignsExist = False AndAlso _AssignmentType = eAssignmentType.Masses Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointPanelZoneAssignsChanged()
			_PanelZoneAssignsExist = GetJointPanelZoneAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.PanelZoneAssignsExist))
			If _PanelZoneAssignsExist = False AndAlso _AssignmentType = eAssignmentType.PanelZones Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointPatternAssignsChanged()
			_JointPatternAssignsExist = GetJointPatternAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternAssignsExist))
			If _JointPatternAssignsExist = False AndAlso _AssignmentType = eAssignmentType.JointPatterns Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointVehRespCompAssignsChanged()
			_VehRespCompAssignsExist = GetJointVehRespCompAssignsExist()
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.VehRespCompAssignsExist))
			If _VehRespCompAssignsExist = False AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then Call ResetToDefaultAssignmentType()
		End Sub

		Private Sub JointConstraintsChanged()
			Call UpdateConstraintNameList(_SelectedConstraintName)
		End Sub

		Private Sub JointSpringsChanged()
			Call UpdatePointObjectNameList(_SelectedPointObjectName)
		End Sub

		Private Sub CoordSystemsChanged()
			Call UpdateCSysNameList(_SelectedCSysName)
		End Sub

		Private Sub JointPatternsChanged()
			Call UpdateJointPatternNameList(_SelectedJointPatternName)
		End Sub

		''' <summary>
		''' Rebuilds from the 1-based SAPData arrays, keeping only alive entries, then sorts. For a
		''' sorted list {A, B}, a desired "B" stays selected, a desired "C" gives "A", and an empty
		''' list gives Nothing.
		''' </summary>
		Private Sub UpdateConstraintNameList(Optional ByVal desiredSelectedName As String = "")
			_ConstraintNameList.Clear()
			Call GetConstraints(SAPData.NumberConstraints, SAPData.Constraint)
			For n As Integer = 1 To SAPData.NumberConstraints
				If SAPData.Constraint(n).alive Then
					_ConstraintNameList.Add(SAPData.Constraint(n).name)
				End If
			Next
			fFormBaseZero.SortListBoxLabels(_ConstraintNameList)
			If _ConstraintNameList.Count > 0 Then
				If desiredSelectedName <> "" AndAlso _ConstraintNameList.Contains(desiredSelectedName) Then
					_SelectedConstraintName = desiredSelectedName
				Else
					_SelectedConstraintName = _ConstraintNameList(0)
				End If
			Else
				_SelectedConstraintName = Nothing
			End If

			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SelectedConstraintName))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ConstraintNameList))

			' Ends by re-checking constraint assigns, so a list refresh can also reset the
			' assignment type.
			Call JointConstraintAssignsChanged()
		End Sub

		Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedName As String = "")
			_CSysNameList.Clear()
			Call GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
			' The joint-local entry is added before sorting, so it is ordered with the others
			' rather than kept first. It also means the list is never empty and the Nothing branch
			' below is not reached.
			_CSysNameList.Add(_LocalText)
			For n As Integer = 1 To SAPData.NumberCoordSystems
				If SAPData.CoordSystem(n).alive Then
					_CSysNameList.Add(SAPData.CoordSystem(n).csname)
				End If
			Next
			fFormBaseZero.SortListBoxLabels(_CSysNameList)
			If _CSysNameList.Count > 0 Then
				If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
					_SelectedCSysName = desiredSelectedName
				Else
					_SelectedCSysName = _CSysNameList(0)
				End If
			Else
				_SelectedCSysName = Nothing
			End If

			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SelectedCSysName))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.CSysNameList))
		End Sub

		''' <summary>
		''' The list is cleared for every kind, but it is filled and notified only for SpringMatrix.
		''' </summary>
		Private Sub UpdatePointObjectNameList(Optional ByVal desiredSelectedName As String = "")
			_PointObjectNameList.Clear()
			If (_AssignmentType = eAssignmentType.SpringMatrix) Then
				Dim n, patt As Integer
				Call GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
				Call GetSprings(SAPData.NumberSprings, SAPData.Spring)
				For n = 1 To SAPData.NumberSprings
					' jn is used as a 1-based point-object index; the bounds and alive checks skip
					' dead springs and dead or out-of-range joints.
					patt = SAPData.Spring(n).jn
					If SAPData.Spring(n).alive AndAlso patt > 0 AndAlso patt <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(patt).alive Then
						' A joint can carry several springs, so names are deduplicated: springs on
						' joints 3, 3 and 7 give two entries.
						If _PointObjectNameList.Contains(SAPData.PointObjects(patt).Name) = False Then
							_PointObjectNameList.Add(SAPData.PointObjects(patt).Name)
						End If
					End If
				Next n

				fFormBaseZero.SortListBoxLabels(_PointObjectNameList)
				If _PointObjectNameList.Count > 0 Then
					If desiredSelectedName <> "" AndAlso _PointObjectNameList.Contains(desiredSelectedName) Then
						_SelectedPointObjectName = desiredSelectedName
					Else
						_SelectedPointObjectName = _PointObjectNameList(0)
					End If
				Else
					_SelectedPointObjectName = Nothing
				End If

				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SelectedPointObjectName))
				OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.PointObjectNameList))
			End If
		End Sub

		''' <summary>
		''' Same rebuild and selection rule as the constraint list, ending with a re-check of
		''' pattern assigns.
		''' </summary>
		Private Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")
			_JointPatternNameList.Clear()
			Call GetJointPatterns(SAPData.NumberPatterns, SAPData.Pattern)
			For n As Integer = 1 To SAPData.NumberPatterns
				If SAPData.Pattern(n).alive Then
					_JointPatternNameList.Add(SAPData.Pattern(n).name)
				End If
			Next
			fFormBaseZero.SortListBoxLabels(_JointPatternNameList)
			If _JointPatternNameList.Count > 0 Then
				If desiredSelectedName <> "" AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
					_SelectedJointPatternName = desiredSelectedName
				Else
					_SelectedJointPatternName = _JointPatternNameList(0)
				End If
			Else
				_SelectedJointPatternName = Nothing
			End If

			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SelectedJointPatternName))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternNameList))

			Call JointPatternAssignsChanged()
		End Sub

#End Region '#Region "Private Event Handlers"

#Region "Private Function"
		''' <summary>
		''' Writes the field directly instead of going through the setter, so the joint list is not
		''' rebuilt; it raises the same seven notifications as the setter.
		''' </summary>
		Private Sub ResetToDefaultAssignmentType()
			_AssignmentType = eAssignmentType.LocalAxes
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.AssignmentType))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ContraintsSelected))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.ContraintsSelectedNot))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SpringMatrixSelected))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.SpringMatrixSelectedNot))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternsSelected))
			OnPropertyChanged(GetPropertyName(Function(obj As DisplayMiscAssignsJointObjectsViewModel) obj.JointPatternsSelectedNot))
		End Sub
#End Region

#Region "displayed text"
		''' <summary>
		''' Key passed with this view model's translations; every txt caption below goes through
		''' GetTranslation.
		''' </summary>
		Public Overrides ReadOnly Property TranslationKey As String
			Get
				Return "DisplayMiscAssignsJointObjects"
			End Get
		End Property
		Public ReadOnly Property txtDisplayMiscellaneousAssignsJointObjects() As String
			Get
				Return Me.GetTranslation("Display Miscellaneous Assigns - Joint Objects")
			End Get
		End Property
		Public ReadOnly Property txtAssignmentType() As String
			Get
				Return Me.GetTranslation("Assignment Type")
			End Get
		End Property
		Public ReadOnly Property txtLabels() As String
			Get
				Return Me.GetTranslation("Labels")
			End Get
		End Property
		Public ReadOnly Property txtRestraints() As String
			Get
				Return Me.GetTranslation("Restraints")
			End Get
		End Property
		Public ReadOnly Property txtConstraints() As String
			Get
				Return Me.GetTranslation("Constraints")
			End Get
		End Property
		Public ReadOnly Property txtName() As String
			Get
				Return Me.GetTranslation("Name")
			End Get
		End Property
		Public ReadOnly Property txtLocalAxes() As String
			Get
				Return Me.GetTranslation("Local Axes")
			End Get
		End Property
		Public ReadOnly Property txtSpringDiagraminJointLocalCoordinateSystem() As String
			Get
				Return Me.GetTranslation("Spring Diagram in Joint Local Coordinate System")
			End Get
		End Property
		Public ReadOnly Property txtSpringMatrix() As String
			Get
				Return Me.GetTranslation("Spring Matrix")
			End Get
		End Property
		Public ReadOnly Property txtJoint() As String
			Get
				Return Me.GetTranslation("Joint")
			End Get
		End Property
		Public ReadOnly Property txtCoordinateSystem() As String
			Get
				Return Me.GetTranslation("Coordinate System")
			End Get
		End Property
		Public ReadOnly Property txtMasses() As String
			Get
				Return Me.GetTranslation("Masses")
			End Get
		End Property
		Public ReadOnly Property txtPanelZones() As String
			Get
				Return Me.GetTranslation("Panel Zones")
			End Get
		End Property
		Public ReadOnly Property txtJointPatterns() As String
			Get
				Return Me.GetTranslation("Joint Patterns")
			End Get
		End Property
		Public ReadOnly Property txtVehicleResponseComponentOverwrites() As String
			Get
				Return Me.GetTranslation("Vehicle Response Component Overwrites")
			End Get
		End Property
		Public ReadOnly Property txtPointObjectMergeNumbers() As String
			Get
				Return Me.GetTranslation("Point Object Merge Numbers")
			End Get
		End Property
#End Region

#Region "Public Functionality Override Not Bound to UI "
		''' <summary>
		''' Help topics opened for this dialog, one for each help system.
		''' </summary>
		Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
			Get
				Return ZENLELIX.Core.UI.eSAP2000HelpTopic.Menu_Assign_Joint_Display_Miscellaneous
			End Get
		End Property
		Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
			Get
				Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.fmAssignDisplayJointMisc
			End Get
		End Property
#End Region

	End Class
End Namespace
