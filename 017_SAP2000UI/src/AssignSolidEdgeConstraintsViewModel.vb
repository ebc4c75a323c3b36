' Backs the dialog that switches edge constraints on or off for the selected solid objects. The
' instance field holds the form's choice and is initialised from a shared field that keeps the
' last applied choice. Apply validates the view, stores the choice through SaveSharedData, and
' passes the callback True only when Create is chosen. The Apply command is enabled only while the
' model is unlocked and at least one solid is selected.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
    Public Class AssignSolidEdgeConstraintsViewModel
        Inherits ViewModelBaseAssign

#Region "Fields"
#Region "Assign Solid Edge Constraints"
        Private _EdgeConstraintOption As eEdgeConstraintOption
#End Region
#End Region

#Region "Construction Support"
        Public Sub New()
            MyBase.New(eViewAction.Unset)
            DoNewActions()
        End Sub
        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub
        Private Sub DoNewActions()
            ' The form reopens with the last applied choice, or DoNotCreate if nothing has been
            ' applied yet. CreateView runs after the choice is restored.
            _EdgeConstraintOption = SavedEdgeConstraintOption
            CreateView(ViewEnum.AssignSolidEdgeConstraints, Nothing)
        End Sub
#End Region

#Region "Public Properties"
#Region "Assign Solid Edge Constraints"
        Public Property EdgeConstraintOption() As eEdgeConstraintOption
            Get
                Return _EdgeConstraintOption
            End Get
            Set
                _EdgeConstraintOption = Value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidEdgeConstraintsViewModel) obj.EdgeConstraintOption))
            End Set
        End Property
        ''' <summary>
        ''' A new command is built on each read. UpdateApply reports this property as changed so
        ''' bindings fetch a new command and re-check CanExecute.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property


        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "AssignSolidEdgeConstraints"
            End Get
        End Property
        Public ReadOnly Property txtAssignSolidEdgeConstraints() As String
            Get
                Return GetTranslation("Assign Solid Edge Constraints")
            End Get
        End Property
        Public ReadOnly Property txtDoNOTCreateEdgeConstraints() As String
            Get
                Return GetTranslation("Do NOT Create Edge Constraints")
            End Get
        End Property
        Public ReadOnly Property txtCreateConstraintsAroundSolidObjectEdges() As String
            Get
                Return GetTranslation("Create Constraints Around Solid Object Edges")
            End Get
        End Property


        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.AssignSolidEdgeConstraints
            End Get
        End Property
        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.AssignSolidEdgeConstraints
            End Get
        End Property
#End Region
#End Region

#Region "Public Functions"
        ''' <summary>
        ''' No value in this dialog depends on units, so there is nothing to refresh.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
        End Sub

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedSolidObjects
        End Function

        Protected Overrides Sub SaveSharedData()
            SavedEdgeConstraintOption = _EdgeConstraintOption
        End Sub
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignSolidEdgeConstraintsViewModel) obj.ApplyCommand))
        End Sub
        ''' <summary>
        ''' An invalid view stops the method before anything is saved. The callback takes a Boolean:
        ''' Create becomes True and DoNotCreate becomes False.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            If (_View IsNot Nothing) Then
                If Not ValidateView(_View) Then Exit Sub
            End If

            SaveSharedData()
            CallBackDefinitions.AssignSolidEdgeConstraints(SavedEdgeConstraintOption = eEdgeConstraintOption.Create)
        End Sub
#End Region

#Region "Private Properties"
        ''' <summary>
        ''' This field is shared by all instances and starts as DoNotCreate until the first Apply
        ''' stores a choice.
        ''' </summary>
        Private Shared SavedEdgeConstraintOption As eEdgeConstraintOption = eEdgeConstraintOption.DoNotCreate
#End Region

#Region "Private Classes, Enums"
        ''' <summary>
        ''' Numbered from 1; only Create maps to True in Apply.
        ''' </summary>
        Public Enum eEdgeConstraintOption
            DoNotCreate = 1
            Create = 2
        End Enum
        Public Class AssignCommandDelegate
            Inherits DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub
            ''' <summary>
            ''' Ignores the parameter and the chosen option. The command is enabled while the model
            ''' is unlocked and one or more solid objects are selected.
            ''' </summary>
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
            End Function
        End Class
#End Region
    End Class
End Namespace
