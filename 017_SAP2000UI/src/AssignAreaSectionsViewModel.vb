' Drives the dialog that assigns a shell section, or none, to the selected area objects, built on
' a base class for property assignment dialogs. This class supplies the shell-section parts:
' filling the name lists from the model, opening the define form, resolving a name to its index
' and making the assign call. It also allows none as a choice. Area section changes are routed to
' the base PropertiesChanged handler. The Apply command carries a copy of the selected name and
' stays disabled while that name is empty.
Option Explicit On
Option Strict On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignAreaSectionsViewModel
    Inherits ViewModelBaseAssignProperties
  Public Sub New()

    MyBase.New(eViewAction.NoViewActions)
    DoNewActions()

  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)

    MyBase.New(viewAction)
    DoNewActions()

  End Sub

  Private Sub DoNewActions()

    ' While the dialog is open, area section changes go to the base PropertiesChanged handler.
    AddHandler Events.AreaSectionsChanged, AddressOf PropertiesChanged

  End Sub

  Protected Overrides Sub CreateTheView()

    CreateView(ViewEnum.AssignAreaSections, Nothing)

  End Sub

  Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
    Get
      ' The delegate copies _SelectedName when built, so UpdateApply re-reads this property to get
      ' one that matches the current selection.
      Return New ApplyCommandDelegate(Sub()
                                        Call Apply()
                                        Return
                                       End Sub, _SelectedName)
    End Get
  End Property

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "AssignAreaSections"
    End Get
  End Property

  Public ReadOnly Property txtAssignAreaSections As String
    Get
      Return GetTranslation("Assign Area Sections")
    End Get
  End Property

  Public ReadOnly Property txtDefineAreaSections As String
    Get
      Return GetTranslation("Define Area Sections...")
    End Get
  End Property

  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Analysis_ModelAssign_AssignAreaSection
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.Analysis_ModelAssign_AssignAreaSection
    End Get
  End Property

  Protected Overrides Function NumberSelectedObjects() As Integer
    Return SAPData.NumberSelectedAreaObjects
  End Function

  ''' <summary>
  ''' Fills originalList with every shell section name in array order and the base _NameList with
  ''' live ones only, reading SAPData.ShellSection 1-based. It then hands over to AfterFillNameList.
  ''' </summary>
  Protected Overrides Sub FillNameList(nameList As List(Of String), originalList As List(Of String))

    ' The callback refreshes the shell section count and array before they are read below.
    Call CallBackDefinitions.GetShellSections.Invoke(SAPData.NumberShellSections, SAPData.ShellSection)
    For index As Integer = 1 To SAPData.NumberShellSections
      originalList.Add(SAPData.ShellSection(index).name)
      If SAPData.ShellSection(index).alive Then
        _NameList.Add(SAPData.ShellSection(index).name)
      End If
    Next

    AfterFillNameList()

  End Sub

  Protected Overrides Sub UpdateApply()

    ApplyCommand.RaiseCanExecuteChanged()                         'for apply
    ' Raising the change makes bindings fetch a fresh delegate carrying the current selected name.
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaSectionsViewModel, ApplyCommandDelegate)(Function(obj As AssignAreaSectionsViewModel) obj.ApplyCommand)) 'for apply and ok

  End Sub

  Protected Overrides Sub Define()

    CallBackDefinitions.ShowDefineShellSectionsForm.Invoke()

  End Sub

  Protected Overrides Sub DoApplyCallBack(propertyIndex As Integer)

    'if index is zero section property is set to none, which is allowed
    If SAPData.ShellSection(propertyIndex).alive OrElse propertyIndex = 0 Then
      ' Reached for a live section or for index 0; a dead section index makes no call at all.
      CallBackDefinitions.AssignShellSection.Invoke(propertyIndex)
    End If

  End Sub

  Protected Overrides Sub SetAllowNone()

    ' Lets none be chosen; DoApplyCallBack accepts index 0 for that case.
    _AllowNone = True

  End Sub

  Protected Overrides Function GetPropertyIndex(propertyName As String) As Integer

    ' Resolves the name among the SAPData.NumberShellSections entries through the callback.
    Return CallBackDefinitions.GetIndex.Invoke("ShellSection", SAPData.NumberShellSections, propertyName)

  End Function

  Public Class ApplyCommandDelegate
    Inherits ViewModelBase.DelegateCommand
    Private _SelectedName As String

    Public Sub New(action As Action, selectedName As String)

      MyBase.New(action)
      _SelectedName = selectedName

    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Requires an unlocked model, at least one selected area object and a non-empty name. The
      ' name is the copy taken when this instance was built.
      Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0 AndAlso _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
    End Function

  End Class


End Class
End Namespace
