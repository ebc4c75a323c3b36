' Backs the dialog that assigns end length offsets to the selected frame objects, holding an Auto
' or User option, the I-end and J-end lengths and a rigid zone factor. Each instance starts from
' shared Saved fields that outlive any one dialog: the constructor restores the option from them,
' and SetTextBox passes the saved numbers to SetTextBoxDouble together with the matching field.
' Apply validates the view when there is one, copies the current values into the shared fields and
' passes those shared values to CallBackDefinitions.AssignFrameEndLengthOffsets. The Apply command
' is enabled only while the model is unlocked and at least one frame object is selected.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignFrameEndLengthOffsetsViewModel
    Inherits ViewModelBaseAssign
    ''' <summary>
    ''' The values 1 and 2 are set explicitly, and the dialog switches between them through
    ''' EndLengthAutoSelected and EndLengthUserSelected.
    ''' </summary>
    Public Enum eEndLengthOption
        Auto = 1
        User = 2
    End Enum
    Private _EndLengthOption As eEndLengthOption
    Private _LengthI As ViewModelBase.cValueDouble
    Private _LengthJ As ViewModelBase.cValueDouble
    Private _RigidZone As ViewModelBase.cValueDouble
    ''' <summary>
    ''' These fields are shared by all instances, so the last applied values come back the next time
    ''' the dialog opens. They change only in SaveSharedData, and their starting values match what
    ''' ResetFormToDefaultValues writes.
    ''' </summary>
    Shared SavedEndLengthOption As eEndLengthOption = eEndLengthOption.Auto
    Shared SavedLengthI As Double = 0
    Shared SavedLengthJ As Double = 0
    Shared SavedRigidZone As Double = 0.5

    Public Sub New()
        MyBase.New(-1)
        ' Both constructors end here, so the saved option is in place before the view is created.
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        ' The option is restored before CreateView, so the view is built with the last applied
        ' choice. The three numbers are not read here; they reach the view through SetTextBox.
        _EndLengthOption = SavedEndLengthOption
        CreateView(ViewEnum.AssignFrameEndLengthOffsets, Nothing)
    End Sub

    Public Property EndLengthOption As eEndLengthOption
        Get
            Return _EndLengthOption
        End Get
        Set(value As eEndLengthOption)
            _EndLengthOption = value
            ' Two derived booleans depend on this option, so they are notified as well. For
            ' example, setting User makes EndLengthAutoSelected False and EndLengthUserSelected
            ' True.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, eEndLengthOption)(Function(obj) obj.EndLengthOption)) 'notify of change
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, Boolean)(Function(obj) obj.EndLengthAutoSelected)) 'notify of change
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, Boolean)(Function(obj) obj.EndLengthUserSelected)) 'notify of change
        End Set
    End Property
    ''' <summary>
    ''' LengthI uses distance units, the text box unit converter and three validation rules: input
    ''' present, numeric check and not negative. LengthJ carries the same set, while RigidZone has
    ''' no attributes.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Distance), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property LengthI() As ViewModelBase.cValueDouble
        Get
            Return _LengthI
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _LengthI = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthI)) 'notify of change
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Distance), MultiValueConverter(GetType(TextBoxUnitConverter)), Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property LengthJ() As ViewModelBase.cValueDouble
        Get
            Return _LengthJ
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _LengthJ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthJ)) 'notify of change
        End Set
    End Property
    Public Property RigidZone() As ViewModelBase.cValueDouble
        Get
            Return _RigidZone
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _RigidZone = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.RigidZone)) 'notify of change
        End Set
    End Property
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new command object is built on every read, and its CanExecute checks the lock and
            ' selection state at the moment it is called.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public Overloads ReadOnly Property ResetFormToDefaultValuesCommand() As ViewModelBase.DelegateCommand
        Get
            Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    Public ReadOnly Property EndLengthAutoSelected() As Boolean
        Get
            ' This is True only for Auto, and EndLengthUserSelected is True only for User, so
            ' exactly one of the pair is True for either enum value.
            Return (_EndLengthOption = eEndLengthOption.Auto)
        End Get
    End Property
    Public ReadOnly Property EndLengthUserSelected() As Boolean
        Get
            Return (_EndLengthOption = eEndLengthOption.User)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignFrameEndLengthOffsets"
        End Get
    End Property
    Public ReadOnly Property txtAssignFrameEndLengthOffsets() As String
        Get
            Return GetTranslation("Assign Frame End Length Offsets")
        End Get
    End Property
    Public ReadOnly Property txtOptionsforEndOffsetAlongLength() As String
        Get
            Return GetTranslation("Options for End Offset Along Length")
        End Get
    End Property
    Public ReadOnly Property txtAutomaticfromConnectivity() As String
        Get
            Return GetTranslation("Automatic from Connectivity")
        End Get
    End Property
    Public ReadOnly Property txtUserDefinedLengths() As String
        Get
            Return GetTranslation("User Defined Lengths")
        End Get
    End Property
    Public ReadOnly Property txtParameters() As String
        Get
            Return GetTranslation("Parameters")
        End Get
    End Property
    Public ReadOnly Property txtUserDefinedLengthOffsetatEndI() As String
        Get
            Return GetTranslation("User Defined Length Offset at End-I")
        End Get
    End Property
    Public ReadOnly Property txtUserDefinedLengthOffsetatEndJ() As String
        Get
            Return GetTranslation("User Defined Length Offset at End-J")
        End Get
    End Property
    Public ReadOnly Property txtRigidZoneFactor() As String
        Get
            Return GetTranslation("Rigid Zone Factor")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.hcAssignFrameEndLengthOffsets
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hcBridgeAssignFrameEndLengthOffsets
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' The value objects themselves, not property names, are passed to the base overload so
        ' their shown values can follow the new units.
        MyBase.OnPropertyChanged(LengthI)
        MyBase.OnPropertyChanged(LengthJ)
        MyBase.OnPropertyChanged(RigidZone)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function
    ''' <summary>
    ''' Only the Value of the existing fields is written, so _LengthI, _LengthJ and _RigidZone must
    ''' already be assigned. The setters are bypassed, so every notification, including the two
    ''' derived booleans, is raised by hand below. The shared Saved values stay as they are until
    ''' Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _EndLengthOption = eEndLengthOption.Auto
        _LengthI.Value = 0
        _LengthJ.Value = 0
        _RigidZone.Value = 0.5
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, eEndLengthOption)(Function(obj) obj.EndLengthOption)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthI)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthJ)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.RigidZone)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, Boolean)(Function(obj) obj.EndLengthAutoSelected)) 'notify of change
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, Boolean)(Function(obj) obj.EndLengthUserSelected)) 'notify of change
    End Sub
    Protected Overrides Sub SaveSharedData()
        ' Apply reads these shared fields right after this call, so the values sent to the model
        ' are the same ones the next dialog starts from.
        SavedEndLengthOption = _EndLengthOption
        SavedLengthI = _LengthI.Value
        SavedLengthJ = _LengthJ.Value
        SavedRigidZone = _RigidZone.Value
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        ' Raising a change for ApplyCommand makes bindings read the property again and re-check
        ' CanExecute after the lock or selection changes.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand)) 'notify of change 
    End Sub
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view there is nothing to validate and the values go straight through. With a
        ' view, a failed validation leaves both the shared values and the model unchanged.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            ' The flag is True only for Auto, but the user lengths are passed either way. For
            ' example, Auto with LengthI 2 still sends True, 2, LengthJ and RigidZone.
            Dim B_AutoLength As Boolean = (SavedEndLengthOption = eEndLengthOption.Auto)
            CallBackDefinitions.AssignFrameEndLengthOffsets(B_AutoLength, SavedLengthI, SavedLengthJ, SavedRigidZone)
        End If
    End Sub
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' Returns True only for the three names handled below; a null text box or any other name
        ' gives False.
        If oneTextBox Is Nothing Then Return False
        Select Case propertyName
            Case "LengthI"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignFrameEndLengthOffsetsViewModel), cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthI), SavedLengthI, _LengthI)
            Case "LengthJ"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(AssignFrameEndLengthOffsetsViewModel), cReflectionHelper.GetPropertyName(Of AssignFrameEndLengthOffsetsViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.LengthJ), SavedLengthJ, _LengthJ)
            Case "RigidZone"
                ' The rigid zone box takes its type and property name from S_LINEOBJECTS.RZ, not
                ' from this class as LengthI and LengthJ do. It is still paired with
                ' SavedRigidZone and _RigidZone.
                SetTextBoxDouble(oneTextBox, propertyName, GetType(CSIMDIForm.SAP2000Form.S_LINEOBJECTS), cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_LINEOBJECTS, Double)(Function(obj) obj.RZ), SavedRigidZone, _RigidZone)
            Case Else
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' CanExecute in this nested command ignores its parameter and requires both an unlocked model
    ''' and at least one selected frame object.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand
        Public Sub New(action As System.Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return (ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0)
        End Function
    End Class
End Class
End Namespace
