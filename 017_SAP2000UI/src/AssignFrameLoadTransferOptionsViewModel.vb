' View model for a dialog that sets whether the selected frame objects allow load transfer from
' area objects. Both constructors seed the flag from a shared value that outlives each dialog
' instance, then create the view. Apply validates the view if one exists, writes the flag back to
' the shared value, and hands it to a registered callback. The apply command is enabled only while
' the model is unlocked and at least one frame object is selected, and UpdateApply re-raises that
' check.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Namespace SAP2000UI
Public Class AssignFrameLoadTransferOptionsViewModel
  Inherits ViewModelBaseAssign

  Private _AllowLoadTransfer As Boolean
  ''' <summary>
  ''' Shared by all instances, so a newly opened dialog starts with the last applied choice, or True
  ''' before any apply.
  ''' </summary>
  Private Shared SavedAllowLoadTransfer As Boolean = True
#Region "Constructors"

    Public Sub New()
      MyBase.New(ZENLELIX.Core.UI.eViewAction.New)
      DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

#End Region

    Private Sub DoNewActions()
        ' Must run before CreateView so the view binds to the remembered value.
        _AllowLoadTransfer = SavedAllowLoadTransfer
        CreateView(ViewEnum.AssignFrameLoadTransferOptions, Nothing)
    End Sub

#Region "Public Properties / Commands"
    Public Property AllowLoadTransfer() As Boolean
        Get
            Return _AllowLoadTransfer
        End Get
        Set(ByVal value As Boolean)
            _AllowLoadTransfer = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameLoadTransferOptionsViewModel, Boolean)(Function(obj) obj.AllowLoadTransfer))
        End Set
    End Property

    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' Each read builds a new delegate, and Apply(False) marks the call as not coming from
            ' OK.
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property
#Region "Translations"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameLoadTransferOptions"
        End Get
    End Property
    Public ReadOnly Property txtAssignFrameLoadTransferOptions() As String
        Get
            Return GetTranslation("Assign Frame Load Transfer Options")
        End Get
    End Property
    Public ReadOnly Property txtAllowLoadTransferfromAreaObjects As String
        Get
            Return GetTranslation("Allow Load Transfer from Area Objects")
        End Get
    End Property

#End Region

#Region "Helplinks"
    Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignFrameLoadsTransferLoadOptionDialogBox
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignFrameLoadsTransferLoadOptionDialogBox
        End Get
    End Property
#End Region

#End Region

#Region "Private Protected Methods"

    ''' <summary>
    ''' Left empty because the only setting is a Boolean with no unit-dependent values.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

    End Sub

    Protected Overloads Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function

    Protected Overrides Sub SaveSharedData()
        SavedAllowLoadTransfer = _AllowLoadTransfer
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameLoadTransferOptionsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Overloads Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, nothing is validated and the value is applied directly; a failed
        ' validation skips both saving and the callback.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            ' The shared value is passed, and it equals the current flag once SaveSharedData has
            ' run.
            CallBackDefinitions.AssignFrameLoadTransferOptions.Invoke(SavedAllowLoadTransfer)
        End If
    End Sub
    Public Class AssignCommandDelegate
      Inherits DelegateCommand

      Public Sub New(action As System.Action)
        MyBase.New(action)
      End Sub
      Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        ' Reads only shared state, so every instance answers the same; with zero selected frames,
        ' Apply stays disabled.
        Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
      End Function
    End Class

#End Region
  End Class
End Namespace
