' Abstract base for dialogs that show a sorted list of names with a filter box and select or
' deselect actions on the chosen name. Derived classes fill the list through FillNameList, and
' UpdateNameList sorts it and picks the current name. The command properties build a new object on
' every read, each holding a copy of the filter text or selected name at that moment. Their
' CanExecute therefore reflects that copy, and the setters raise property-changed for the command
' properties so bindings fetch fresh ones. OK only clears the cancelled flag and closes; it saves
' nothing.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.cTranslation
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
  Public MustInherit Class ViewModelBaseSelectProperties
    Inherits ViewModelBase

#Region "Constructors"

    ''' <summary>
    ''' UpdateNameList calls the derived FillNameList before the derived constructor body runs, so
    ''' FillNameList cannot rely on fields that body sets.
    ''' </summary>
    Sub New(ByVal viewAction As eViewAction)
      If viewAction = eViewAction.NotInitialized Then
        viewAction = DefaultViewAction()
      End If
      _ActualViewAction = viewAction
      UpdateNameList()
    End Sub


#End Region

#Region "Properties"

    Protected _FilterText As String
    Public Property FilterText As String
      Get
        Return _FilterText
      End Get
      Set(ByVal value As String)
        _FilterText = value
        ' Notifying ClearFilterCommand makes bindings re-read it and get a command holding the new
        ' text.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.FilterText))
        ClearFilterCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.ClearFilterCommand))
      End Set
    End Property

    Protected _NameList As New List(Of String)
    ''' <summary>
    ''' Returns a copy, so callers cannot alter _NameList through it.
    ''' </summary>
    Public ReadOnly Property NameList As List(Of String)
      Get
        Dim names As New List(Of String)
        For n As Integer = 0 To _NameList.Count - 1
          names.Add(_NameList(n))
        Next
        Return names
      End Get
    End Property

    Protected _SelectedName As String
    Public Property SelectedName As String
      Get
        Return _SelectedName
      End Get
      Set(ByVal value As String)
        ' Raising change for both command properties lets bindings pick up commands that hold the
        ' new name, enabling or disabling them.
        _SelectedName = value
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.SelectedName))
        SelectCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.SelectCommand))
        DeselectCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.DeselectCommand))
      End Set
    End Property

    Public ReadOnly Property ClearFilterCommand As ClearFilterCommandDelegate
      Get
        ' Holds the filter text at creation: with "" it cannot execute; after typing "ab" the next
        ' read returns one that can.
        Return New ClearFilterCommandDelegate(AddressOf ClearFilter, _FilterText)
      End Get
    End Property

    Public ReadOnly Property SelectCommand As SelectCommandDelegate
      Get
        Return New SelectCommandDelegate(AddressOf DoSelect, _SelectedName)
      End Get
    End Property
    Public ReadOnly Property DeselectCommand As SelectCommandDelegate
      Get
        Return New SelectCommandDelegate(AddressOf DoDeselect, _SelectedName)
      End Get
    End Property
    Public ReadOnly Property CloseCommand() As CloseCommandDelegate
      Get
        Return New CloseCommandDelegate(AddressOf OK)
      End Get
    End Property

    Public MustOverride ReadOnly Property WindowTitle As String
    Public MustOverride ReadOnly Property GroupBoxTitle As String
    Public Overrides ReadOnly Property TranslationKey As String
      Get
        Return "ViewModelBaseSelectProperties"
      End Get
    End Property
    Public ReadOnly Property txtFilter As String
      Get
        Return GetTranslation("Filter", "ViewModelBaseSelectProperties")
      End Get
    End Property
    Public ReadOnly Property txtClearFilter As String
      Get
        Return GetTranslation("Clear Filter", "ViewModelBaseSelectProperties")
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Uses the backing field, then rebuilds with no desired name, so the first sorted name becomes
    ''' the selection.
    ''' </summary>
    Private Sub ClearFilter()
      _FilterText = ""
      UpdateNameList("")
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.FilterText))
      ClearFilterCommand.RaiseCanExecuteChanged()
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseSelectProperties) obj.ClearFilterCommand))
    End Sub
    Private Sub DoSelect()
      SelectNow(eSelectOption.IsSelect)
    End Sub
    Private Sub DoDeselect()
      SelectNow(eSelectOption.IsDeselect)
    End Sub

    Protected Overrides Function DefaultViewAction() As eViewAction
      Return eViewAction.NoAction
    End Function

    ''' <summary>
    ''' No save step here, unlike ViewModelBaseSelect. The view closes only when absent or
    ''' validated.
    ''' </summary>
    Protected Overrides Sub OK()
      If _View Is Nothing OrElse ValidateView(_View) Then
        ViewCancelled = False

        If _View IsNot Nothing Then _View.Close()
      End If
    End Sub

    Public Class ClearFilterCommandDelegate
      Inherits ViewModelBase.DelegateCommand
      Private _FilterText As String
      Sub New(action As System.Action, filterText As String)
        MyBase.New(action)
        _FilterText = filterText
      End Sub
      Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        ' In Visual Basic, Nothing compares equal to "", so a Nothing filter also disables
        ' clearing.
        Return _FilterText <> ""
      End Function
    End Class

    Public Class SelectCommandDelegate
      Inherits ViewModelBase.DelegateCommand
      Private _SelectedName As String
      Sub New(action As System.Action, selectedName As String)
        MyBase.New(action)
        _SelectedName = selectedName
      End Sub
      Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        ' Disabled for both Nothing and "", which UpdateNameList produces for an empty list.
        Return _SelectedName IsNot Nothing AndAlso _SelectedName <> ""
      End Function
    End Class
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

    Public Enum eSelectOption As Integer
      IsSelect = 1
      IsDeselect = 2
    End Enum

#Region "Methods"

    Protected MustOverride Sub SelectNow(ByVal selectOption As eSelectOption)

    Protected MustOverride Sub FillNameList(nameList As List(Of String))

#End Region

    ''' <summary>
    ''' MyType ties descriptions made with this attribute to ViewModelBaseSelectProperties.
    ''' </summary>
    Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase
      Public Sub New(ByVal Description As String)
        MyBase.New(Description)
      End Sub
      Protected Overrides ReadOnly Property MyType As System.Type
        Get
          Return GetType(ViewModelBaseSelectProperties)
        End Get
      End Property
    End Class

