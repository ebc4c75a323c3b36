' Abstract base for view models of dialogs that select or deselect items. The constructor settles
' the view action, falling back to DefaultViewAction. Select and Deselect commands route to the
' derived SelectNow with an eSelectOption value. Closing goes through OK, which saves shared data
' only when there is no view or the view passes validation. Derived classes supply SelectNow,
' SaveSharedData and ResetFormToDefaultValues.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.cTranslation

Namespace SAP2000UI
  Public MustInherit Class ViewModelBaseSelect
    Inherits ViewModelBase

#Region "Constructors"

    ''' <summary>
    ''' NotInitialized is replaced by the overridable DefaultViewAction. A derived override runs
    ''' here, before the derived constructor's own body.
    ''' </summary>
    Sub New(ByVal viewAction As eViewAction)
      If viewAction = eViewAction.NotInitialized Then
        viewAction = DefaultViewAction()
      End If
      _ActualViewAction = viewAction
    End Sub


#End Region

#Region "Properties"

    ''' <summary>
    ''' Each read builds a new command instance, and the command always routes to DoSelect.
    ''' </summary>
    Public ReadOnly Property SelectCommand As DelegateCommand
      Get
        Return New DelegateCommand(New Action(AddressOf DoSelect))
      End Get
    End Property
    Public ReadOnly Property DeselectCommand() As DelegateCommand
      Get
        Return New DelegateCommand(New Action(AddressOf DoDeselect))
      End Get
    End Property


    ''' <summary>
    ''' Closing is routed to OK rather than straight to the view, so it passes through validation
    ''' and SaveSharedData.
    ''' </summary>
    Public ReadOnly Property CloseCommand() As CloseCommandDelegate
      Get
        Return New CloseCommandDelegate(AddressOf OK)
      End Get
    End Property

    Public ReadOnly Property txtFilter As String
      Get
        Return GetTranslation("Filter")
      End Get
    End Property
    Public ReadOnly Property txtClearFilter As String
      Get
        Return GetTranslation("Clear Filter")
      End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
      Get
        Return "ViewModelBaseSelect"
      End Get
    End Property

#End Region

    Protected Sub DoSelect()
      SelectNow(eSelectOption.IsSelect)
    End Sub
    Protected Sub DoDeselect()
      SelectNow(eSelectOption.IsDeselect)
    End Sub

    Protected Overrides Function DefaultViewAction() As eViewAction
      Return eViewAction.NoAction
    End Function

    Protected Overrides Sub OK()
      ' With no view attached, validation is skipped. If ValidateView returns False, nothing is
      ' saved, ViewCancelled keeps its value and the view stays open.
      If _View Is Nothing OrElse ValidateView(_View) Then
        SaveSharedData()
        ViewCancelled = False

        If _View IsNot Nothing Then _View.Close()
      End If
    End Sub

#Region "CloseCommand"
    Public Class CloseCommandDelegate
      Inherits ViewModelBase.DelegateCommand
      Sub New(action As System.Action)
        MyBase.New(action)
      End Sub
      Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        Return True
      End Function
    End Class
#End Region

    ''' <summary>
    ''' These values reach SelectNow through DoSelect and DoDeselect.
    ''' </summary>
    Public Enum eSelectOption As Integer
      IsSelect = 1
      IsDeselect = 2
    End Enum

#Region "Methods"

    Protected MustOverride Sub SelectNow(ByVal selectOption As eSelectOption)

#End Region

#Region "Privates"
    Protected MustOverride Sub SaveSharedData()
    Protected MustOverride Sub ResetFormToDefaultValues()
#End Region

  End Class
End Namespace
