' Drives the dialog that assigns a temperature, paired with a joint pattern or none, to the
' selected area objects. On construction it builds the pattern list, restores the last chosen
' pattern, creates the view and subscribes to pattern changes. The list always starts with a none
' entry before sorting. The temperature is edited through a text box wired up by SetTextBox. Apply
' saves the current temperature and pattern into shared fields, then sends the saved temperature
' and the pattern's index to the assign callback.
Option Explicit On
Option Strict On

Imports SAP2000.CSIMDIForm.SAP2000Form
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignAreaMaterialTemperatureViewModel
    Inherits ViewModelBaseAssign
  ''' <summary>
  ''' SaveSharedData reads its Value, so it must hold an object before Apply runs.
  ''' </summary>
  Private _Temperature As cValueDouble
  Private _JointPatternNameList As New List(Of String)
  Private _JointPatternIndexList() As Integer
  Private _SelectedJointPatternName As String
  ''' <summary>
  ''' Shared across instances so a new dialog starts from the last applied temperature and pattern;
  ''' only SaveSharedData writes them.
  ''' </summary>
  Private Shared SavedTemperature As Double = 0
  Private Shared SavedSelectedJointPatternName As String = ""
  Public Sub New()

    MyBase.New(eViewAction.NoViewActions)
    DoNewActions()

  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)

    MyBase.New(viewAction)
    DoNewActions()

  End Sub

  Private Sub DoNewActions()

    ' Called before the handler is attached. _SelectedJointPatternName is still Nothing here, and
    ' VB compares Nothing equal to an empty string, so the saved shared name takes priority.
    JointPatternsChanged()
    CreateView(ViewEnum.AssignAreaMaterialTemperatures, Nothing)

    AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

  End Sub

  Public Property Temperature As cValueDouble
    Get
      Return _Temperature
    End Get
    Set(value As cValueDouble)
      _Temperature = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialTemperatureViewModel, cValueDouble)(Function(obj As AssignAreaMaterialTemperatureViewModel) obj.Temperature))
    End Set
  End Property

  Public ReadOnly Property JointPatternNameList As List(Of String)
    Get
      Dim returnValue As New List(Of String)
      For index As Integer = 0 To _JointPatternNameList.Count - 1
        returnValue.Add(_JointPatternNameList(index))
      Next
      Return returnValue
    End Get
  End Property

  Public Property SelectedJointPatternName As String
    Get
      Return _SelectedJointPatternName
    End Get
    Set(value As String)
      _SelectedJointPatternName = value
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

  Public ReadOnly Property DefineJointPatternsCommand As DefineJointPatternsCommandDelegate
    Get
      Return New DefineJointPatternsCommandDelegate(AddressOf DefineJointPatterns)
    End Get
  End Property

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "AssignAreaMaterialTemperature"
    End Get
  End Property

  Public ReadOnly Property txtAssignAreaMaterialTemperature As String
    Get
      Return GetTranslation("Assign Area Material Temperature")
    End Get
  End Property

  Public ReadOnly Property txtTemperatureData As String
    Get
      Return GetTranslation("Temperature Data")
    End Get
  End Property

  Public ReadOnly Property txtTemperature As String
    Get
      Return GetTranslation("Temperature")
    End Get
  End Property

  Public ReadOnly Property txtJointPattern As String
    Get
      Return GetTranslation("Joint Pattern")
    End Get
  End Property

  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Analysis_ModelAssign_AssignAreaJointTemperatures
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.Analysis_ModelAssign_AssignAreaJointTemperatures
    End Get
  End Property

  Protected Overrides Sub UnitsWereChanged()
    ' Temperature is the only unit-dependent value in this dialog, so it alone is re-notified
    ' after a unit change.
    OnPropertyChanged(Temperature)
  End Sub

  Protected Overrides Function NumberSelectedObjects() As Integer
    Return SAPData.NumberSelectedAreaObjects
  End Function

  Private Sub DefineJointPatterns()

    CallBackDefinitions.ShowDefineJointPatternsForm.Invoke()

  End Sub

  Private Sub JointPatternsChanged()

    ' Passing the current selection lets it survive the rebuild when that pattern is still alive.
    UpdateJointPatternNameList(_SelectedJointPatternName)

  End Sub

  ''' <summary>
  ''' Picks the selection in priority order: the requested name, then the saved shared name, then
  ''' the none entry. A remembered name counts only if it is still in the list.
  ''' </summary>
  Private Sub UpdateJointPatternNameList(Optional ByVal desiredSelectedName As String = "")

    Dim originalNames As New List(Of String)
    Dim desiredName As String
    _JointPatternNameList.Clear()

    ' The callback refreshes SAPData.NumberPatterns and SAPData.Pattern, which are read 1-based
    ' below.
    Call CallBackDefinitions.GetJointPatterns.Invoke(SAPData.NumberPatterns, SAPData.Pattern)
    ' The none entry goes in before the live patterns and before sorting, so it is always
    ' selectable.
    _JointPatternNameList.Add(xApplication.ZenleLixTextNone)
    For index As Integer = 1 To SAPData.NumberPatterns
      originalNames.Add(SAPData.Pattern(index).Name)
      ' Dead patterns still go into originalNames so its positions match the array, but they are
      ' left out of the displayed list.
      If SAPData.Pattern(index).alive Then
        _JointPatternNameList.Add(SAPData.Pattern(index).Name)
      End If
    Next

    fFormBaseZero.SortListBoxLabels(_JointPatternNameList)

    If _JointPatternNameList.Count > 0 Then
      ReDim _JointPatternIndexList(_JointPatternNameList.Count - 1)
      For index As Integer = 0 To _JointPatternNameList.Count - 1
        ' The none entry has no match in originalNames unless a pattern shares its text, so
        ' IndexOf gives -1 and its map entry becomes 0. A live pattern read fourth gives IndexOf 3
        ' and map entry 4.
        _JointPatternIndexList(index) = originalNames.IndexOf(_JointPatternNameList(index)) + 1
      Next
    Else
      ReDim _JointPatternIndexList(0)
    End If

    If _JointPatternNameList.Count > 0 Then
      desiredName = ""
      If desiredSelectedName <> "" AndAlso _JointPatternNameList.Contains(desiredSelectedName) Then
        desiredName = desiredSelectedName
      ElseIf SavedSelectedJointPatternName <> "" AndAlso _JointPatternNameList.Contains(SavedSelectedJointPatternName) Then
        desiredName = SavedSelectedJointPatternName
      Else
        ' The fallback is the none entry rather than the first sorted name, so no pattern is
        ' chosen by default.
        desiredName = xApplication.ZenleLixTextNone
      End If
      If desiredName <> "" Then
        _SelectedJointPatternName = desiredName
      Else
        _SelectedJointPatternName = _JointPatternNameList(0)
      End If
    Else
      _SelectedJointPatternName = Nothing
    End If

    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialTemperatureViewModel, String)(Function(obj As AssignAreaMaterialTemperatureViewModel) obj.SelectedJointPatternName))
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialTemperatureViewModel, List(Of String))(Function(obj As AssignAreaMaterialTemperatureViewModel) obj.JointPatternNameList))

  End Sub

  Protected Overrides Sub SaveSharedData()
    ' Apply relies on this running first because it sends only the shared values.
    SavedTemperature = _Temperature.Value
    SavedSelectedJointPatternName = _SelectedJointPatternName
  End Sub

  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaMaterialTemperatureViewModel, AssignCommandDelegate)(Function(obj As AssignAreaMaterialTemperatureViewModel) obj.ApplyCommand))
  End Sub

  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    If _View Is Nothing OrElse ValidateView(_View) Then
      SaveSharedData()
      ' The pattern index is resolved by name at apply time; when none is selected, the none text
      ' is what gets looked up.
      Dim propertyIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
      CallBackDefinitions.AssignAreaMaterialTemperature.Invoke(SavedTemperature, propertyIndex)

    End If
  End Sub

  ''' <summary>
  ''' Wires the text box for the named property to the temperature value. It returns False for a
  ''' missing text box or any other property name, so the caller knows the box was not handled.
  ''' </summary>
  Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean

    Dim retValue As Boolean

    If oneTextBox Is Nothing Then
      Return False
    End If

    Select Case propertyName
      Case "Temperature"
        ' The helper receives the TYELEMTEMP type and the name of its V field, together with the
        ' last applied temperature and the _Temperature field.
        SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.TYELEMTEMP), cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYELEMTEMP, Double)(Function(obj As CSIMDIForm.SAP2000Form.TYELEMTEMP) obj.V), SavedTemperature, _Temperature)
        retValue = True
      Case Else
        retValue = False
    End Select

    Return retValue

  End Function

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


  Public Class DefineJointPatternsCommandDelegate
    Inherits ViewModelBase.DelegateCommand

    Public Sub New(action As Action)

      MyBase.New(action)

    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Defining joint patterns needs only an unlocked model; it does not depend on the selection
      ' or on the temperature.
      Return ModelIsUnlockedShared
    End Function

  End Class

End Class
End Namespace