#Region "Privates"

    ''' <summary>
    ''' The selection is written to the backing field, so only NameList is notified here, not
    ''' SelectedName or the commands. Example: desired "C" absent from the filled list yields the
    ''' first entry; an empty list yields Nothing.
    ''' </summary>
    Protected Sub UpdateNameList(Optional ByVal desiredSelectedName As String = "")
      _NameList.Clear()

      'sort the feature names in alphabetical order
      FillNameList(_NameList)
      fFormBaseZero.SortListBoxLabels(_NameList)

      If _NameList.Count > 0 Then
        If desiredSelectedName <> "" AndAlso _NameList.Contains(desiredSelectedName) Then
          _SelectedName = desiredSelectedName
        Else
          _SelectedName = _NameList(0)
        End If
      Else
        _SelectedName = Nothing
      End If

      OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As ViewModelBaseAssignProperties) obj.NameList))
    End Sub
    ''' <summary>
    ''' Rebuilds the list but keeps the current selection if it is still present.
    ''' </summary>
    Protected Sub PropertiesChanged()
      UpdateNameList(_SelectedName)
    End Sub

    ''' <summary>
    ''' Senders that are not TextBox are ignored.
    ''' </summary>
    Friend Sub FilterTextBox_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs)
      If TypeOf sender Is System.Windows.Controls.TextBox Then
        With CType(sender, System.Windows.Controls.TextBox)
          FilterText = .Text
          ' Rebuilt with no desired name, so the first entry is chosen.
          UpdateNameList()
          If _NameList.Count > 0 Then
            ' Goes through the property setter so the select and deselect commands are refreshed,
            ' which UpdateNameList alone does not do.
            SelectedName = _NameList(0)
          End If
        End With
      End If
    End Sub

#End Region

  End Class
End Namespace
