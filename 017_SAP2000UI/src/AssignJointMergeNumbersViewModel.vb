' Backs a dialog that assigns one merge number to the currently selected point objects. Each
' constructor builds the view. The validated MergeNumber value is bound to a text box through
' SetTextBox, which also passes along the shared saved number. The Apply command is enabled only
' while the model is unlocked and points are selected. Applying validates the view, copies the
' entered number into the shared field, and hands that field to the assign callback, so the last
' applied number carries over to later instances.
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignJointMergeNumbersViewModel
    Inherits ViewModelBaseAssign

    Shared Sub New()
    End Sub

    ''' <summary>
    ''' Without an argument the view action is NotSpecified; both constructors finish base
    ''' construction before creating the view.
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
        CreateView(ViewEnum.AssignJointMergeNumbers, Nothing)
    End Sub

#Region "Public Properties"
    <UnitType(cDisplayUnit.eType.NoType)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                    GetType(ValueMustPassCheckNum_ValidationRule),
                    GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property MergeNumber As cValueInteger
        Get
            Return _MergeNumber
        End Get
        Set(value As cValueInteger)
            _MergeNumber = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointMergeNumbersViewModel)(Function(obj) obj.MergeNumber))
        End Set
    End Property
    Private _MergeNumber As cValueInteger

    ''' <summary>
    ''' Because it is Shared, the value outlives any single dialog instance and starts at 0 until
    ''' something is applied.
    ''' </summary>
    Private Shared SavedMergeNumber As Integer = 0

#End Region

#Region "Commands"
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Every read of this property builds a new command whose action calls Apply with
            ' fromOK left False.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Both conditions must hold: for example, an unlocked model with zero selected points
            ' still disables the command.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
        End Function
    End Class

#End Region

#Region "Translation Properties"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignMergeNumbers"
        End Get
    End Property

    Public ReadOnly Property txtAssignMergeNumbers As String
        Get
            Return GetTranslation("Assign Merge Numbers")
        End Get
    End Property
    Public ReadOnly Property txtPointObjectMergeNumber As String
        Get
            Return GetTranslation("Point Object Merge Number")
        End Get
    End Property
    Public ReadOnly Property txtMergeNumber As String
        Get
            Return GetTranslation("Merge Number")
        End Get
    End Property
#End Region

#Region "Override HelpTopic Properties"
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Assign_Joint_Merge_Numbers_dxh
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.HID_HELP_ASSIGN_JOINT_MERGE_NUMBERS
        End Get
    End Property
#End Region

#Region "Overrides"
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(MergeNumber)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedPointObjects
    End Function

    Protected Overrides Sub SaveSharedData()
        ' With no value object yet, the previously saved number is kept rather than reset.
        If _MergeNumber IsNot Nothing Then SavedMergeNumber = _MergeNumber.Value
    End Sub

    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointMergeNumbersViewModel)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' When no view exists, validation is skipped and the apply proceeds; otherwise a failed
        ' validation stops it.
        If _View Is Nothing OrElse MyBase.ValidateView(_View) Then
            SaveSharedData()
            ' The callback receives the shared field rather than the property, so SaveSharedData
            ' must run first or a stale number would be assigned.
            CallBackDefinitions.AssignJointMergeNumbers.Invoke(SavedMergeNumber)
        End If
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False
        Dim thisType As Type = GetType(AssignJointMergeNumbersViewModel)
        ' Only "MergeNumber" is handled; any other name returns False, which tells the caller no
        ' text box was configured.
        Select Case propertyName
            Case "MergeNumber"
                Dim propertyShort As String = cReflectionHelper.GetPropertyName(Of AssignJointMergeNumbersViewModel)(Function(obj) obj.MergeNumber)
                MyBase.SetTextBoxInteger(oneTextBox, propertyName, thisType, propertyShort, SavedMergeNumber, _MergeNumber)
                Return True
        End Select
        Return False
    End Function

#End Region

End Class
End Namespace
