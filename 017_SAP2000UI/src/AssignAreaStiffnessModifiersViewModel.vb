' Backs the dialog that assigns ten stiffness, mass and weight modifiers to the selected area
' objects. Each modifier is held in a cValueDouble exposed as a bindable property. The shared
' Saved fields keep the last applied values across instances of this dialog for as long as the
' process runs, and they start at 1.0. Apply validates the view, copies the current values into
' the shared fields, packs them in a fixed order into the sf array of a TYShModifier and passes
' that to the assignment callback. SetTextBox links each text box to its saved value and backing
' field, and the nested command enables Apply only while the model is unlocked and areas are
' selected.
Imports ZENLELIX.Core.UI
Imports CSIMDIForm.SAP2000Form
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports ZENLELIX.ZenvoTia
Imports System.Windows.Controls

Namespace SAP2000UI
Public Class AssignAreaStiffnessModifiersViewModel
    Inherits ViewModelBaseAssign

#Region " Fields "

    'ViewModel fields

    'Native Model Units

    Private _f11 As cValueDouble
    Private _f22 As cValueDouble
    Private _f12 As cValueDouble
    Private _m11 As cValueDouble
    Private _m22 As cValueDouble
    Private _m12 As cValueDouble
    Private _v13 As cValueDouble
    Private _v23 As cValueDouble
    Private _Mass As cValueDouble
    Private _Weight As cValueDouble

    'SavedFields
    'Set all the Saved values to defaults on this form
    'Native Model Units
    Private Shared Savedf11 As Double = 1.0#
    Private Shared Savedf22 As Double = 1.0#
    Private Shared Savedf12 As Double = 1.0#
    Private Shared Savedm11 As Double = 1.0#
    Private Shared Savedm22 As Double = 1.0#
    Private Shared Savedm12 As Double = 1.0#
    Private Shared Savedv13 As Double = 1.0#
    Private Shared Savedv23 As Double = 1.0#
    Private Shared SavedMass As Double = 1.0#
    Private Shared SavedWeight As Double = 1.0#


#End Region

    ''' <summary>
    ''' Parameterless form for callers with no specific view action; it otherwise matches the
    ''' overload below.
    ''' </summary>
    Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub
    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Both constructors end here, after the base class is built with the view action, so the view
    ''' is created with the base state already set up.
    ''' </summary>
    Private Sub DoNewActions()
        CreateView(ViewEnum.AssignAreaStiffnessModifiers, Nothing)
    End Sub
#Region "Public Properties"

    Public Property f11() As cValueDouble
        Get
            Return _f11
        End Get
        Set(ByVal value As cValueDouble)
            ' The notification name comes from a lambda rather than a literal, so renaming the
            ' property keeps the bound name in step; the same pattern repeats for all ten
            ' modifiers.
            _f11 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f11))
        End Set
    End Property
    Public Property f22() As cValueDouble
        Get
            Return _f22
        End Get
        Set(ByVal value As cValueDouble)
            _f22 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f22))
        End Set
    End Property
    Public Property f12() As cValueDouble
        Get
            Return _f12
        End Get
        Set(ByVal value As cValueDouble)
            _f12 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f12))
        End Set
    End Property
    Public Property m11() As cValueDouble
        Get
            Return _m11
        End Get
        Set(ByVal value As cValueDouble)
            _m11 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m11))
        End Set
    End Property
    Public Property m22() As cValueDouble
        Get
            Return _m22
        End Get
        Set(ByVal value As cValueDouble)
            _m22 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m22))
        End Set
    End Property
    Public Property m12() As cValueDouble
        Get
            Return _m12
        End Get
        Set(ByVal value As cValueDouble)
            _m12 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m12))
        End Set
    End Property

    Public Property v13() As cValueDouble
        Get
            Return _v13
        End Get
        Set(ByVal value As cValueDouble)
            _v13 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.v13))
        End Set
    End Property
    Public Property v23() As cValueDouble
        Get
            Return _v23
        End Get
        Set(ByVal value As cValueDouble)
            _v23 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.v23))
        End Set
    End Property
    Public Property Mass() As cValueDouble
        Get
            Return _Mass
        End Get
        Set(ByVal value As cValueDouble)
            _Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.Mass))
        End Set
    End Property
    Public Property Weight() As cValueDouble
        Get
            Return _Weight
        End Get
        Set(ByVal value As cValueDouble)
            _Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.Weight))
        End Set
    End Property

