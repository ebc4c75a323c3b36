' Drives a dialog that assigns one property modifier to the selected nonlinear link objects. The
' modifier text box is tied to the Modifier value object through SetTextBox, together with a
' shared SavedModifier, so the last applied value carries over to later instances of the dialog.
' Apply validates the view when there is one, copies the value into the shared field, and passes
' it to the assign callback. The Apply command is enabled only while the model is unlocked and at
' least one link object is selected.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLinkPropertyModifiersViewModel
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Holds the value bound to the modifier text box; SaveSharedData and ResetFormToDefaultValues
    ''' read its Value, so it must be assigned before either runs.
    ''' </summary>
    Private _Modifier As cValueDouble

    'static variables that retain their values
    Private Shared SavedModifier As Double = 1.0

#Region "Public Interface"

    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        Me.CreateView(ViewEnum.AssignLinkPropertyModifiers, Nothing)
    End Sub

    Public Property Modifier As cValueDouble
        Get
            Return _Modifier
        End Get
        Set(value As cValueDouble)

            _Modifier = value

            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLinkPropertyModifiersViewModel, cValueDouble)(Function(obj As AssignLinkPropertyModifiersViewModel) obj.Modifier))
        End Set
    End Property

    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new command object is built on every read, so raising CanExecuteChanged only
            ' reaches bindings once they fetch the command again.
            Return New AssignCommandDelegate(Sub()
                                                 Apply()
                                             End Sub)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignLinkPropertyModifiers"
        End Get
    End Property

#End Region

#Region "Form Labels"

    Public ReadOnly Property txtAssignLinkPropertyModifiers() As String
        Get
            Return GetTranslation("Assign Link Property Modifier")
        End Get
    End Property

    Public ReadOnly Property txtPropertyModifiersforAnalysis() As String
        Get
            Return GetTranslation("Property Modifier for Analysis")
        End Get
    End Property

    Public ReadOnly Property txtLinkPropertyModifier() As String
        Get
            Return GetTranslation("Property Modifier")
        End Get
    End Property
#End Region

#Region "View Model Abstract Members"

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DMLinkPropMod
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DMLinkPropMod
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' Raised so the modifier field refreshes after a unit change.
        Me.OnPropertyChanged(Modifier)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedNLLinkObjects
    End Function

    Protected Overrides Sub SaveSharedData()
        'save current values to static variables
        SavedModifier = _Modifier.Value
    End Sub

    Private Sub ResetFormToDefaultValues()

        'load default values
        _Modifier.Value = 1.0
        ' The backing field's Value is changed directly, so this notification is what makes the
        ' text box show the reset value.
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLinkPropertyModifiersViewModel, cValueDouble)(Function(obj As AssignLinkPropertyModifiersViewModel) obj.Modifier))

    End Sub

    Protected Overrides Sub UpdateApply()
        ' The notification on the next line makes the view read a fresh ApplyCommand and
        ' re-evaluate CanExecute, because the instance raised here is new and not bound to
        ' anything.
        Me.ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLinkPropertyModifiersViewModel, AssignCommandDelegate)(Function(obj As AssignLinkPropertyModifiersViewModel) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view, validation is skipped and the apply goes ahead; with a view, ValidateView
        ' must pass.
        If IsNothing(_View) OrElse ValidateView(_View) Then

            ' Stores the value before the callback, so a later dialog reopens with the value that
            ' was applied.
            SaveSharedData()

            CallBackDefinitions.AssignNLLinkPropertyModifiers.Invoke(_Modifier.Value)
        End If
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If IsNothing(oneTextBox) Then Return False

        ' The struct type and the name of its sf array member are handed to SetTextBoxDouble along
        ' with the saved value and the bound field.
        Dim structType As Type = GetType(CSIMDIForm.SAP2000Form.TYFModifier)
        Dim arrayName As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYFModifier, Double())(Function(obj As CSIMDIForm.SAP2000Form.TYFModifier) obj.sf)

        Select Case propertyName
            ' Must match the Modifier property name; any other name returns False and the text box
            ' is left untouched.
            Case "Modifier"
                SetTextBoxDouble(oneTextBox, propertyName, structType, arrayName, SavedModifier, _Modifier)
                Return True
            Case Else
                Return False
        End Select

    End Function


    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Depends only on shared state, not on this view model's fields.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedNLLinkObjects > 0
        End Function

    End Class

#End Region

End Class
End Namespace
