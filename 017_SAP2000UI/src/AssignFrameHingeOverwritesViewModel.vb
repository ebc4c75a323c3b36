' Backs the Assign Frame Hinge Overwrites view: two section switches, an auto-subdivide option
' with a relative element length, and hinge behavior settings with a do-not-drop-load flag, a
' limiting negative stiffness ratio and a hinge-length option. Current values live in instance
' fields and are exposed as notifying properties. Private Shared Saved fields carry the last
' applied values from one instance to the next. Construction copies the saved values in before the
' view is created. Apply validates the view, writes the fields back through SaveSharedData, then
' passes the saved values to the AssignFrameHingeOverwrites callback.
Imports SAP2000
Imports System.Windows
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports SAP2000UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
Public Class AssignFrameHingeOverwritesViewModel
    Inherits ViewModelBaseAssign
#Region "Constructors"

    ''' <summary>
    ''' Passes -1 to the base constructor in place of an eViewAction; both constructors then run the
    ''' same setup.
    ''' </summary>
    Sub New()
        MyBase.New(-1)
        DoNewActions()
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Restores the five boolean fields from the shared saved values, then creates the view. The
    ''' fields are set first so that anything the view reads from the properties while it is built
    ''' sees the restored state. The two cValueDouble fields are not copied here; SetTextBox hands
    ''' their saved doubles to SetTextBoxDouble.
    ''' </summary>
    Private Sub DoNewActions()

        _IsAutoSubdivideParameters = SavedIsAutoSubdivideParameters
        _IsHingeBehaviorParameters = SavedIsHingeBehaviorParameters
        _IsAutoSubdivide = SavedIsAutoSubdivide
        _IsDoNotDropLoad = SavedIsDoNotDropLoad
        _UseHingeLengthOverwriteInstead = SavedUseHingeLengthOverwriteInstead

        CreateView(ViewEnum.AssignFrameHingeOverwrites, Nothing)

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Besides its own name, the setter notifies UseHingeLengthOverwriteInsteadIsEnabled, because
    ''' that flag is computed from this value.
    ''' </summary>
    Public Property IsAutoSubdivideParameters As Boolean
        Get
            Return _IsAutoSubdivideParameters
        End Get
        Set(ByVal value As Boolean)
            _IsAutoSubdivideParameters = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsAutoSubdivideParameters))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.UseHingeLengthOverwriteInsteadIsEnabled))
        End Set
    End Property

    Public Property IsHingeBehaviorParameters As Boolean
        Get
            Return _IsHingeBehaviorParameters
        End Get
        Set(ByVal value As Boolean)
            _IsHingeBehaviorParameters = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsHingeBehaviorParameters))
        End Set
    End Property

    ''' <summary>
    ''' The setter also notifies the inverse IsNotAutoSubdivide and the derived
    ''' UseHingeLengthOverwriteInsteadIsEnabled, since neither has a backing field of its own.
    ''' </summary>
    Public Property IsAutoSubdivide As Boolean
        Get
            Return _IsAutoSubdivide
        End Get
        Set(ByVal value As Boolean)
            _IsAutoSubdivide = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsAutoSubdivide))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotAutoSubdivide))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.UseHingeLengthOverwriteInsteadIsEnabled))
        End Set
    End Property

    Public Property RelativeLength As cValueDouble
        Get
            Return _RelativeLength
        End Get
        Set(ByVal value As cValueDouble)
            _RelativeLength = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.RelativeLength))
        End Set
    End Property

    ''' <summary>
    ''' The setter also notifies IsNotDoNotDropLoad, the inverse flag that bindings can use to
    ''' enable or disable dependent controls.
    ''' </summary>
    Public Property IsDoNotDropLoad As Boolean
        Get
            Return _IsDoNotDropLoad
        End Get
        Set(ByVal value As Boolean)
            _IsDoNotDropLoad = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsDoNotDropLoad))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotDoNotDropLoad))
        End Set
    End Property

    Public Property LimitingNegativeStiffnessRatio As cValueDouble
        Get
            Return _LimitingNegativeStiffnessRatio
        End Get
        Set(ByVal value As cValueDouble)
            _LimitingNegativeStiffnessRatio = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.LimitingNegativeStiffnessRatio))
        End Set
    End Property

    Public Property UseHingeLengthOverwriteInstead As Boolean
        Get
            Return _UseHingeLengthOverwriteInstead
        End Get
        Set(ByVal value As Boolean)
            _UseHingeLengthOverwriteInstead = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.UseHingeLengthOverwriteInstead))
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new AssignCommandDelegate around Apply. Its availability therefore comes
    ''' from the nested class's CanExecute, not from any state held on the command.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' The IsNot properties are plain negations of their backing fields, so they change only when
    ''' something raises a notification for them by name.
    ''' </summary>
    Public ReadOnly Property IsNotAutoSubdivideParameters As Boolean
        Get
            Return Not _IsAutoSubdivideParameters
        End Get
    End Property

    Public ReadOnly Property IsNotHingeBehaviorParameters As Boolean
        Get
            Return Not _IsHingeBehaviorParameters
        End Get
    End Property

    Public ReadOnly Property IsNotAutoSubdivide As Boolean
        Get
            Return Not _IsAutoSubdivide
        End Get
    End Property

    Public ReadOnly Property IsNotDoNotDropLoad As Boolean
        Get
            Return Not _IsDoNotDropLoad
        End Get
    End Property

    ''' <summary>
    ''' True only when both switches are on. For example, IsAutoSubdivideParameters True with
    ''' IsAutoSubdivide False gives False.
    ''' </summary>
    Public ReadOnly Property UseHingeLengthOverwriteInsteadIsEnabled As Boolean
        Get
            Return IsAutoSubdivideParameters AndAlso IsAutoSubdivide
        End Get
    End Property

    ''' <summary>
    ''' GetTranslation below takes the English text as its argument, and the txt properties return
    ''' its result for display.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameHingeOverwrites"
        End Get
    End Property

    Public ReadOnly Property txtAssignFrameHingeOverwrites As String
        Get
            Return GetTranslation("Assign Frame Hinge Overwrites")
        End Get
    End Property

    Public ReadOnly Property txtAllowChangestoTheseItems As String
        Get
            Return GetTranslation("Allow Changes to These Items")
        End Get
    End Property

    Public ReadOnly Property txtAutoSubdivideParameters As String
        Get
            Return GetTranslation("Auto Subdivide Parameters")
        End Get
    End Property

    Public ReadOnly Property txtHingeBehaviorParameters As String
        Get
            Return GetTranslation("Hinge Behavior Parameters")
        End Get
    End Property

    Public ReadOnly Property txtAutoSubdivide As String
        Get
            Return GetTranslation("Auto Subdivide")
        End Get
    End Property

    Public ReadOnly Property txtAutoSubdivideLineObjectsatHinges As String
        Get
            Return GetTranslation("Auto Subdivide Line Objects at Hinges")
        End Get
    End Property

    Public ReadOnly Property txtRelativeLengthofLineElementatHinge As String
        Get
            Return GetTranslation("Relative Length of Line Element at Hinge")
        End Get
    End Property

    Public ReadOnly Property txtHingeBehavior As String
        Get
            Return GetTranslation("Hinge Behavior  (Does Not Apply to Fiber Hinges)")
        End Get
    End Property

    Public ReadOnly Property txtDoNotAllowHingestoDropLoad As String
        Get
            Return GetTranslation("Do Not Allow Hinges to Drop Load")
        End Get
    End Property

    Public ReadOnly Property txtLimitingNegativeStiffnessRatio As String
        Get
            Return GetTranslation("Limiting Negative Stiffness Ratio")
        End Get
    End Property

    Public ReadOnly Property txtUseHingeLengthOverwriteInsteadifAvailable As String
        Get
            Return GetTranslation("Use Hinge Length Overwrite Instead, if Available")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignFrameHingeOverwrites
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignFrameHingeOverwrites
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Of all the values here, only the two cValueDouble values are not plain booleans, so they are
    ''' the ones notified again after a units change.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(RelativeLength)
        OnPropertyChanged(LimitingNegativeStiffnessRatio)
    End Sub

    ''' <summary>
    ''' Selection counts only frame objects, the same count that AssignCommandDelegate.CanExecute
    ''' checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function

    ''' <summary>
    ''' Writes the same defaults that the Saved fields start with (True, True, False, 0.02, False,
    ''' 0.1, True). It assigns the backing fields directly and sets Value on the existing
    ''' cValueDouble objects, which bypasses the setters. For that reason every property, including
    ''' each inverse and derived flag, is notified explicitly afterwards. The shared saved values
    ''' are left untouched until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _IsAutoSubdivideParameters = True
        _IsHingeBehaviorParameters = True
        _IsAutoSubdivide = False
        _RelativeLength.Value = 0.02
        _IsDoNotDropLoad = False
        _LimitingNegativeStiffnessRatio.Value = 0.1
        _UseHingeLengthOverwriteInstead = True

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsAutoSubdivideParameters))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsHingeBehaviorParameters))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsAutoSubdivide))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.UseHingeLengthOverwriteInsteadIsEnabled))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.RelativeLength))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsDoNotDropLoad))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.LimitingNegativeStiffnessRatio))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotAutoSubdivide))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotDoNotDropLoad))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.UseHingeLengthOverwriteInstead))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotAutoSubdivideParameters))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.IsNotHingeBehaviorParameters))
    End Sub
    ''' <summary>
    ''' Copies the current state into the Shared fields, so every later instance of this view model
    ''' in the process starts from these values. The cValueDouble fields contribute only their
    ''' Value.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedIsAutoSubdivideParameters = _IsAutoSubdivideParameters
        SavedIsHingeBehaviorParameters = _IsHingeBehaviorParameters
        SavedIsAutoSubdivide = _IsAutoSubdivide
        SavedRelativeLength = _RelativeLength.Value
        SavedIsDoNotDropLoad = _IsDoNotDropLoad
        SavedLimitingNegativeStiffnessRatio = _LimitingNegativeStiffnessRatio.Value
        SavedUseHingeLengthOverwriteInstead = _UseHingeLengthOverwriteInstead
    End Sub

    ''' <summary>
    ''' The getter returns a fresh command on every read. Raising a PropertyChanged notification for
    ''' ApplyCommand is what makes a binding fetch a command again and query CanExecute against the
    ''' current lock and selection state.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameHingeOverwritesViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' With no view attached, validation is skipped and the apply goes ahead.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' Saving first means the callback receives the shared values, which now equal the
            ' fields. A later instance then starts from what was last applied.
            SaveSharedData()

            ' The arguments are passed positionally in the callback's fixed order, with the two
            ' doubles in the fourth and sixth places.
            CallBackDefinitions.AssignFrameHingeOverwrites.Invoke(SavedIsAutoSubdivideParameters, SavedIsHingeBehaviorParameters, SavedIsAutoSubdivide, SavedRelativeLength, SavedIsDoNotDropLoad, SavedLimitingNegativeStiffnessRatio, SavedUseHingeLengthOverwriteInstead)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a missing text box or for any property name other than the two numeric
    ''' ones. For those two names it returns True after passing SetTextBoxDouble the view property
    ''' name, the S_HingeOverwrites type, the matching member name on that type, the saved double
    ''' and the backing cValueDouble.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim objCSIMDI_S_HingeOverwrites As Type = GetType(CSIMDIForm.SAP2000Form.S_HingeOverwrites)
        Select Case propertyName
            Case "RelativeLength"
                ' The view property RelativeLength pairs with the member named
                ' AutoSubdivideRelLength on S_HingeOverwrites, so the two names differ here.
                SetTextBoxDouble(oneTextBox, propertyName, objCSIMDI_S_HingeOverwrites, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_HingeOverwrites) obj.AutoSubdivideRelLength), SavedRelativeLength, _RelativeLength)
                Return True
            Case "LimitingNegativeStiffnessRatio"
                SetTextBoxDouble(oneTextBox, propertyName, objCSIMDI_S_HingeOverwrites, cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_HingeOverwrites) obj.LimitingNegativeStiffnessRatio), SavedLimitingNegativeStiffnessRatio, _LimitingNegativeStiffnessRatio)
                Return True
        End Select
        Return False
    End Function

#End Region

#Region "Public Class"

    ''' <summary>
    ''' A nested command whose availability does not depend on the parameter. It is enabled only
    ''' while ModelIsUnlockedShared is true and at least one frame object is selected.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
        End Function
    End Class