#End Region

#Region "Commands"

    ''' <summary>
    ''' A new command object is built on every read, and each wraps Apply with the enable rule of
    ''' the nested AssignCommandDelegate.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(AddressOf Apply)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        Get
            Return New ZENLELIX.Core.UI.ViewModelBase.DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

#End Region

#Region "Translation"

    ''' <summary>
    ''' Key under which the GetTranslation calls below are grouped; each label property passes its
    ''' English text as the lookup string.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAreaStiffnessModifiers"
        End Get
    End Property

    Public ReadOnly Property txtAssignAreaStiffnessModifiers() As String
        Get
            Return GetTranslation("Assign Area Stiffness Modifiers")
        End Get
    End Property
    Public ReadOnly Property txtStiffnessModifiersforAnalysis() As String
        Get
            Return GetTranslation("Stiffness Modifiers for Analysis")
        End Get
    End Property

    Public ReadOnly Property txtMembranef11Modifier() As String
        Get
            Return GetTranslation("Membrane f11 Modifier")
        End Get
    End Property
    Public ReadOnly Property txtMembranef22Modifier() As String
        Get
            Return GetTranslation("Membrane f22 Modifier")
        End Get
    End Property
    Public ReadOnly Property txtMembranef12Modifier() As String
        Get
            Return GetTranslation("Membrane f12 Modifier")
        End Get
    End Property

    Public ReadOnly Property txtBendingm11Modifier() As String
        Get
            Return GetTranslation("Bending m11 Modifier")
        End Get
    End Property
    Public ReadOnly Property txtBendingm22Modifier() As String
        Get
            Return GetTranslation("Bending m22 Modifier")
        End Get
    End Property
    Public ReadOnly Property txtBendingm12Modifier() As String
        Get
            Return GetTranslation("Bending m12 Modifier")
        End Get
    End Property

    Public ReadOnly Property txtShearv13Modifier() As String
        Get
            Return GetTranslation("Shear v13 Modifier")
        End Get
    End Property
    Public ReadOnly Property txtShearv23Modifier() As String
        Get
            Return GetTranslation("Shear v23 Modifier")
        End Get
    End Property

    Public ReadOnly Property txtMass() As String
        Get
            Return GetTranslation("Mass")
        End Get
    End Property
    Public ReadOnly Property txtWeight() As String
        Get
            Return GetTranslation("Weight")
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Both help properties return the topic of the same name, so the dialog opens the same help
    ''' page in either product context.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.HS_Area_Frame_Stiffness_Modifiers
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.HS_Area_Frame_Stiffness_Modifiers
        End Get
    End Property

    ''' <summary>
    ''' Raises a change notice for each of the ten value objects so that bound fields can refresh
    ''' after a change of units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

        OnPropertyChanged(f11)
        OnPropertyChanged(f22)
        OnPropertyChanged(f12)
        OnPropertyChanged(m11)
        OnPropertyChanged(m22)
        OnPropertyChanged(m12)
        OnPropertyChanged(v13)
        OnPropertyChanged(v23)
        OnPropertyChanged(Mass)
        OnPropertyChanged(Weight)

    End Sub

    ''' <summary>
    ''' The base class gets its selection count from the number of selected area objects, the same
    ''' figure the Apply command checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

#Region "Commands Methods "

    ''' <summary>
    ''' Copies the on-screen values into the shared fields; Apply sends only the shared fields, so
    ''' this step must run first or the previous Apply's values would go out.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        'These are all the native model values
        Savedf11 = _f11.Value
        Savedf22 = _f22.Value
        Savedf12 = _f12.Value
        Savedm11 = _m11.Value
        Savedm22 = _m22.Value
        Savedm12 = _m12.Value
        Savedv13 = _v13.Value
        Savedv23 = _v23.Value
        SavedMass = _Mass.Value
        SavedWeight = _Weight.Value
    End Sub
    ''' <summary>
    ''' Writes 1.0 straight into each value object instead of going through the property setters, so
    ''' no notification fires by itself; the explicit calls that follow refresh the bindings. The
    ''' shared Saved fields stay unchanged until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()

        _f11.Value = 1.0#
        _f22.Value = 1.0#
        _f12.Value = 1.0#
        _m11.Value = 1.0#
        _m22.Value = 1.0#
        _m12.Value = 1.0#
        _v13.Value = 1.0#
        _v23.Value = 1.0#
        _Mass.Value = 1.0#
        _Weight.Value = 1.0#

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f11))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f22))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.f12))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m11))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m22))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.m12))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.v13))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.v23))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.Weight))

    End Sub


    ''' <summary>
    ''' Re-evaluates whether Apply may run, for example after the selection or the lock state
    ''' changes, and notifies bindings to ApplyCommand.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaStiffnessModifiersViewModel)(Function(obj) obj.ApplyCommand))
    End Sub
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' Validation runs only when a view exists; a view that fails validation ends Apply before
        ' anything is saved or assigned.
        If Not _View Is Nothing AndAlso Not ValidateView(_View) Then Exit Sub

        SaveSharedData()

        ' Initialize is called before any element of sf is written.
        Dim StiffModifier As New TYShModifier

        StiffModifier.Initialize()

        ' The slot order is fixed: 1 to 3 membrane f11, f22, f12; 4 to 6 bending m11, m22, m12; 7
        ' and 8 shear v13, v23; 9 mass; 10 weight. For example, typing 0.35 for m11 and applying
        ' sets Savedm11 to 0.35 and then sf(4) to 0.35.
        StiffModifier.sf(1) = Savedf11
        StiffModifier.sf(2) = Savedf22
        StiffModifier.sf(3) = Savedf12
        StiffModifier.sf(4) = Savedm11
        StiffModifier.sf(5) = Savedm22
        StiffModifier.sf(6) = Savedm12
        StiffModifier.sf(7) = Savedv13
        StiffModifier.sf(8) = Savedv23
        StiffModifier.sf(9) = SavedMass
        StiffModifier.sf(10) = SavedWeight

        ' The single call that assigns the packed modifiers to the model.
        CallBackDefinitions.AssignAreaStiffnessModifiers(StiffModifier)

    End Sub

#End Region

#Region " Keyboard Shortcuts "

    ''' <summary>
    ''' Returns False for a missing text box or an unmatched name, and True after wiring one of the
    ''' ten known names.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        ' Each case passes the same sf member name of TYShModifier, together with the modifier's
        ' shared saved value and backing field, so the ten cases differ only in which value pair
        ' they pass.
        Select Case propertyName
            Case "f11" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedf11, _f11) : Return True
            Case "f22" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedf22, _f22) : Return True
            Case "f12" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedf12, _f12) : Return True
            Case "m11" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedm11, _m11) : Return True
            Case "m22" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedm22, _m22) : Return True
            Case "m12" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedm12, _m12) : Return True
            Case "v13" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedv13, _v13) : Return True
            Case "v23" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), Savedv23, _v23) : Return True
            Case "Mass" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), SavedMass, _Mass) : Return True
            Case "Weight" : SetTextBoxDouble(oneTextBox, propertyName, GetType(TYShModifier), cReflectionHelper.GetPropertyName(Of TYShModifier)(Function(obj) obj.sf), SavedWeight, _Weight) : Return True
            ' Names that don't match one of the ten modifiers are left unhandled.
            Case Else : Return False
        End Select
    End Function

#End Region

#Region "Sub classes "

    ''' <summary>
    ''' Command type behind ApplyCommand; it keeps the base DelegateCommand behaviour and changes
    ''' only when the command is enabled.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Both conditions must hold: with the model locked, or with zero area objects
            ' selected, Apply stays disabled.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class

#End Region

End Class
End Namespace
