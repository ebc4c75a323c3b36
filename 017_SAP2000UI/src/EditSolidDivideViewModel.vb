' Backs a dialog that divides the selected solid objects, using three positive whole-number
' counts, one for each pair of opposite faces (2 and 4, 1 and 3, 5 and 6). The counts are held in
' instance cValueInteger fields and bound to text boxes through SetTextBox, which also receives
' the matching Shared saved value. Apply validates the view, copies the current counts into the
' Shared saved fields, and then passes them to the EditSolidDivide callback. The saved fields are
' Shared, so the last applied counts are common to every instance and start at 2. Apply is enabled
' only while the model is unlocked and at least one solid is selected.
Option Explicit On


Imports System.Windows.Controls
Imports ZENLELIX.Core.Shared.Interface
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.ViewModelBase
Imports SAP2000UI.Events


Namespace SAP2000UI
    Public Class EditSolidDivideViewModel
        Inherits ViewModelBaseEdit

#Region "DelegateCommand"
        ''' <summary>
        ''' CanExecute depends only on global state, not on the form's values: it is true only when
        ''' ModelIsUnlockedShared is set and SAPData reports more than zero selected solids, so with
        ''' no solids selected the command stays disabled.
        ''' </summary>
        Public Class ApplyCommandDelegate
            Inherits DelegateCommand

            Public Sub New(ByVal action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
            End Function
        End Class
#End Region

#Region "cTextAttribute"
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase
            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub
            ''' <summary>
            ''' The base attribute is tied to EditSolidDivideViewModel through this override.
            ''' </summary>
            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(EditSolidDivideViewModel)
                End Get
            End Property
        End Class
#End Region

#Region "Constructor"
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Both constructors end here, so the EditSolidDivide view is created only after the base
        ''' constructor has run with whichever viewAction was given.
        ''' </summary>
        Private Sub DoNewActions()
            CreateView(ViewEnum.EditSolidDivide, Nothing)
        End Sub
#End Region

#Region "Property Strings"
        Public ReadOnly Property txtDivideSelectedSolids As String
            Get
                Return GetTranslation("Divide Selected Solids")
            End Get
        End Property

        Public ReadOnly Property txtDivideParameters As String
            Get
                Return GetTranslation("Divide Parameters")
            End Get
        End Property

        Public ReadOnly Property txtNumberofSolidsBetweenFaces2and4 As String
            Get
                Return GetTranslation("Number of Solids Between Faces 2 and 4")
            End Get
        End Property

        Public ReadOnly Property txtNumberofSolidsBetweenFaces1and3 As String
            Get
                Return GetTranslation("Number of Solids Between Faces 1 and 3")
            End Get
        End Property

        Public ReadOnly Property txtNumberofSolidsBetweenFaces5and6 As String
            Get
                Return GetTranslation("Number of Solids Between Faces 5 and 6")
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DivideSelectedSolids"
            End Get
        End Property

#End Region

#Region "Numbers"
        ''' <summary>
        ''' These backing fields are read and written directly by ResetFormToDefaultValues,
        ''' SaveSharedData and SetTextBox, which skips the property setters and their change
        ''' notifications.
        ''' </summary>
        Private _Number24 As cValueInteger
        Private _Number13 As cValueInteger
        Private _Number56 As cValueInteger

        ''' <summary>
        ''' Each count must be entered, must pass the numeric check and must be greater than zero,
        ''' so a value such as 0 or -3 fails validation; the setter raises PropertyChanged with a
        ''' name taken from a lambda rather than a literal string.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Number),
            MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
        Public Property Number24 As cValueInteger
            Get
                Return _Number24
            End Get
            Set(value As cValueInteger)
                _Number24 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number24))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Number),
            MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
        Public Property Number13 As cValueInteger
            Get
                Return _Number13
            End Get
            Set(value As cValueInteger)
                _Number13 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number13))
            End Set
        End Property

        <UnitType(cDisplayUnit.eType.Number),
            MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
        Public Property Number56 As cValueInteger
            Get
                Return _Number56
            End Get
            Set(value As cValueInteger)
                _Number56 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number56))
            End Set
        End Property
#End Region

#Region "Commands"
        ''' <summary>
        ''' A new ApplyCommandDelegate is built on every read, so two reads never return the same
        ''' instance; its action calls Apply with fromOK set to False.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub() Apply(False))
            End Get
        End Property

        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property
