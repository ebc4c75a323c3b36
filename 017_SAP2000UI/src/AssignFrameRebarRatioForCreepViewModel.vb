' Backs a dialog that sets the longitudinal rebar ratio used in creep analysis for the selected
' frame objects, either from design or from a user-entered fraction. Construction restores the
' last chosen source from a shared field before the view is created. The ratio box is set up
' through SetTextBox with the last saved ratio. Apply validates the view, stores the current
' values in the shared fields and sends those stored values to CallBackDefinitions, so the choice
' carries over to the next dialog. The Apply command is enabled only while the model is unlocked
' and at least one frame object is selected.
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignFrameRebarRatioForCreepViewModel
    Inherits ViewModelBaseAssign
#Region "Fields"
    ''' <summary>
    ''' Current source choice, read directly by SourceUserSpecifiedSelected. Any code that writes it
    ''' must also raise that property's change.
    ''' </summary>
    Private _Source As eSource
    Private _UserRatio As cValueDouble

    ''' <summary>
    ''' These persist across instances for the whole process. Their starting values, FromDesign and
    ''' 0.01, match what ResetFormToDefaultValues restores, so a reset returns the form to the
    ''' first-use state.
    ''' </summary>
    Private Shared SavedSource As eSource = eSource.FromDesign
    Private Shared SavedUserRatio As Double = 0.01
#End Region

    Public Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Restores only the source. _UserRatio is paired with SavedUserRatio later, in SetTextBox.
    ''' </summary>
    Private Sub DoNewActions()
        _Source = SavedSource
        CreateView(ViewEnum.AssignFrameRebarRatioForCreep, Nothing)
    End Sub

    ''' <summary>
    ''' FromDesign is 1 and UserSpecified is 2. These are the values the callback gets through
    ''' SavedSource.
    ''' </summary>
    Public Enum eSource
        FromDesign = 1
        UserSpecified = 2
    End Enum

#Region "User Properties"
    Public Property Source As eSource
        Get
            Return _Source
        End Get
        Set(value As eSource)
            ' The second notification is needed because SourceUserSpecifiedSelected is derived
            ' from _Source and has no change event of its own.
            _Source = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.Source))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.SourceUserSpecifiedSelected))
        End Set
    End Property
    ''' <summary>
    ''' Input must be present, pass the numeric check and be zero or greater, so negative ratios
    ''' never reach Apply.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Fraction), MultiValueConverter(GetType(TextBoxUnitConverter)),
     Validation({GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule),
                 GetType(GreaterThanOrEqualToZero_ValidationRule)})>
    Public Property UserRatio As cValueDouble
        Get
            Return _UserRatio
        End Get
        Set(value As cValueDouble)
            _UserRatio = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.UserRatio))
        End Set
    End Property
#End Region

#Region "Interface Properties"

    ''' <summary>
    ''' Builds a new command on each read. Its CanExecute requires an unlocked model and at least
    ''' one selected frame object.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
    ''' <summary>
    ''' Returns True only for UserSpecified. With the default FromDesign it is False.
    ''' </summary>
    Public ReadOnly Property SourceUserSpecifiedSelected As Boolean
        Get
            Return _Source = eSource.UserSpecified
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameRebarRatioForCreep"
        End Get
    End Property
    Public ReadOnly Property txtAssignFrameRebarRatioforCreepAnalysis As String
        Get
            Return GetTranslation("Assign Frame Rebar Ratio for Creep Analysis")
        End Get
    End Property

    Public ReadOnly Property txtLongitudinalRebarRatio As String
        Get
            Return GetTranslation("Longitudinal Rebar Ratio")
        End Get
    End Property

    Public ReadOnly Property txtFromDesign As String
        Get
            Return GetTranslation("From Design")
        End Get
    End Property

    Public ReadOnly Property txtUserSpecifiedRatio As String
        Get
            Return GetTranslation("User Specified Ratio")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignFrameReinforcingRatios
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.InstanceAssignFrameReinforcingRatios
        End Get
    End Property

#End Region

#Region "Interface Methods"

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(UserRatio)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function

    ''' <summary>
    ''' Bypasses the setters and writes the fields directly, so all three notifications are raised
    ''' here by hand. The shared fields keep their old values until Apply runs.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _Source = eSource.FromDesign
        _UserRatio.Value = 0.01
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.Source))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.SourceUserSpecifiedSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.UserRatio))
    End Sub

    ''' <summary>
    ''' Apply's callback reads these shared fields, not _Source and _UserRatio, so this must run
    ''' before the callback.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSource = _Source
        SavedUserRatio = _UserRatio.Value
    End Sub

    ''' <summary>
    ''' Because a fresh command is built on each read of ApplyCommand, the property-change
    ''' notification is what makes bindings fetch a new one and evaluate CanExecute again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFramePDeltaForceViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' When there is no view, validation is skipped and the assignment goes ahead. There is no
    ''' selection check here; the command's CanExecute is the only guard. The fromOK flag is unused.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            CallBackDefinitions.AssignFrameRebarRatioForCreep(SavedSource, SavedUserRatio)
        End If
    End Sub
    ''' <summary>
    ''' Handles only UserRatio and returns True for it. A null box, or any other name, returns
    ''' False.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        Dim origRefViewModel As Type = GetType(AssignFrameRebarRatioForCreepViewModel)
        Select Case propertyName
            Case NameOf(UserRatio)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As AssignFrameRebarRatioForCreepViewModel) obj.UserRatio), SavedUserRatio, _UserRatio)
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "AssignCommandDelegate Class"

    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Counts frame objects rather than area objects. For example, with the model unlocked but
        ''' zero frames selected, this returns False and Apply cannot run from the command.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
        End Function
    End Class
#End Region
End Class
End Namespace
