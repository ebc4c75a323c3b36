' Backs the dialog that reverses the connectivity of the selected cable objects. It offers one
' choice: whether existing assignments keep their global or their local orientation. The choice is
' restored from a shared saved value when an instance is built and bound through
' KeepAssignsInThisOrientation. On Apply it is saved back and passed as the enum to the callback.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
    Public Class AssignCableReverseConnectivityViewModel
        Inherits ViewModelBaseAssign

#Region "ViewModel - Constructors"

        Sub New()
            MyBase.New(eViewAction.NotOK)
            DoNewActions()
        End Sub

        Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' The saved choice is copied before CreateView, so the new view opens on the orientation
        ''' from the last Apply.
        ''' </summary>
        Private Sub DoNewActions()
            _KeepAssignsInThisOrientation = SavedKeepAssignsInThisOrientation
            CreateView(ViewEnum.AssignCableReverseConnectivity, Nothing)
        End Sub

#End Region

#Region "ViewModel - Public - Properties"

        ''' <summary>
        ''' Apply hands this enum straight to the callback, so the values 0 and 1 are what the
        ''' callback receives.
        ''' </summary>
        Enum eKeepAssignsInThisOrientation
            GlobalOrientation = 0
            LocalOrientation = 1
        End Enum

        ''' <summary>
        ''' This is shared across instances, so the choice survives closing the dialog. It starts on
        ''' the global orientation.
        ''' </summary>
        Private Shared SavedKeepAssignsInThisOrientation As eKeepAssignsInThisOrientation = eKeepAssignsInThisOrientation.GlobalOrientation

        Private _KeepAssignsInThisOrientation As eKeepAssignsInThisOrientation
        Public Property KeepAssignsInThisOrientation() As eKeepAssignsInThisOrientation
            Get
                Return _KeepAssignsInThisOrientation
            End Get
            Set(value As eKeepAssignsInThisOrientation)
                _KeepAssignsInThisOrientation = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableReverseConnectivityViewModel, eKeepAssignsInThisOrientation)(Function(obj) obj.KeepAssignsInThisOrientation))
            End Set
        End Property

        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As System.Action)
                MyBase.New(action)
            End Sub

            ''' <summary>
            ''' Checked on each query: the model must be unlocked and at least one cable object must
            ''' be selected.
            ''' </summary>
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' A new command is built on each read. UpdateApply announces this property so the binding
        ''' reads it again and its CanExecute runs again.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCableReverseConnectivity"
            End Get
        End Property

        Public ReadOnly Property txtAssignCableReverseConnectivity As String
            Get
                Return GetTranslation("Assign Cable Reverse Connectivity")
            End Get
        End Property

        Public ReadOnly Property txtKeepAssignsinSameGlobalOrientation As String
            Get
                Return GetTranslation("Keep Assigns in Same Global Orientation")
            End Get
        End Property

        Public ReadOnly Property txtKeepAssignsinSameLocalOrientation As String
            Get
                Return GetTranslation("Keep Assigns in Same Local Orientation")
            End Get
        End Property

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Assign_Cable_Reverse_Connectivity
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Assign_Cable_Reverse_Connectivity
            End Get
        End Property

#End Region

#Region "ViewModel - Public - Methods"

        ''' <summary>
        ''' Empty because the only setting is an orientation enum, which has no unit-dependent value
        ''' to refresh.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
        End Sub

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

        Protected Overrides Sub SaveSharedData()
            SavedKeepAssignsInThisOrientation = _KeepAssignsInThisOrientation
        End Sub

#End Region

#Region "ViewModel - Private - Methods"

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCableReverseConnectivityViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' When a view exists and fails validation, nothing is saved or sent. Otherwise the choice
        ''' is saved first, and the saved value, now equal to the field, is passed on.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) Then
                SaveSharedData()
                CallBackDefinitions.AssignCableReverseConnectivity(SavedKeepAssignsInThisOrientation)
            End If
        End Sub

#End Region

    End Class
End Namespace
