Imports ZENLELIX
Imports ZENLELIX.Core.UI
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
Partial Public Class AssignAreaMassViewModel
Inherits ViewModelBaseAssign

    ''' <summary>
    ''' These shared values outlive each screen, and the first time a screen opens they are zero
    ''' mass and Replace.
    ''' </summary>
    Private Shared SavedMass As Double = 0.0

    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    Public Sub New()
        MyBase.New(eViewAction.NotDefined)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        ' The field is set instead of the property, so no change notifications fire before the
        ' view exists.
        _ApplyOption = SavedApplyOption
        CreateView(ViewEnum.AssignAreaMass)
    End Sub

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(Mass)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    Protected Overrides Sub SaveSharedData()
        ' _Mass must already hold a value, for example one set through SetTextBox.
        SavedMass = _Mass.Value
        SavedApplyOption = _ApplyOption
    End Sub

    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(Function(obj As AssignAreaMassViewModel) obj.ApplyCommand)
    End Sub

    ''' <summary>
    ''' Define the actions for this View
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) = True Then
            'save values for next launch of viewmodel
            SaveSharedData()

            ' The saved mass is passed even when Delete is chosen.
            CallBackDefinitions.AssignAreaMass(SavedMass, SavedApplyOption)
        End If
    End Sub

    ''' <summary>
    ''' Call to syncronize viewmodel with textbox with error checking. True when used in viewcode event handler to synchronize VM
    ''' </summary>
    ''' <param name="oneTextBox"></param>
    ''' <param name="propertyName"></param>
    ''' <returns>true if property is used here</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False
        ' The mass text is checked against the mpa member of TYSMass.
        Dim ParentType As Type = GetType(TYSMass)
        Select Case propertyName
            Case "Mass"
                Dim TypePropertyName As String = ZenvoTia.cReflectionHelper.GetPropertyName(Function(obj As TYSMass) obj.mpa)
                SetTextBoxDouble(oneTextBox, propertyName, ParentType, TypePropertyName, SavedMass, _Mass)
            Case Else
                Return False
        End Select
        Return True
    End Function

End Class
End Namespace