#End Region

#Region "Fields"

    Private _IsAutoSubdivideParameters As Boolean
    Private _IsHingeBehaviorParameters As Boolean
    Private _IsAutoSubdivide As Boolean
    ''' <summary>
    ''' The two cValueDouble fields are not created in this class. ResetFormToDefaultValues and
    ''' SaveSharedData reach through them to Value.
    ''' </summary>
    Private _RelativeLength As cValueDouble
    Private _IsDoNotDropLoad As Boolean
    Private _LimitingNegativeStiffnessRatio As cValueDouble
    Private _UseHingeLengthOverwriteInstead As Boolean

#End Region

#Region "Saved Properties"

    ''' <summary>
    ''' These are the starting values for the first instance in a process. After that they hold
    ''' whatever was last applied, and the same values appear again as the form defaults in
    ''' ResetFormToDefaultValues.
    ''' </summary>
    Private Shared SavedIsAutoSubdivideParameters As Boolean = True
    Private Shared SavedIsHingeBehaviorParameters As Boolean = True
    Private Shared SavedIsAutoSubdivide As Boolean = False
    Private Shared SavedRelativeLength As Double = 0.02
    Private Shared SavedIsDoNotDropLoad As Boolean = False
    Private Shared SavedLimitingNegativeStiffnessRatio As Double = 0.1
    Private Shared SavedUseHingeLengthOverwriteInstead As Boolean = True

#End Region

End Class
End Namespace
