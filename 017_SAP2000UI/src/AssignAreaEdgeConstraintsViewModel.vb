' Backs a dialog that lets the user choose whether edge constraints are created around the edges
' of the selected area objects, then passes that choice to a callback. Each constructor seeds the
' option from a shared saved value and then creates the view. Apply validates the view when one
' exists, saves the choice back to the shared field, and converts it to a Boolean for
' CallBackDefinitions.AssignAreaEdgeConstraints. The shared field carries the last applied choice
' into the next instance of the dialog.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
 
Namespace SAP2000UI
Public Class AssignAreaEdgeConstraintsViewModel
    Inherits ViewModelBaseAssign

#Region "Constructor"

    Sub New()
        MyBase.New(-1)

        '     For calls from ZenlelixBridgeUI -- calls to the OAPI will NOT be made if the viewAction is Cancel
        DoNewActions()

    End Sub

    Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)

        '     For calls from ZenlelixBridgeUI -- calls to the OAPI will NOT be made if the viewAction is Cancel
        DoNewActions()

    End Sub

    Private Sub DoNewActions()
        ' The seeding comes before CreateView, so the view, which is built next, starts from the
        ' last applied choice rather than the enum's default.
        _EdgeConstraintOption = SavedEdgeConstraintOption

        CreateView(ViewEnum.AssignAreaEdgeConstraints, Nothing)
    End Sub

#End Region
#Region "Properties"

    ''' <summary>
    ''' Apply treats only Create as true, so any other value, DoNotCreate included, results in no
    ''' constraints.
    ''' </summary>
    Enum eEdgeConstraintOption
        DoNotCreate = 1
        Create = 2
    End Enum

    ''' <summary>
    ''' Whether edge constraints are created around area object edges
    ''' </summary>
    Property EdgeConstraintOption() As eEdgeConstraintOption
        Set(value As eEdgeConstraintOption)
            _EdgeConstraintOption = value
            ' The name is taken from a lambda rather than a string literal, so the notification
            ' stays correct if the property is renamed.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeConstraintsViewModel, eEdgeConstraintOption)(Function(obj) obj.EdgeConstraintOption))
        End Set
        Get
            Return _EdgeConstraintOption
        End Get
    End Property
    Private _EdgeConstraintOption As eEdgeConstraintOption

    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Each read returns a new command object, so UpdateApply follows its
            ' RaiseCanExecuteChanged with a property-change notification that makes the binding
            ' fetch the command again and re-query CanExecute.
            Return New AssignCommandDelegate(AddressOf Me.Apply)
        End Get
    End Property

    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Reads shared state rather than instance state, so with zero selected area objects or
            ' a locked model, Apply stays disabled.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class

#End Region

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAreaEdgeConstraints"
        End Get
    End Property


#Region " Translatable Text "

    Public ReadOnly Property txtAssignAreaEdgeConstraints As String
        Get
            Return GetTranslation("Assign Area Edge Constraints")
        End Get
    End Property

    Public ReadOnly Property txtDoNOTCreateEdgeConstraints As String
        Get
            Return GetTranslation("Do NOT Create Edge Constraints")
        End Get
    End Property

    Public ReadOnly Property txtCreateConstraintsAroundAreaObjectEdges As String
        Get
            Return GetTranslation("Create Constraints Around Area Object Edges")
        End Get
    End Property

#End Region 'Translatable Text

#Region " SetupView "
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return 315 ' but not found, alters button to synch with Assign Force, Moment and Shear
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return 330
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' not updating on this model 
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Counts only area objects, matching the selection check in CanExecute.
        Return SAPData.NumberSelectedAreaObjects
    End Function

    Protected Overrides Sub SaveSharedData()

        ' Stores the current choice in the shared field, so later instances of this dialog open
        ' with it.
        SavedEdgeConstraintOption = _EdgeConstraintOption

    End Sub

    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeConstraintsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))

    End Sub
#End Region

#Region " SharedData "
    ''' <summary>
    ''' Holds DoNotCreate until the first Apply.
    ''' </summary>
    Private Shared SavedEdgeConstraintOption As eEdgeConstraintOption = eEdgeConstraintOption.DoNotCreate
#End Region

#Region " Create the Assignment with the OAPI "

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' _view is Nothing when called from ZenlelixBridge*UI 
        If _View Is Nothing OrElse ValidateView(_View) Then

            SaveSharedData()
            ' For example, Create (2) gives True and DoNotCreate (1) gives False.
            Dim createEdgeConstraints As Boolean = SavedEdgeConstraintOption = eEdgeConstraintOption.Create
            CallBackDefinitions.AssignAreaEdgeConstraints(createEdgeConstraints)

        End If

    End Sub

#End Region

End Class
End Namespace
