' Backs a dialog for editing one solid property record. The constructor normalises the view
' action, requires a parent list view model, builds the list of live materials, seeds the colour,
' material and incompatible-modes state from the record, and then creates the view. The text boxes
' for name, notes and the three material angles are linked to their record fields through
' SetTextBox. OK validates the view, asks the parent to reject a duplicate name, writes every
' edited value back into the record and closes the view.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.Windows.Controls

Namespace SAP2000UI
Public Class SolidPropertyDataViewModel
  Inherits ViewModelBase

  ''' <summary>
  ''' The record being edited; OK writes the edited values back into it.
  ''' </summary>
  Private _OneSolidProperty As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY
  ''' <summary>
  ''' Name, Notes and the three angle wrappers are not set in the constructor; they only receive
  ''' values through their property setters or the SetTextBox helpers, and OK reads their Value.
  ''' </summary>
  Private _Name As cValueString
  Private _Color As System.Windows.Media.Color
  Private _Notes As cValueString

  ''' <summary>
  ''' Parallel to _MaterialIndexList: entry k holds the name of the material whose one-based number
  ''' is at position k of the index list.
  ''' </summary>
  Private _MaterialNameList As New List(Of String)
  Private _MaterialIndexList As New List(Of Integer)

  Private _MaterialName As String
  Private _MaterialAngleA As cValueDouble
  Private _MaterialAngleB As cValueDouble
  Private _MaterialAngleC As cValueDouble
  Private _IsIncompatibleModes As Boolean

  Public Sub New(ByRef parent As SolidPropertiesViewModel, _
                 ByRef oneSolidProperty As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, _
                 Optional ByVal viewAction As eViewAction = eViewAction.Unknown)

    ' An Unknown action falls back to DefaultViewAction, which is Edit, and a Duplicate is handled
    ' as an Edit, so only those resolved actions are stored.
    If (viewAction = eViewAction.Unknown) Then
      viewAction = DefaultViewAction()
    End If
    If (viewAction = eViewAction.Duplicate) Then
      viewAction = eViewAction.Edit
    End If
    Me._ActualViewAction = viewAction

    Me._Parent = parent

    ' Construction stops with an exception when no parent is given.
    If (Me._Parent Is Nothing OrElse Not (TypeOf Me._Parent Is SolidPropertiesViewModel)) Then
      Throw New cException("Parent must be specified and must be of type SolidPropertiesViewModel!")
    End If

    Me._OneSolidProperty = oneSolidProperty

    ' Materials are numbered from 1, and only live ones are offered. For example, if material 2 of
    ' 3 is not alive, the names list is [M1, M3] and the indices list is [1, 3].
    For i As Integer = 1 To SAP2000UI.SAPData.NumberMaterials
      If (SAP2000UI.SAPData.Material(i).alive) Then
        Me._MaterialNameList.Add(SAP2000UI.SAPData.Material(i).Name)
        Me._MaterialIndexList.Add(i)
      End If
    Next

    Me._Color = GetColorFromInteger(Me._OneSolidProperty.color)
    ' The name is read from the record's current material number directly, whether or not that
    ' material is alive.
    Me._MaterialName = SAP2000UI.SAPData.Material(Me._OneSolidProperty.Mindex).Name
    ' The flag is inverted: a stored Incompatible of 0 means incompatible modes are on. OK writes
    ' it back with the same mapping.
    Me._IsIncompatibleModes = (Me._OneSolidProperty.Incompatible = 0)

    ' This runs only after every field above has been seeded.
    CreateView(ViewEnum.SolidPropertyData, Me._Parent.View)

  End Sub

  Public ReadOnly Property OneSolidProperty() As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY
    Get
      Return Me._OneSolidProperty
    End Get
  End Property

  Public Property Name() As cValueString
    Get
      Return Me._Name
    End Get
    Set(ByVal Value As cValueString)
      Me._Name = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, cValueString)(Function(obj) obj.Name))
    End Set
  End Property

  ''' <summary>
  ''' The getter maps the stored colour to a PropertyInfo. The setter parses that PropertyInfo's
  ''' Name as a colour name with the WPF ColorConverter.
  ''' </summary>
  Public Property SelectedColor() As Reflection.PropertyInfo
    Get
      Return GetPropertyInfoFromColor(_Color)
    End Get
    Set(ByVal value As Reflection.PropertyInfo)
      Me._Color = System.Windows.Media.ColorConverter.ConvertFromString(value.Name)
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, Reflection.PropertyInfo)(Function(obj) obj.SelectedColor))
    End Set
  End Property

  Public Property Notes() As cValueString
    Get
      Return Me._Notes
    End Get
    Set(ByVal Value As cValueString)
      Me._Notes = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, cValueString)(Function(obj) obj.Notes))
    End Set
  End Property

  Public ReadOnly Property MaterialNameList() As List(Of String)
    Get
      Return Me._MaterialNameList
    End Get
  End Property

  Public Property MaterialName() As String
    Get
      Return Me._MaterialName
    End Get
    Set(ByVal Value As String)
      Me._MaterialName = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, String)(Function(obj) obj.MaterialName))
    End Set
  End Property

  Public Property MaterialAngleA() As cValueDouble
    Get
      Return Me._MaterialAngleA
    End Get
    Set(ByVal Value As cValueDouble)
      Me._MaterialAngleA = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, cValueDouble)(Function(obj) obj.MaterialAngleA))
    End Set
  End Property

  Public Property MaterialAngleB() As cValueDouble
    Get
      Return Me._MaterialAngleB
    End Get
    Set(ByVal Value As cValueDouble)
      Me._MaterialAngleB = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, cValueDouble)(Function(obj) obj.MaterialAngleB))
    End Set
  End Property

  Public Property MaterialAngleC() As cValueDouble
    Get
      Return Me._MaterialAngleC
    End Get
    Set(ByVal Value As cValueDouble)
      Me._MaterialAngleC = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, cValueDouble)(Function(obj) obj.MaterialAngleC))
    End Set
  End Property

  Public Property IsIncompatibleModes() As Boolean
    Get
      Return Me._IsIncompatibleModes
    End Get
    Set(ByVal Value As Boolean)
      Me._IsIncompatibleModes = Value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SolidPropertyDataViewModel, Boolean)(Function(obj) obj.IsIncompatibleModes))
    End Set
  End Property


  Protected Overrides Function DefaultViewAction() As eViewAction
    Return eViewAction.Edit
  End Function

  Protected Overrides Sub ShowViewValidationErrorMessage()

    ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForTextBoxOKOnly()

  End Sub


  Protected Overrides Sub OK()
    ' Validation runs only when a view exists. A failed check leaves the record untouched.
    If _View IsNot Nothing AndAlso ValidateView(_View) = False Then
      Return
    End If

    ' If the parent reports the name as a duplicate, OK returns before anything is written back.
    If (CType(Me._Parent, SolidPropertiesViewModel).DuplicateName(Me._Name.Value, True)) Then
      Return
    End If

    Me._OneSolidProperty.name = Me._Name.Value
    Me._OneSolidProperty.color = GetIntegerFromColor(Me._Color)
    Me._OneSolidProperty.notes = Me._Notes.Value

    ' The selected name is turned back into a material number through the parallel lists. With
    ' names [M1, M3] and indices [1, 3], choosing M3 gives position 1 and Mindex 3. If two live
    ' materials share a name, IndexOf picks the first.
    Dim index As Integer = Me._MaterialNameList.IndexOf(Me._MaterialName)

    Me._OneSolidProperty.Mindex = Me._MaterialIndexList(index)
    ' Angles A, B and C go to elements 1, 2 and 3 of Matang.
    Me._OneSolidProperty.Matang(1) = Me._MaterialAngleA.Value
    Me._OneSolidProperty.Matang(2) = Me._MaterialAngleB.Value
    Me._OneSolidProperty.Matang(3) = Me._MaterialAngleC.Value

    If (Me._IsIncompatibleModes) Then
      Me._OneSolidProperty.Incompatible = 0
    Else
      Me._OneSolidProperty.Incompatible = 1
    End If
    ' Marks the dialog as accepted rather than cancelled.
    Me.ViewCancelled = False

    If (Not Me._View Is Nothing) Then
      Me._View.Close()
    End If

  End Sub

  ''' <summary>
  ''' Returns True only for the five text-box properties handled below. It returns False for a null
  ''' box or any other name.
  ''' </summary>
  Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

    If (oneTextBox Is Nothing) Then
      Return False
    End If

    ' The record type is passed to each helper together with the name of the record member that
    ' the box edits.
    Dim oneType As Type = GetType(CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY)

    Select Case propertyName

      Case "Name"
        SetTextBoxString(oneTextBox, propertyName, oneType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, String)(Function(obj) obj.name), _OneSolidProperty.name, Me._Name)
        Return True

      Case "Notes"
        SetTextBoxString(oneTextBox, propertyName, oneType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, String)(Function(obj) obj.notes), _OneSolidProperty.notes, Me._Notes)
        Return True

      Case "MaterialAngleA"
        ' All three angle cases name the same Matang member. They differ only in the array element
        ' and the wrapper field passed.
        SetTextBoxDouble(oneTextBox, propertyName, oneType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, Double())(Function(obj) obj.Matang), _OneSolidProperty.Matang(1), Me._MaterialAngleA)
        Return True

      Case "MaterialAngleB"
        SetTextBoxDouble(oneTextBox, propertyName, oneType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, Double())(Function(obj) obj.Matang), _OneSolidProperty.Matang(2), Me._MaterialAngleB)
        Return True

      Case "MaterialAngleC"
        SetTextBoxDouble(oneTextBox, propertyName, oneType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY, Double())(Function(obj) obj.Matang), _OneSolidProperty.Matang(3), Me._MaterialAngleC)
        Return True

      Case Else

    End Select

    Return False

  End Function

End Class
End Namespace
