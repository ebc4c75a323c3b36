Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignFrameEndSkewsViewModel
    Inherits ViewModelBaseAssign
    Private _SkewI As ViewModelBase.cValueDouble
    Private _SkewJ As ViewModelBase.cValueDouble
    ''' <summary>
    ''' These fields are shared by all instances, so the last applied angles return when the dialog
    ''' opens again. Both start at 0, the same value ResetFormToDefaultValues writes.
    ''' </summary>
    Shared SavedSkewI As Double = 0
    Shared SavedSkewJ As Double = 0

    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        ' Unlike the end length offsets dialog there is no option to restore, so only the view is
        ' created.
        CreateView(ViewEnum.AssignFrameEndSkews, Nothing)
    End Sub

    Public Property SkewI() As ViewModelBase.cValueDouble
        Get
            Return _SkewI
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _SkewI = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndSkewsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.SkewI)) 'notify of change
        End Set
    End Property
    Public Property SkewJ() As ViewModelBase.cValueDouble
        Get
            Return _SkewJ
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _SkewJ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndSkewsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.SkewJ)) 'notify of change
        End Set
    End Property
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new command is built on each read, and its CanExecute checks the lock and
            ' selection at call time.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public Overloads ReadOnly Property ResetFormToDefaultValuesCommand() As ViewModelBase.DelegateCommand
        Get
            Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignFrameEndSkews"
        End Get
    End Property
    Public ReadOnly Property txtAssignFrameEndSkews() As String
        Get
            Return GetTranslation("Assign Frame End Skews")
        End Get
    End Property
    Public ReadOnly Property txtAngleBetween3AxisandFrameObjectEnds() As String
        Get
            Return GetTranslation("Angle Between 3-Axis and Frame Object Ends")
        End Get
    End Property
    Public ReadOnly Property txtAngleatEndI() As String
        Get
            Return GetTranslation("Angle at End-I")
        End Get
    End Property
    Public ReadOnly Property txtAngleatEndJ() As String
        Get
            Return GetTranslation("Angle at End-J")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.hcAssignFrameEndSkews
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hcBridgeAssignFrameEndSkews
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' The value objects are passed to the base overload so the shown angles can follow a unit
        ' change.
        MyBase.OnPropertyChanged(SkewI)
        MyBase.OnPropertyChanged(SkewJ)
    End Sub
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function
    ''' <summary>
    ''' Only the Value of the existing fields is written and the setters are bypassed, so the change
    ''' notices are raised by hand. The shared angles change only on Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _SkewI.Value = 0
        _SkewJ.Value = 0
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndSkewsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.SkewI)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndSkewsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.SkewJ)) 'notify of change
    End Sub
    Protected Overrides Sub SaveSharedData()
        SavedSkewI = _SkewI.Value
        SavedSkewJ = _SkewJ.Value
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndSkewsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand)) 'notify of change 
    End Sub
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view the angles are applied without validation; a failed validation skips both
        ' saving and the callback.
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' Saving first means the callback gets the same numbers the next dialog will start
            ' from.
            SaveSharedData()
            CallBackDefinitions.AssignFrameEndSkews(SavedSkewI, SavedSkewJ)
        End If
    End Sub
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' Returns True only for SkewI and SkewJ; a null text box or another name gives False. Both
        ' boxes take their type and property name from S_LINEOBJECTS rather than from this class.
        If oneTextBox Is Nothing Then Return False
        Select Case propertyName
            Case "SkewI"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.S_LINEOBJECTS), cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_LINEOBJECTS, Double)(Function(obj) obj.SkewI), SavedSkewI, _SkewI)
            Case "SkewJ"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.S_LINEOBJECTS), cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_LINEOBJECTS, Double)(Function(obj) obj.SkewJ), SavedSkewJ, _SkewJ)
            Case Else
                Return False
        End Select
        Return True
    End Function

    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' The parameter is ignored; an unlocked model and at least one selected frame object
            ' are both required.
            Return (ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0)
        End Function
    End Class
End Class
End Namespace
