Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    ''' <summary>
    ''' The Display Miscellaneous Assigns dialog for frame objects: which frame object assignment
    ''' the program draws. Built like DisplayMiscAssignsFrameElementsViewModel, but on the objects,
    ''' so no analysis model is needed.
    ''' </summary>
    Public Class DisplayMiscAssignsFrameObjectsViewModel
        Inherits ViewModelBaseDisplay

        ''' <summary>
        ''' A command whose CanExecute ignores its parameter and returns the flag it was given at
        ''' construction, so it has to be rebuilt whenever that flag changes.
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
        ''' Labels is set to 1 and each later member counts up by one, so SectionProperties is 2 and
        ''' VehicleResponseComponentOverwrites is 16. Apply passes this number to the display
        ''' callback, so inserting a member in the middle shifts every value after it.
        ''' </summary>
        Public Enum eAssignmentType
            <cDescription("Labels")> Labels = 1
            <cDescription("Section Properties")> SectionProperties
            <cDescription("Property Modifiers")> PropertyModifiers
            <cDescription("Material Overwrites")> MaterialOverwrites
            <cDescription("Releases/Partial Fixity")> ReleasesPartialFixity
            <cDescription("Local Axes")> LocalAxes
            <cDescription("End (Length) Offsets")> EndLengthOffsets
            <cDescription("Insertion Point")> InsertionPoint
            <cDescription("Output Stations")> OutputStations
            <cDescription("P-Delta Force")> PDeltaForce
            <cDescription("Tension/Compression Limits")> TensionCompressionLimits
            <cDescription("Hinges")> Hinges
            <cDescription("Hinge Overwrites")> HingeOverwrites
            <cDescription("Material Temperature Contours")> MaterialTemperatureContours
            <cDescription("Material Temperature Values")> MaterialTemperatureValues
            <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites
        End Enum

        ''' <summary>
        ''' Returns this view model's type through MyType, which ties the description text on the
        ''' enum members to this class in the base attribute.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(DisplayMiscAssignsFrameObjectsViewModel)
                End Get
            End Property
        End Class

        Private _AssignmentType As eAssignmentType
        ''' <summary>
        ''' Shared across all instances, so the next dialog opens on the last applied choice. Before
        ''' any Apply it starts on SectionProperties.
        ''' </summary>
        Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties
        ''' <summary>
        ''' Refreshed on every activation, because frame objects can be added or deleted while the
        ''' dialog stays open.
        ''' </summary>
        Private _FrameObjectsExist As Boolean

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        Private Sub DoNewActions()
            ' Restored before CreateView so that the view's first binding already sees the saved
            ' choice.
            _AssignmentType = SavedAssignmentType
            CreateView(ViewEnum.DisplayMiscAssignsFrameObjects, Nothing)
            ' CreateView may leave View as Nothing, so the Activated handler is attached only when
            ' a view exists.
            If View IsNot Nothing Then
                AddHandler View.Activated, AddressOf FormActivated
            End If
            ' Called once directly so that the existence flag and the Apply state are set before
            ' the first Activated event arrives.
            FormActivated(Nothing, Nothing)
        End Sub

        Public Property AssignmentType() As eAssignmentType
            Get
                Return _AssignmentType
            End Get
            Set(value As eAssignmentType)
                _AssignmentType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
            End Set
        End Property

        Public ReadOnly Property FrameObjectsExist As Boolean
            Get
                Return _FrameObjectsExist
            End Get
        End Property

        ''' <summary>
        ''' Each read builds a new command that captures the current existence flag. UpdateApply
        ''' raises a change on this property so that bindings fetch the new instance.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ObjectsExistCommandDelegate
            Get
                Return New ObjectsExistCommandDelegate(Sub() Apply(False), _FrameObjectsExist)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DisplayMiscAssignsFrameObjects"
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.ShowMiscellaneousAssignsFrameElements
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.ShowMiscellaneousAssignsFrameElements
            End Get
        End Property

        Private Sub FormActivated(sender As Object, e As EventArgs)
            ' Asks the host whether any frame objects exist, publishes the flag, and then
            ' re-evaluates whether Apply is enabled.
            _FrameObjectsExist = CallBackDefinitions.GetFrameObjectsExist.Invoke()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameObjectsViewModel, Boolean)(Function(obj) obj.FrameObjectsExist))
            UpdateApply()
        End Sub

        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            ' With no view, validation is skipped because OrElse short-circuits. With a view, a
            ' failed validation stops the apply.
            If _View Is Nothing OrElse ValidateView(_View) Then
                ' This must run before the callback, which reads the shared field. Without it, the
                ' previously applied type would be drawn.
                SaveSharedData()
                CallBackDefinitions.DisplayMiscellaneousAssignsFrames.Invoke(SavedAssignmentType)
            End If
        End Sub

        Protected Overrides Sub SaveSharedData()
            SavedAssignmentType = _AssignmentType
        End Sub

        ''' <summary>
        ''' Nothing in this dialog depends on units, so there is nothing to refresh.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
        End Sub

        ''' <summary>
        ''' The property change on ApplyCommand makes the view read the property again and get a
        ''' command built with the current flag.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameObjectsViewModel, ObjectsExistCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

    End Class
End Namespace
