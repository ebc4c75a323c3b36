' Drives the dialog that reverses the local 3 axis of the selected area objects, with one choice:
' whether existing assignments keep their global or their local orientation. The choice is
' restored from a shared field on construction and copied back there by SaveSharedData. Apply then
' sends it as an integer to the assign callback. The Apply command is enabled only while the model
' is unlocked and area objects are selected.
Option Explicit On
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignAreaReverseLocal3ViewModel
  Inherits ViewModelBaseAssign
  ''' <summary>
  ''' Apply sends these through CInt, so GlobalOrientation goes out as 0 and LocalOrientation as 1;
  ''' reordering them changes what the callback receives.
  ''' </summary>
  Public Enum eKeepAssignsInThisOrientation As Integer
    GlobalOrientation
    LocalOrientation
  End Enum
  Private _KeepAssignsInThisOrientation As eKeepAssignsInThisOrientation
  ''' <summary>
  ''' Shared so the next dialog opens with the last applied choice; before any apply it is
  ''' GlobalOrientation.
  ''' </summary>
  Private Shared SavedKeepAssignsInThisOrientation As eKeepAssignsInThisOrientation = eKeepAssignsInThisOrientation.GlobalOrientation
  Public Sub New()
    MyBase.New(eViewAction.NoViewActions)
    DoNewActions()
  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
    MyBase.New(viewAction)
    DoNewActions()
  End Sub

  Private Sub DoNewActions()
    ' Restored before the view is created, so the view starts from the last applied choice.
    _KeepAssignsInThisOrientation = SavedKeepAssignsInThisOrientation
    CreateView(ViewEnum.AssignAreaReverseLocal3, Nothing)
  End Sub

  Public Property KeepAssignsInThisOrientation As eKeepAssignsInThisOrientation
    Get
      Return _KeepAssignsInThisOrientation
    End Get
    Set(value As eKeepAssignsInThisOrientation)
      ' The setter notifies only this property; the Apply command does not depend on it.
      _KeepAssignsInThisOrientation = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaReverseLocal3ViewModel, eKeepAssignsInThisOrientation)(Function(obj As AssignAreaReverseLocal3ViewModel) obj.KeepAssignsInThisOrientation))
    End Set
  End Property

  Public ReadOnly Property ApplyCommand As AssignCommandDelegate
    Get
      Return New AssignCommandDelegate(Sub()
                                          Call Apply()
                                          Return
                                        End Sub)
    End Get
  End Property

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "AssignAreaReverseLocal3"
    End Get
  End Property

  Public ReadOnly Property txtAssignAreaReverseLocal3Axis As String
    Get
      Return GetTranslation("Assign Area Reverse Local 3 Axis")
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


  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Analysis_ModelAssign_AssignAreaReverseLocal3Axis
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.Analysis_ModelAssign_AssignAreaReverseLocal3Axis
    End Get
  End Property

  ''' <summary>
  ''' Nothing in this dialog depends on units, so there is nothing to refresh.
  ''' </summary>
  Protected Overrides Sub UnitsWereChanged()

  End Sub

  Protected Overrides Function NumberSelectedObjects() As Integer
    Return SAPData.NumberSelectedAreaObjects
  End Function

  Protected Overrides Sub SaveSharedData()
    ' Apply relies on this running first because it reads only the shared field.
    SavedKeepAssignsInThisOrientation = _KeepAssignsInThisOrientation
  End Sub

  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaReverseLocal3ViewModel, AssignCommandDelegate)(Function(obj As AssignAreaReverseLocal3ViewModel) obj.ApplyCommand))
  End Sub

  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    ' With no view there is nothing to validate; otherwise a failed validation skips both saving
    ' and the callback.
    If _View Is Nothing OrElse ValidateView(_View) Then
      SaveSharedData()
      ' The shared field was just written, so it equals the current choice.
      CallBackDefinitions.AssignAreaReverseLocal3.Invoke(CInt(SavedKeepAssignsInThisOrientation))
    End If
  End Sub

  Public Class AssignCommandDelegate
    Inherits ViewModelBase.DelegateCommand

    Public Sub New(action As Action)
      MyBase.New(action)
    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Enabled only while the model is unlocked and at least one area object is selected.
      Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
    End Function
  End Class

End Class
End Namespace
