' A view model for a dialog that moves the selected model objects by three length offsets. The
' constructors create the view. The DeltaX, DeltaY and DeltaZ fields are bound to text boxes
' through attributes on their properties. Apply validates the view, copies the offsets into shared
' fields and passes them to the EditMoveSelectedObjects callback. Because the saved offsets are
' shared across instances, SetTextBox can offer the last applied values when a new dialog opens.
' Point picking hands this instance to a callback, which can later push picked offsets back
' through PointPickingChangeValues.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class EditMoveViewModel
    Inherits ViewModelBaseEdit

#Region "Shared Data"
    ''' <summary>
    ''' Shared by all instances, so the last applied offsets outlive any one dialog. Only
    ''' SaveSharedData writes them; Apply and SetTextBox read them.
    ''' </summary>
    Private Shared SavedDeltaX As Double = 0.0
    Private Shared SavedDeltaY As Double = 0.0
    Private Shared SavedDeltaZ As Double = 0.0
#End Region

#Region "Constructor"
    ''' <summary>
    ''' With no view action given, this constructor uses eViewAction.NotSpecified. Both constructors
    ''' finish with DoNewActions, so the view is created after the base class is set up.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        Me.CreateView(ViewEnum.EditMove, Nothing)
    End Sub
#End Region

#Region "Properties"
    Private _DeltaX As cValueDouble
    ''' <summary>
    ''' The value is a length shown in display units through TextBoxUnitConverter and checked by
    ''' both validation rules. The setter gets the notified name from a lambda, so the name stays in
    ''' step with the property.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})> _
    Public Property DeltaX() As cValueDouble
        Get
            Return _DeltaX
        End Get
        Set(value As cValueDouble)
            _DeltaX = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaX))
        End Set
    End Property

    Private _DeltaY As cValueDouble
    <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})> _
    Public Property DeltaY() As cValueDouble
        Get
            Return _DeltaY
        End Get
        Set(value As cValueDouble)
            _DeltaY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaY))
        End Set
    End Property

    Private _DeltaZ As cValueDouble
    <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})> _
    Public Property DeltaZ() As cValueDouble
        Get
            Return _DeltaZ
        End Get
        Set(value As cValueDouble)
            _DeltaZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaZ))
        End Set
    End Property

    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' A new command object is built on each read, and its action calls Apply with fromOK
            ' set to False.
            Return New ApplyCommandDelegate(Sub()
                                                Me.Apply(False)
                                            End Sub)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public ReadOnly Property StartPickingPointsCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf StartPickingPoints)
        End Get
    End Property

    ''' <summary>
    ''' This key selects the translated texts for this form.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "MoveSelectedObjects"
        End Get
    End Property

#End Region

#Region "Access localized text"
    ''' <summary>
    ''' These labels pass English text through GetTranslation for the current language.
    ''' </summary>
    Public ReadOnly Property txtMoveSelectedObjects() As String
        Get
            Return GetTranslation("Move Selected Objects")
        End Get
    End Property

    Public ReadOnly Property txtChangeCoordinatesby() As String
        Get
            Return GetTranslation("Change Coordinates by:")
        End Get
    End Property

    Public ReadOnly Property txtDeltaX() As String
        Get
            Return GetTranslation("Delta X")
        End Get
    End Property

    Public ReadOnly Property txtDeltaY() As String
        Get
            Return GetTranslation("Delta Y")
        End Get
    End Property

    Public ReadOnly Property txtDeltaZ() As String
        Get
            Return GetTranslation("Delta Z")
        End Get
    End Property

    Public ReadOnly Property txtPickTwoPointsonModel() As String
        Get
            Return GetTranslation("Pick Two Points on Model")
        End Get
    End Property
#End Region

