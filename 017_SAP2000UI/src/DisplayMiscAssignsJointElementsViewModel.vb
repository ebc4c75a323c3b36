Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    ''' <summary>
    ''' The Display Miscellaneous Assigns dialog for joint elements: which joint assignment of the
    ''' analysis model the program draws, and for constraints which one. Built like
    ''' DisplayMiscAssignsJointObjectsViewModel on the element side (DisplayMiscAssignsFrameElements).
    ''' </summary>
    Public Class DisplayMiscAssignsJointElementsViewModel
        Inherits ViewModelBaseDisplayMiscElementAssigns

        ''' <summary>
        ''' The same fixed-flag command pattern: CanExecute returns the flag given at construction,
        ''' which is why ApplyCommand builds a new one on each read.
        ''' </summary>
        Public Class ObjectsExistCommandDelegate
            Inherits DelegateCommand

            Private ReadOnly _ObjectsExist As Boolean

            Public Sub New(action As Action, objectsExist As Boolean)
                MyBase.New(action)
                _ObjectsExist = objectsExist
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return _ObjectsExist
            End Function
        End Class

        ''' <summary>
        ''' The values are explicit and 6 is not used, so Masses is 7 and PanelZones is 8. These
        ''' numbers go to the display callback as they stand, so changing one changes what is drawn.
        ''' </summary>
        Public Enum eAssignmentType As Integer
            <cDescription("Labels")> Labels = 1
            <cDescription("Restraints")> Restraints = 2
            <cDescription("Constraints")> Constraints = 3
            <cDescription("LocalAxes")> LocalAxes = 4
            <cDescription("Spring Diagram In Joint Local Coord System")> SpringDiagramInJointLocalCoordSystem = 5
            <cDescription("Masses")> Masses = 7
            <cDescription("Panel Zones")> PanelZones = 8
        End Enum

        ''' <summary>
        ''' Returns this view model's type through MyType, which binds the member descriptions to
        ''' this class.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(DisplayMiscAssignsJointElementsViewModel)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The coordinate system code the program takes for the joint local system.
        ''' </summary>
        Private Const JointLocalCSys As Integer = -1

        Private _AssignmentType As eAssignmentType
        ''' <summary>
        ''' Shared across instances so that a reopened dialog starts on the last applied type.
        ''' Before any Apply it starts on Restraints.
        ''' </summary>
        Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.Restraints
        ''' <summary>
        ''' Holds only the names of constraints whose alive flag is set. UpdateConstraintNameList
        ''' rebuilds it.
        ''' </summary>
        Private _ConstraintNameList As New List(Of String)
        Private _SelectedConstraintName As String
        ''' <summary>
        ''' Shared like SavedAssignmentType. It is passed to UpdateConstraintNameList at
        ''' construction, so the last applied constraint is selected again if it still exists.
        ''' </summary>
        Private Shared SavedSelectedConstraintName As String = ""
        Private _JointObjectsExist As Boolean

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        Private Sub DoNewActions()
            ' The type and the constraint list are both restored before CreateView, so the view's
            ' first binding sees them.
            _AssignmentType = SavedAssignmentType
            UpdateConstraintNameList(SavedSelectedConstraintName)
            CreateView(ViewEnum.DisplayMiscAssignsJointElements, Nothing)
            ' Subscribed for the life of the dialog so that the list follows constraint edits.
            ' RemoveEventHandlers detaches it.
            AddHandler Events.JointConstraintsChanged, AddressOf JointConstraintsChanged
            If View IsNot Nothing Then
                AddHandler View.Activated, AddressOf FormActivated
            End If
            ' Run once directly so that the joint-existence flag and the Apply state are set
            ' before the first Activated event.
            FormActivated(Nothing, Nothing)
        End Sub

        Public Property AssignmentType() As eAssignmentType
            Get
                Return _AssignmentType
            End Get
            Set(value As eAssignmentType)
                _AssignmentType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
                ' ConstraintsSelected is computed from the type, so it needs its own change notice
                ' whenever the type changes.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, Boolean)(Function(obj) obj.ConstraintsSelected))
            End Set
        End Property

        Public ReadOnly Property ConstraintsSelected As Boolean
            Get
                Return _AssignmentType = eAssignmentType.Constraints
            End Get
        End Property

        Public ReadOnly Property ConstraintNameList As List(Of String)
            Get
                ' Returns a copy, so a caller that adds to or clears the result leaves the
                ' dialog's list unchanged.
                Return New List(Of String)(_ConstraintNameList)
            End Get
        End Property

        Public Property SelectedConstraintName As String
            Get
                Return _SelectedConstraintName
            End Get
            Set(value As String)
                _SelectedConstraintName = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, String)(Function(obj) obj.SelectedConstraintName))
            End Set
        End Property

        Public ReadOnly Property JointObjectsExist As Boolean
            Get
                Return _JointObjectsExist
            End Get
        End Property

        Public ReadOnly Property ApplyCommand As ObjectsExistCommandDelegate
            Get
                ' Builds a new command on each read, carrying the current flag. UpdateApply
                ' announces a change on this property so that the view reads it again.
                Return New ObjectsExistCommandDelegate(Sub() Apply(False), _JointObjectsExist)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DisplayMiscAssignsJointElements"
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Menu_Assign_Joint_Display_Miscellaneous
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.fmAssignDisplayJointMisc
            End Get
        End Property

        Private Sub UpdateConstraintNameList(Optional ByVal desiredSelectedName As String = "")
            ' Cleared first, so a repeated call replaces the names instead of appending to them.
            _ConstraintNameList.Clear()
            ' The host fills the count and the constraint array in SAPData. The loop reads entries
            ' 1 through that count and skips any entry that is not marked alive.
            CallBackDefinitions.GetConstraints(SAPData.NumberConstraints, SAPData.Constraint)
            For n As Integer = 1 To SAPData.NumberConstraints
                If SAPData.Constraint(n).alive Then _ConstraintNameList.Add(SAPData.Constraint(n).name)
            Next
            ' Keeps the requested name when it survived the rebuild. Otherwise it falls back to
            ' the first name, or to an empty name when no constraint is alive. For example, with
            ' alive names A and B and a request for C, A is selected.
            If _ConstraintNameList.Contains(desiredSelectedName) Then
                _SelectedConstraintName = desiredSelectedName
            Else
                _SelectedConstraintName = If(_ConstraintNameList.Count > 0, _ConstraintNameList(0), "")
            End If
            ' Both properties are announced because the rebuild may have changed the list and the
            ' selection together.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, List(Of String))(Function(obj) obj.ConstraintNameList))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, String)(Function(obj) obj.SelectedConstraintName))
        End Sub

        Private Sub JointConstraintsChanged()
            ' Passes the current selection so that it survives the rebuild as long as that
            ' constraint is still alive.
            UpdateConstraintNameList(_SelectedConstraintName)
        End Sub

        Private Sub FormActivated(sender As Object, e As EventArgs)
            ' Joints are checked as point objects, and the result decides whether ApplyCommand can
            ' run.
            _JointObjectsExist = CallBackDefinitions.GetPointObjectsExist.Invoke()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, Boolean)(Function(obj) obj.JointObjectsExist))
            UpdateApply()
        End Sub

        ''' <summary>
        ''' Draws the chosen assignment on the joint elements; constraints name the constraint shown.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            ' Validation is skipped when no view exists. Otherwise a failed validation ends the
            ' apply.
            If _View Is Nothing OrElse ValidateView(_View) Then
                ' When OKToDisplayElementModelItem returns False, nothing is saved or drawn, so
                ' the shared choice stays as it was.
                If OKToDisplayElementModelItem(False) Then
                    ' Saved first because the lines below read the shared fields, not the instance
                    ' fields.
                    SaveSharedData()
                    ' The constraint name is sent only for Constraints; every other type sends an
                    ' empty name.
                    Dim elmName As String = If(SavedAssignmentType = eAssignmentType.Constraints, SavedSelectedConstraintName, "")
                    ' JointLocalCSys is passed as the coordinate system for every assignment type,
                    ' not only for the spring diagram.
                    CallBackDefinitions.DisplayMiscellaneousAssignsJointElements.Invoke(SavedAssignmentType, elmName, JointLocalCSys)
                End If
            End If
        End Sub

        Protected Overrides Sub SaveSharedData()
            SavedAssignmentType = _AssignmentType
            ' Both values are saved together so that a reopened dialog restores the same pair that
            ' was last drawn.
            SavedSelectedConstraintName = _SelectedConstraintName
        End Sub

        ''' <summary>
        ''' Nothing in this dialog depends on units, so there is nothing to refresh.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
        End Sub

        Protected Overrides Sub UpdateApply()
            ' The property change on ApplyCommand makes the view fetch a command built with the
            ' current joint-existence flag.
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsJointElementsViewModel, ObjectsExistCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Public Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()
            ' Mirrors the AddHandler in DoNewActions, so constraint changes stop reaching this
            ' instance once its handlers are removed.
            RemoveHandler Events.JointConstraintsChanged, AddressOf JointConstraintsChanged
        End Sub

    End Class
End Namespace
