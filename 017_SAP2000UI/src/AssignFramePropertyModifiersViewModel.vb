' Backs the form that assigns eight analysis modifiers to the selected frame objects: axial area,
' two shear areas, torsion, two moments of inertia, mass and weight. Each value lives in a
' cValueDouble field behind a property that raises change notification, and SetTextBox ties each
' named text box to its field and to a class-wide saved value. Applying validates the view, copies
' the current values into the shared saved fields, packs them in a fixed slot order into a
' modifier structure and hands that to a callback. The shared saved fields outlive any one
' instance, so values applied on one form are what the next form's SetTextBox receives.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia.cReflectionHelper

Namespace SAP2000UI
''' <summary>
''' View model for the frame property modifiers form; the base class supplies the view, units,
''' validation and help plumbing that the overrides below plug into.
''' </summary>
Public Class AssignFramePropertyModifiersViewModel
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Backing field for the axial area modifier; ResetFormToDefaultValues and SaveSharedData both
    ''' read its Value, so it must be assigned before either runs.
    ''' </summary>
    Private _Area As ViewModelBase.cValueDouble
    Private _ShearArea2 As ViewModelBase.cValueDouble
    Private _ShearArea3 As ViewModelBase.cValueDouble
    Private _Torsion As ViewModelBase.cValueDouble
    Private _Moment22 As ViewModelBase.cValueDouble
    Private _Moment33 As ViewModelBase.cValueDouble
    Private _Mass As ViewModelBase.cValueDouble
    Private _Weight As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Parameterless form used where no particular view action is requested; both constructors end
    ''' in the same view creation.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.ViewActionNone)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()
        ' Creates the view for this form with no extra argument, after the base constructor has
        ' recorded the view action.
        CreateView(ViewEnum.AssignFramePropertyModifiers, Nothing)
    End Sub

    Public Property Area As ViewModelBase.cValueDouble
        Get
            Return _Area
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Area = value
            ' The name is taken from a lambda rather than a literal, so renaming the property
            ' keeps the notification in step.
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Area))
        End Set
    End Property
    Public Property ShearArea2 As ViewModelBase.cValueDouble
        Get
            Return _ShearArea2
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _ShearArea2 = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.ShearArea2))
        End Set
    End Property
    Public Property ShearArea3 As ViewModelBase.cValueDouble
        Get
            Return _ShearArea3
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _ShearArea3 = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.ShearArea3))
        End Set
    End Property
    Public Property Torsion As ViewModelBase.cValueDouble
        Get
            Return _Torsion
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Torsion = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Torsion))
        End Set
    End Property
    Public Property Moment22 As ViewModelBase.cValueDouble
        Get
            Return _Moment22
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Moment22 = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Moment22))
        End Set
    End Property
    Public Property Moment33 As ViewModelBase.cValueDouble
        Get
            Return _Moment33
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Moment33 = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Moment33))
        End Set
    End Property
    Public Property Mass As ViewModelBase.cValueDouble
        Get
            Return _Mass
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Mass = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Mass))
        End Set
    End Property
    Public Property Weight As ViewModelBase.cValueDouble
        Get
            Return _Weight
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _Weight = value
            OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Weight))
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new command whose action applies without the OK flag; enablement comes
    ''' from AssignCommandDelegate.CanExecute.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Apply(False)
                                             End Sub)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand As ViewModelBase.DelegateCommand
        Get
            ' Runs the reset that puts every modifier back to 1.
            Return New ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            ' Key that scopes the GetTranslation lookups below.
            Return "AssignFramePropertyModifiers"
        End Get
    End Property
    Public ReadOnly Property txtAssignFramePropertyModifiers As String
        Get
            ' The English text is passed to GetTranslation and the translated string is what the
            ' label binds to.
            Return GetTranslation("Assign Frame Property Modifiers")
        End Get
    End Property
    Public ReadOnly Property txtPropertyModifiersforAnalysis As String
        Get
            Return GetTranslation("Property Modifiers for Analysis")
        End Get
    End Property
    Public ReadOnly Property txtCrosssectionAxialArea As String
        Get
            Return GetTranslation("Cross-section (Axial) Area")
        End Get
    End Property
    Public ReadOnly Property txtShearAreain2Direction As String
        Get
            Return GetTranslation("Shear Area in 2 Direction")
        End Get
    End Property
    Public ReadOnly Property txtShearAreain3Direction As String
        Get
            Return GetTranslation("Shear Area in 3 Direction")
        End Get
    End Property
    Public ReadOnly Property txtTorsionalConstant As String
        Get
            Return GetTranslation("Torsional Constant")
        End Get
    End Property
    Public ReadOnly Property txtMomentofInertiaabout2Axis As String
        Get
            Return GetTranslation("Moment of Inertia about 2-Axis")
        End Get
    End Property
    Public ReadOnly Property txtMomentofInertiaabout3Axis As String
        Get
            Return GetTranslation("Moment of Inertia about 3-Axis")
        End Get
    End Property
    Public ReadOnly Property txtMass As String
        Get
            Return GetTranslation("Mass")
        End Get
    End Property
    Public ReadOnly Property txtWeight As String
        Get
            Return GetTranslation("Weight")
        End Get
    End Property

    ''' <summary>
    ''' Help topic shown for this form inside SAP2000.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htpAssignFramePropertyModifiers
        End Get
    End Property

    ''' <summary>
    ''' Help topic used when the form runs under the bridge product.
    ''' </summary>
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.htpBridgeAssignFramePropertyModifiers
        End Get
    End Property

    ''' <summary>
    ''' After a units change, raises notification for each of the eight values so bound text boxes
    ''' redisplay them in the new units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(Area)
        OnPropertyChanged(ShearArea2)
        OnPropertyChanged(ShearArea3)
        OnPropertyChanged(Torsion)
        OnPropertyChanged(Moment22)
        OnPropertyChanged(Moment33)
        OnPropertyChanged(Mass)
        OnPropertyChanged(Weight)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' The base class uses this count of selected frame objects, not of any other object type.
        Return SAPData.NumberSelectedFrameObjects
    End Function
    ''' <summary>
    ''' Shared across every instance, these hold the last applied modifiers; each starts at 1, the
    ''' unmodified factor, until a first Apply.
    ''' </summary>
    Private Shared SavedArea As Double = 1
    Private Shared SavedShearArea2 As Double = 1
    Private Shared SavedShearArea3 As Double = 1
    Private Shared SavedTorsion As Double = 1
    Private Shared SavedMoment22 As Double = 1
    Private Shared SavedMoment33 As Double = 1
    Private Shared SavedMass As Double = 1
    Private Shared SavedWeight As Double = 1

    Protected Overrides Sub SaveSharedData()
        ' Called from Apply before packing, so the saved values, not the fields, are what reach
        ' the structure.
        SavedArea = _Area.Value
        SavedShearArea2 = _ShearArea2.Value
        SavedShearArea3 = _ShearArea3.Value
        SavedTorsion = _Torsion.Value
        SavedMoment22 = _Moment22.Value
        SavedMoment33 = _Moment33.Value
        SavedMass = _Mass.Value
        SavedWeight = _Weight.Value
    End Sub

    ''' <summary>
    ''' Sets Value on the existing cValueDouble objects instead of replacing them, so the property
    ''' setters never run and the eight notifications below must be raised by hand. The shared saved
    ''' values are left as they were until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _Area.Value = 1.0
        _ShearArea2.Value = 1.0
        _ShearArea3.Value = 1.0
        _Torsion.Value = 1.0
        _Moment22.Value = 1.0
        _Moment33.Value = 1.0
        _Mass.Value = 1.0
        _Weight.Value = 1.0

        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Area))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.ShearArea2))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.ShearArea3))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Torsion))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Moment22))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Moment33))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Mass))
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.Weight))
    End Sub

    Protected Overrides Sub UpdateApply()
        ' The getter returns a fresh command, so this alone does not reach the bound one; the
        ' following notification makes the binding fetch a new command and query its CanExecute
        ' again.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Function(obj As AssignFramePropertyModifiersViewModel) obj.ApplyCommand))
    End Sub


    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view there is nothing to validate and the apply goes ahead; with a view, a
        ' failed validation skips the whole apply, including saving the values.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            Dim SAPTypeData As CSIMDIForm.SAP2000Form.TYFModifier
            ' Initialize runs before the slots are filled, so the sf array exists at that point.
            Call SAPTypeData.Initialize()
            ' Slots run from 1: area, shear 2, shear 3, torsion, moment 22, moment 33, mass,
            ' weight. For example, Area 0.5 with every other value left at 1 gives sf(1) = 0.5 and
            ' sf(2) to sf(8) = 1.
            SAPTypeData.sf(1) = SavedArea
            SAPTypeData.sf(2) = SavedShearArea2
            SAPTypeData.sf(3) = SavedShearArea3
            SAPTypeData.sf(4) = SavedTorsion
            SAPTypeData.sf(5) = SavedMoment22
            SAPTypeData.sf(6) = SavedMoment33
            SAPTypeData.sf(7) = SavedMass
            SAPTypeData.sf(8) = SavedWeight
            ' The filled structure goes to the callback registered for this assignment, which acts
            ' on the selected frames.
            CallBackDefinitions.AssignFramePropertyModifiers.Invoke(SAPTypeData)
        End If
    End Sub

    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        ' A missing text box is reported as not handled.
        If oneTextBox Is Nothing Then
            Return False
        End If
        ' The structure type and the name of its sf member are passed to SetTextBoxDouble for each
        ' text box, together with the matching saved value and backing field.
        Dim SAPDataTypeName As Type = GetType(CSIMDIForm.SAP2000Form.TYFModifier)
        Dim SAPDatapropertyName As String = GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.TYFModifier) obj.sf)

        Select Case propertyName
            ' Cases compare against names built from lambdas, so a text box tagged with one
            ' property name finds its saved value and field.
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Area)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedArea, _Area)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.ShearArea2)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedShearArea2, _ShearArea2)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.ShearArea3)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedShearArea3, _ShearArea3)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Torsion)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedTorsion, _Torsion)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Moment22)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedMoment22, _Moment22)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Moment33)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedMoment33, _Moment33)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Mass)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedMass, _Mass)
                Return True
            Case GetPropertyName(Function(AssignFrameObjPro As AssignFramePropertyModifiersViewModel) AssignFrameObjPro.Weight)
                SetTextBoxDouble(oneTextBox, propertyName, SAPDataTypeName, SAPDatapropertyName, SavedWeight, _Weight)
                Return True
            ' Any other property name is not one of the eight modifiers and is reported as not
            ' handled.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Command used for Apply so that the button is enabled by model state and selection rather
    ''' than always.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Enabled only when the shared model is unlocked and at least one frame object is
            ' selected; with zero frames selected the command stays disabled.
            Return ViewModelBase.ModelIsUnlockedShared AndAlso (SAPData.NumberSelectedFrameObjects > 0)
        End Function
    End Class

End Class
End Namespace