#Region "Functions"
    Protected Overrides Sub UnitsWereChanged()
        ' Raises change notification for each delta object, then assigns each Value back to itself
        ' so its setter runs again after the unit change.
        OnPropertyChanged(DeltaX)
        OnPropertyChanged(DeltaY)
        OnPropertyChanged(DeltaZ)
        DeltaX.Value = DeltaX.Value
        DeltaY.Value = DeltaY.Value
        DeltaZ.Value = DeltaZ.Value
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Adds the selected counts of the five object kinds; a result of zero means nothing is
        ' selected to move.
        Return (SAPData.NumberSelectedPointObjects + SAPData.NumberSelectedLineObjects + _
                SAPData.NumberSelectedAreaObjects + SAPData.NumberSelectedSolidObjects + _
                SAPData.NumberSelectedNLLinkObjects)
    End Function

    Private Sub ResetFormToDefaultValues()
        ' Writes the backing objects directly and then notifies once per property. The shared
        ' saved offsets stay unchanged until the next Apply.
        _DeltaX.Value = 0
        _DeltaY.Value = 0
        _DeltaZ.Value = 0
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaX))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaY))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaZ))
    End Sub

    Protected Overrides Sub SaveSharedData()
        ' Copies the current offsets into the shared fields that Apply and SetTextBox read.
        SavedDeltaX = _DeltaX.Value
        SavedDeltaY = _DeltaY.Value
        SavedDeltaZ = _DeltaZ.Value
    End Sub

    Protected Overrides Sub UpdateApply()
        ' Asks bound controls to query CanExecute again, then notifies that the ApplyCommand
        ' property changed.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, validation is skipped; with a view, nothing moves unless ValidateView
        ' returns True. For example, offsets 2, 0 and -1 are saved first, and the callback then
        ' gets (2, 0, -1), the same numbers that persist.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            Call CallBackDefinitions.EditMoveSelectedObjects.Invoke(SavedDeltaX, SavedDeltaY, SavedDeltaZ)
        End If
    End Sub

    Private Sub StartPickingPoints()
        ' Passes this instance so the picking side can report results through
        ' PointPickingChangeValues; the second argument is an empty string.
        Call CallBackDefinitions.StartPickingPoints.Invoke(Me, "")
    End Sub

    ''' <summary>
    ''' Sets all three offsets from picked points, for example dx 3, dy 0, dz 1.5, then raises
    ''' notification for each delta object.
    ''' </summary>
    Public Sub PointPickingChangeValues(ByVal dx As Double, ByVal dy As Double, _
                                   ByVal dz As Double)
        _DeltaX.Value = dx
        _DeltaY.Value = dy
        _DeltaZ.Value = dz
        OnPropertyChanged(DeltaX)
        OnPropertyChanged(DeltaY)
        OnPropertyChanged(DeltaZ)
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        ' A null text box or a property name other than the three deltas returns False. Each
        ' matching case gives SetTextBoxDouble the shared saved value and the backing object for
        ' that delta.
        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim cClassType As Type = GetType(EditMoveViewModel)
        Dim tempSavedProperty As String

        Select Case propertyName
            Case "DeltaX"
                tempSavedProperty = cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaX)
                SetTextBoxDouble(oneTextBox, propertyName, cClassType, tempSavedProperty, SavedDeltaX, _DeltaX)
                Return True
            Case "DeltaY"
                tempSavedProperty = cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaY)
                SetTextBoxDouble(oneTextBox, propertyName, cClassType, tempSavedProperty, SavedDeltaY, _DeltaY)
                Return True
            Case "DeltaZ"
                tempSavedProperty = cReflectionHelper.GetPropertyName(Function(obj As EditMoveViewModel) obj.DeltaZ)
                SetTextBoxDouble(oneTextBox, propertyName, cClassType, tempSavedProperty, SavedDeltaZ, _DeltaZ)
                Return True
        End Select
        Return False
    End Function
#End Region

#Region "ApplyCommand"
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Returns True only when the model is unlocked and at least one of the five selection
        ''' counts is above zero. For example, 0 points and 2 lines with the model unlocked gives
        ''' True, but a locked model gives False whatever is selected.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Dim Continuation As Boolean = False

            If SAPData.NumberSelectedPointObjects > 0 Then
                Continuation = True
            ElseIf SAPData.NumberSelectedLineObjects > 0 Then
                Continuation = True
            ElseIf SAPData.NumberSelectedAreaObjects > 0 Then
                Continuation = True
            ElseIf SAPData.NumberSelectedSolidObjects > 0 Then
                Continuation = True
            ElseIf SAPData.NumberSelectedNLLinkObjects > 0 Then
                Continuation = True
            End If

            If ModelIsUnlockedShared Then
                Return Continuation
            End If
            Return False
        End Function
    End Class
#End Region

#Region " Class cDescriptionAttribute "
    ''' <summary>
    ''' Fixes MyType to EditMoveViewModel, so descriptions made with this attribute belong to this
    ''' view model.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(EditMoveViewModel)
            End Get
        End Property
    End Class
#End Region

End Class
End Namespace