#End Region

#Region " Help Topic "
        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.DivideSolids
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.EditDivideSolids
            End Get
        End Property
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' The method first notifies on the three value objects, then assigns each Value to itself
        ''' so that its setter runs again with the new units in effect.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            MyBase.OnPropertyChanged(Number24)
            MyBase.OnPropertyChanged(Number13)
            MyBase.OnPropertyChanged(Number56)
            Number24.Value = Number24.Value
            Number13.Value = Number13.Value
            Number56.Value = Number56.Value
        End Sub

        ''' <summary>
        ''' The base class receives the count of selected solids, not of any other object type.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedSolidObjects
        End Function

        ''' <summary>
        ''' Defaults are written through the backing fields, which raise no notification, so the
        ''' three PropertyChanged calls that follow are what refresh the bound text boxes; the
        ''' Shared saved values keep their last applied numbers until the next Apply.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _Number24.Value = 2
            _Number13.Value = 2
            _Number56.Value = 2
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number24))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number13))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number56))
        End Sub

        ''' <summary>
        ''' These Shared fields are overwritten, so the change affects the saved values that every
        ''' instance later passes to SetTextBoxInteger.
        ''' </summary>
        Protected Overloads Overrides Sub SaveSharedData()
            SavedNumber24 = _Number24.Value
            SavedNumber13 = _Number13.Value
            SavedNumber56 = _Number56.Value
        End Sub

        ''' <summary>
        ''' ApplyCommand returns a fresh object on every read, so RaiseCanExecuteChanged reaches
        ''' only that new instance; the PropertyChanged for ApplyCommand makes bindings read the
        ''' property again and re-evaluate CanExecute.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' With no view, validation is skipped; otherwise nothing is saved or sent when
        ''' ValidateView fails. The save comes first so the callback receives the current entries:
        ''' for example, entries of 3, 4 and 1 become the saved values 3, 4 and 1 and are passed in
        ''' that order (faces 2-4, 1-3, 5-6).
        ''' </summary>
        Protected Overloads Overrides Sub Apply(Optional fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) Then
                SaveSharedData()
                CallBackDefinitions.EditSolidDivide.Invoke(SavedNumber24, SavedNumber13, SavedNumber56)
            End If
        End Sub
#End Region

#Region "Set TextBox"
        ''' <summary>
        ''' The method maps a bound property name to its field and saved value and returns True once
        ''' the text box is set up; a Nothing text box or any other name returns False and changes
        ''' nothing.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
            ' ensure a textbox
            If oneTextBox Is Nothing Then
                Return False
            End If
            Select Case propertyName
                Case NameOf(Number24)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(EditSolidDivideViewModel), cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number24), SavedNumber24, _Number24)
                    Return True
                Case NameOf(Number13)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(EditSolidDivideViewModel), cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number13), SavedNumber13, _Number13)
                    Return True
                Case NameOf(Number56)
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(EditSolidDivideViewModel), cReflectionHelper.GetPropertyName(Of EditSolidDivideViewModel, cValueInteger)(Function(obj) obj.Number56), SavedNumber56, _Number56)
                    Return True
            End Select
            Return False
        End Function
#End Region

#Region "shared data"
        ''' <summary>
        ''' There is one set of these for all instances; each starts at 2, matching the reset
        ''' defaults, and only SaveSharedData changes them.
        ''' </summary>
        Private Shared SavedNumber24 As Integer = 2
        Private Shared SavedNumber13 As Integer = 2
        Private Shared SavedNumber56 As Integer = 2
#End Region
    End Class
End Namespace
