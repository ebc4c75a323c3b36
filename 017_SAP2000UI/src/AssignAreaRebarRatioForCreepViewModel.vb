' Backs a dialog that assigns a rebar ratio for creep analysis to the selected area objects, with
' the ratio either taken from design or entered by the user as a fraction. The constructors
' restore the last chosen source from shared fields and then build the view. The ratio text box is
' wired up through SetTextBox together with the last saved ratio. Apply validates the view, copies
' the current values into the shared fields and passes those shared copies to CallBackDefinitions,
' so the next dialog opens with what was last applied. The Apply command is enabled only while the
' model is unlocked and at least one area object is selected.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class AssignAreaRebarRatioForCreepViewModel
    Inherits ViewModelBaseAssign
#Region "Fields"
    ''' <summary>
    ''' Current ratio source. SourceUserSpecifiedSelected reads it directly, so any write to it must
    ''' also raise a change for that property.
    ''' </summary>
    Private _Source As eSource
    Private _UserRatio As cValueDouble

    ''' <summary>
    ''' Shared by every instance for the life of the process, these carry the last applied source
    ''' and ratio into the next dialog. They start at UserSpecified and 0.0025, the same values
    ''' ResetFormToDefaultValues writes.
    ''' </summary>
    Private Shared SavedSource As eSource = eSource.UserSpecified
    Private Shared SavedUserRatio As Double = 0.0025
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
    ''' Only the source is restored here. SavedUserRatio reaches the ratio box later, when
    ''' SetTextBox handles UserRatio and passes it along with _UserRatio.
    ''' </summary>
    Private Sub DoNewActions()
        _Source = SavedSource
        CreateView(ViewEnum.AssignAreaRebarRatioForCreep, Nothing)
    End Sub

#Region "User Properties"
    Public Property Source As eSource
        Get
            Return _Source
        End Get
        Set(value As eSource)
            ' SourceUserSpecifiedSelected is computed from _Source, so it is notified as well;
            ' without that, anything bound to it would keep the old value.
            _Source = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.Source))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.SourceUserSpecifiedSelected))
        End Set
    End Property
    ''' <summary>
    ''' The attached rules require a value that is entered, passes the numeric check and is zero or
    ''' more, so a negative ratio is rejected before Apply.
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
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.UserRatio))
        End Set
    End Property
#End Region

#Region "Interface Properties"

    ''' <summary>
    ''' Each read builds a new command whose CanExecute checks the model lock and the area selection
    ''' count. Apply is always called with False, and this class never reads that flag.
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
    ''' True only for UserSpecified (2); FromDesign (1) gives False.
    ''' </summary>
    Public ReadOnly Property SourceUserSpecifiedSelected As Boolean
        Get
            Return _Source = eSource.UserSpecified
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAreaRebarRatioForCreep"
        End Get
    End Property
    Public ReadOnly Property txtAssignAreaRebarRatioforCreepAnalysis As String
        Get
            Return GetTranslation("Assign Area Rebar Ratio for Creep Analysis")
        End Get
    End Property

    Public ReadOnly Property txtVerticalRebarRatio As String
        Get
            Return GetTranslation("Vertical Rebar Ratio")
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
            Return eSAP2000HelpTopic.AssignShellReinforcingRatios
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.InstanceAssignShellReinforcingRatios
        End Get
    End Property

#End Region

#Region "Interface Methods"

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(UserRatio)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ''' <summary>
    ''' Writes the backing fields rather than the setters, so it raises all three notifications
    ''' itself, including SourceUserSpecifiedSelected, which follows _Source. The shared fields stay
    ''' unchanged until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _Source = eSource.UserSpecified
        _UserRatio.Value = 0.0025
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.Source))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.SourceUserSpecifiedSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.UserRatio))
    End Sub

    Protected Overrides Sub SaveSharedData()
        SavedSource = _Source
        SavedUserRatio = _UserRatio.Value
    End Sub

    ''' <summary>
    ''' ApplyCommand returns a fresh command on every read, so announcing a change to it makes
    ''' bindings fetch a new instance and evaluate its CanExecute again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFramePDeltaForceViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' With no view there is nothing to validate, and the assignment goes ahead. SaveSharedData
    ''' must run first because the callback receives the shared fields, not the instance fields.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            CallBackDefinitions.AssignAreaRebarRatioForCreep(SavedSource, SavedUserRatio)
        End If
    End Sub
    ''' <summary>
    ''' Returns False for a null box or for any property name other than UserRatio, and True once
    ''' the box has been set up.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        Dim origRefViewModel As Type = GetType(AssignAreaRebarRatioForCreepViewModel)
        Select Case propertyName
            Case NameOf(UserRatio)
                SetTextBoxDouble(oneTextBox, propertyName, origRefViewModel, cReflectionHelper.GetPropertyName(Function(obj As AssignAreaRebarRatioForCreepViewModel) obj.UserRatio), SavedUserRatio, _UserRatio)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The numeric values 1 and 2 are what the callback receives through SavedSource.
    ''' </summary>
    Public Enum eSource
        FromDesign = 1
        UserSpecified = 2
    End Enum


#End Region

#Region "AssignCommandDelegate Class"

    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Apply itself has no selection check in this class, so this is the only guard. With zero
        ''' selected area objects, or a locked model, the command is disabled.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class
#End Region
End Class
End Namespace
