' Drives the dialog that sets whether selected area objects use the material of their section
' property or an overwriting material chosen from the live materials. On construction it restores
' the last option from a shared field, builds a sorted list of live material names (restoring the
' last material), creates the view and subscribes to material changes so the list is rebuilt while
' the dialog is open. Apply first copies the current choices into the shared fields through
' SaveSharedData, then sends the option as an integer and the material's index to the assign
' callback. Commands are rebuilt on each property read, so each one's enabled state follows the
' values it captured.
Option Explicit On
Option Strict On

Imports SAP2000.CSIMDIForm.SAP2000Form
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignAreaMaterialOverwritesViewModel
  Inherits ViewModelBaseAssign
  ''' <summary>
  ''' The integer values matter: Apply sends them through CInt, so AsSpecifiedForSectionProperty
  ''' goes out as 0 and Overwrite as 1.
  ''' </summary>
  Public Enum eMaterialOverwriteOption As Integer
    AsSpecifiedForSectionProperty
    Overwrite
  End Enum
  Private _MaterialOverwriteOption As eMaterialOverwriteOption
  Private _MaterialNameList As New List(Of String)
  ''' <summary>
  ''' Maps each position in the sorted name list to the 1-based position of that material in
  ''' SAPData.Material.
  ''' </summary>
  Private _MaterialIndexList() As Integer
  Private _SelectedMaterialName As String
  ''' <summary>
  ''' Shared across instances so the next dialog opens with the option and material used at the last
  ''' apply; only SaveSharedData writes them.
  ''' </summary>
  Private Shared SavedMaterialOverwriteOption As eMaterialOverwriteOption = eMaterialOverwriteOption.AsSpecifiedForSectionProperty
  Private Shared SavedSelectedMaterialName As String = ""
  Public Sub New()

    MyBase.New(eViewAction.NoViewActions)
    DoNewActions()

  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)

    MyBase.New(viewAction)
    DoNewActions()

  End Sub

  Private Sub DoNewActions()

    ' Restored before CreateView so the view starts from the last applied option; the material is
    ' restored inside UpdateMaterialNameList, which falls back to the saved name because no name
    ' is passed here.
    _MaterialOverwriteOption = SavedMaterialOverwriteOption
    UpdateMaterialNameList()
    CreateView(ViewEnum.AssignAreaMaterialOverwrites, Nothing)

    ' Each material change rebuilds the list while trying to keep the current selection.
    AddHandler Events.MaterialsChanged, AddressOf MaterialsChanged

  End Sub

  Public Property MaterialOverwriteOption As eMaterialOverwriteOption
    Get
      Return _MaterialOverwriteOption
    End Get
    Set(value As eMaterialOverwriteOption)
      ' The two Boolean properties and the Define Materials command all depend on this value, so
      ' each is re-notified. The command is re-read because each instance keeps a copy of the
      ' option taken when it was built.
      _MaterialOverwriteOption = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, eMaterialOverwriteOption)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.MaterialOverwriteOption))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, Boolean)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.OverwriteMaterialSelected))
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, Boolean)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.OverwriteMaterialNotSelected))

      DefineMaterialsCommand.RaiseCanExecuteChanged()
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, DefineMaterialsCommandDelegate)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.DefineMaterialsCommand))
    End Set
  End Property

  ''' <summary>
  ''' Returns a new copy on every read so a bound control cannot change the internal list.
  ''' </summary>
  Public ReadOnly Property MaterialNameList As List(Of String)
    Get
      Dim returnValue As New List(Of String)
      For index As Integer = 0 To _MaterialNameList.Count - 1
        returnValue.Add(_MaterialNameList(index))
      Next
      Return returnValue
    End Get
  End Property

  Public Property SelectedMaterialName As String
    Get
      Return _SelectedMaterialName
    End Get
    Set(value As String)
      ' No change notification is raised; the value reaches the shared field only when
      ' SaveSharedData runs.
      _SelectedMaterialName = value
    End Set
  End Property

  Public ReadOnly Property ApplyCommand As AssignCommandDelegate
    Get
      ' A new delegate is built on each read; its enabled state depends only on the model lock and
      ' the selected area count, not on this dialog's values.
      Return New AssignCommandDelegate(Sub()
                                          Call Apply()
                                          Return
                                        End Sub)
    End Get
  End Property

  Public ReadOnly Property DefineMaterialsCommand As DefineMaterialsCommandDelegate
    Get
      ' The current option is copied into the delegate here, so an older instance keeps its old
      ' enabled state until the property is read again, which the option setter forces.
      Return New DefineMaterialsCommandDelegate(AddressOf DefineMaterials, _MaterialOverwriteOption)
    End Get
  End Property

  Public ReadOnly Property OverwriteMaterialSelected As Boolean
    Get
      Return _MaterialOverwriteOption = eMaterialOverwriteOption.Overwrite
    End Get
  End Property

  Public ReadOnly Property OverwriteMaterialNotSelected As Boolean
    Get
      Return _MaterialOverwriteOption <> eMaterialOverwriteOption.Overwrite
    End Get
  End Property

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "AssignAreaMaterialOverwrites"
    End Get
  End Property

  Public ReadOnly Property txtAssignAreaMaterialOverwrites As String
    Get
      Return GetTranslation("Assign Area Material Overwrites")
    End Get
  End Property

  Public ReadOnly Property txtUseMaterialSpecifiedinSectionProperty As String
    Get
      Return GetTranslation("Use Material Specified in Section Property")
    End Get
  End Property

  Public ReadOnly Property txtOverwriteMaterial As String
    Get
      Return GetTranslation("Overwrite Material")
    End Get
  End Property

  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Analysis_ModelAssign_AssignAreaMaterialOverrides
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.Analysis_ModelAssign_AssignAreaMaterialOverrides
    End Get
  End Property

  ''' <summary>
  ''' Nothing shown in this dialog depends on units, so there is nothing to refresh.
  ''' </summary>
  Protected Overrides Sub UnitsWereChanged()
  End Sub


  Protected Overrides Function NumberSelectedObjects() As Integer
    Return SAPData.NumberSelectedAreaObjects
  End Function

  Private Sub DefineMaterials()

    CallBackDefinitions.ShowDefineMaterialsForm.Invoke()

  End Sub

  Private Sub MaterialsChanged()

    ' Passing the current selection lets it survive the rebuild when that material is still alive.
    UpdateMaterialNameList(_SelectedMaterialName)

  End Sub

  ''' <summary>
  ''' Picks the selection in priority order: the requested name, then the saved shared name, then
  ''' the first sorted name. A remembered name counts only if it is still a live material.
  ''' </summary>
  Private Sub UpdateMaterialNameList(Optional ByVal desiredSelectedName As String = "")

    Dim originalNames As New List(Of String)
    Dim desiredName As String
    _MaterialNameList.Clear()

    ' The callback refreshes SAPData.NumberMaterials and SAPData.Material, which are read 1-based
    ' below. Entries with alive False stay out of the list but still go into originalNames, so
    ' positions there match the array.
    Call CallBackDefinitions.GetMaterials.Invoke(SAPData.NumberMaterials, SAPData.Material)
    For index As Integer = 1 To SAPData.NumberMaterials
      originalNames.Add(SAPData.Material(index).Name)
      If SAPData.Material(index).alive Then
        _MaterialNameList.Add(SAPData.Material(index).Name)
      End If
    Next

    ' Sorting happens before the index map is built, so the map follows the displayed order.
    fFormBaseZero.SortListBoxLabels(_MaterialNameList)

    If _MaterialNameList.Count > 0 Then
      ReDim _MaterialIndexList(_MaterialNameList.Count - 1)
      For index As Integer = 0 To _MaterialNameList.Count - 1
        ' IndexOf searches the unsorted names and +1 turns its 0-based result into the 1-based
        ' array position. For example, a live material read third gives IndexOf 2 and map entry 3.
        ' With duplicate names the first match wins.
        _MaterialIndexList(index) = originalNames.IndexOf(_MaterialNameList(index)) + 1
      Next
    Else
      ' With no live materials the map still gets a single element, so it is never left
      ' unallocated.
      ReDim _MaterialIndexList(0)
    End If

    If _MaterialNameList.Count > 0 Then
      desiredName = ""
      ' A deleted or no-longer-listed name falls through to the next choice.
      If desiredSelectedName <> "" AndAlso _MaterialNameList.Contains(desiredSelectedName) Then
        desiredName = desiredSelectedName
      ElseIf SavedSelectedMaterialName <> "" AndAlso _MaterialNameList.Contains(SavedSelectedMaterialName) Then
        desiredName = SavedSelectedMaterialName
      End If
      If desiredName <> "" Then
        _SelectedMaterialName = desiredName
      Else
        _SelectedMaterialName = _MaterialNameList(0)
      End If
    Else
      ' With no live materials the selection is cleared to Nothing.
      _SelectedMaterialName = Nothing
    End If

    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, String)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.SelectedMaterialName))
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, List(Of String))(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.MaterialNameList))

  End Sub

  ''' <summary>
  ''' Apply relies on this running first because it reads only the shared fields.
  ''' </summary>
  Protected Overrides Sub SaveSharedData()
    SavedMaterialOverwriteOption = _MaterialOverwriteOption
    SavedSelectedMaterialName = _SelectedMaterialName
  End Sub

  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialOverwritesViewModel, AssignCommandDelegate)(Function(obj As AssignAreaMaterialOverwritesViewModel) obj.ApplyCommand))
  End Sub

  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    ' With no view there is nothing to validate, so the assign goes ahead; otherwise a failed
    ' validation skips both saving and assigning.
    If _View Is Nothing OrElse ValidateView(_View) Then
      SaveSharedData()
      ' The index is resolved by name at apply time. The selected material is sent even when the
      ' option is AsSpecifiedForSectionProperty.
      Dim propertyIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Material", SAPData.NumberMaterials, SavedSelectedMaterialName)
      CallBackDefinitions.AssignAreaMaterialOverwrite.Invoke(CInt(SavedMaterialOverwriteOption), propertyIndex)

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

  Public Class DefineMaterialsCommandDelegate
    Inherits ViewModelBase.DelegateCommand
    ''' <summary>
    ''' Fixed at construction, so enablement changes only when DefineMaterialsCommand builds a new
    ''' instance.
    ''' </summary>
    Private m_materialOverwriteOption As eMaterialOverwriteOption

    Public Sub New(action As Action, materialOverwriteOption As eMaterialOverwriteOption)

      MyBase.New(action)
      m_materialOverwriteOption = materialOverwriteOption

    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Defining materials is offered only when Overwrite is chosen, since only then is a material
      ' picked.
      Return ModelIsUnlockedShared AndAlso m_materialOverwriteOption = eMaterialOverwriteOption.Overwrite
    End Function

  End Class

End Class
End Namespace
