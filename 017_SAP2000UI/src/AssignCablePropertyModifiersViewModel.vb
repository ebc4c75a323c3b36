' Backs the dialog that sets analysis modifiers for the selected cable objects: factors for the
' axial area, the mass and the weight. The three values are bound through cValueDouble fields, and
' shared Saved fields keep the last applied factors for the next instance. Apply validates the
' view, saves the factors and packs them into an eight-slot modifier structure that it hands to
' the assignment callback. Reset returns the fields to 1.0 without touching the saved state.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports CSIMDIForm

Namespace SAP2000UI
    Public Class AssignCablePropertyModifiersViewModel
        Inherits ViewModelBaseAssign

#Region "ViewModel - Constructors"

        Sub New()
            MyBase.New(eViewAction.NotOK)
            DoNewActions()
        End Sub

        Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        Private Sub DoNewActions()
            CreateView(ViewEnum.AssignCablePropertyModifiers, Nothing)
        End Sub

#End Region

#Region "ViewModel - Public - Properties"

        ''' <summary>
        ''' These are shared across dialog instances and start at 1.0, the same value Reset puts
        ''' back. Only SaveSharedData changes them.
        ''' </summary>
        Private Shared SavedArea As Double = 1.0
        Private Shared SavedMass As Double = 1.0
        Private Shared SavedWeight As Double = 1.0

        Private _Area As cValueDouble
        Public Property Area() As cValueDouble
            Get
                Return _Area
            End Get
            Set(value As cValueDouble)
                _Area = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Area))
            End Set
        End Property

        Private _Mass As cValueDouble
        Public Property Mass() As cValueDouble
            Get
                Return _Mass
            End Get
            Set(value As cValueDouble)
                _Mass = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Mass))
            End Set
        End Property

        Private _Weight As cValueDouble
        Public Property Weight() As cValueDouble
            Get
                Return _Weight
            End Get
            Set(value As cValueDouble)
                _Weight = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Weight))
            End Set
        End Property

        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As System.Action)
                MyBase.New(action)
            End Sub

            ''' <summary>
            ''' Evaluated from shared state on each query: the model must be unlocked and at least
            ''' one cable object must be selected.
            ''' </summary>
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' A new command is returned on each read. UpdateApply relies on this: it announces the
        ''' property so the binding picks up a command that checks the state again.
        ''' </summary>
        Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCablePropertyModifiers"
            End Get
        End Property

        Public ReadOnly Property txtAssignCablePropertyModifiers As String
            Get
                Return GetTranslation("Assign Cable Property Modifiers")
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

        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.Assign_Cable_Property_Modifiers
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.Assign_Cable_Property_Modifiers
            End Get
        End Property

#End Region

#Region "ViewModel - Public - Methods"

        ''' <summary>
        ''' Raises the notices for the three factors again after a unit change, so bindings read
        ''' them again.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(Area)
            OnPropertyChanged(Mass)
            OnPropertyChanged(Weight)
        End Sub

        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

        ''' <summary>
        ''' Apply calls this before the callback, so the factors sent are also the ones a later
        ''' dialog instance starts from.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedArea = _Area.Value
            SavedMass = _Mass.Value
            SavedWeight = _Weight.Value
        End Sub

#End Region

#Region "ViewModel - Private - Methods"

        ''' <summary>
        ''' Writes through the Value of each existing field instead of the property setters, so the
        ''' notices are raised by hand. The shared saved factors are left for the next Apply to
        ''' overwrite.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _Area.Value = 1.0
            _Mass.Value = 1.0
            _Weight.Value = 1.0
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Area))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Mass))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, cValueDouble)(Function(obj) obj.Weight))
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignCablePropertyModifiersViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' A failed validation skips both the save and the assignment. After Initialize, slot 1
        ''' takes the area factor, slots 7 and 8 take mass and weight, and slots 2 through 6 are
        ''' fixed at 1.0 because the dialog has no input for them. For example, with area 0.5, mass
        ''' 2 and weight 2, sf holds 0.5, then five values of 1.0, then 2 and 2.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) Then
                SaveSharedData()
                Dim Modifier As New SAP2000Form.TYFModifier
                Modifier.Initialize()
                Modifier.sf(1) = SavedArea
                Modifier.sf(2) = 1.0
                Modifier.sf(3) = 1.0
                Modifier.sf(4) = 1.0
                Modifier.sf(5) = 1.0
                Modifier.sf(6) = 1.0
                Modifier.sf(7) = SavedMass
                Modifier.sf(8) = SavedWeight
                CallBackDefinitions.AssignCablePropertyModifiers(Modifier)
            End If
        End Sub

        ''' <summary>
        ''' Returns False for a missing box or an unknown name. All three names map to the same sf
        ''' array field of TYFModifier, so the calls differ only in the saved value and the backing
        ''' field passed to the helper.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If
            Dim structureType As Type = GetType(SAP2000Form.TYFModifier)
            Dim structurefieldName As String = cReflectionHelper.GetPropertyName(Of SAP2000Form.TYFModifier, Double())(Function(obj) obj.sf)
            Select Case propertyName
                Case "Area"
                    SetTextBoxDouble(oneTextBox, propertyName, structureType, structurefieldName, SavedArea, _Area)
                    Return True
                Case "Mass"
                    SetTextBoxDouble(oneTextBox, propertyName, structureType, structurefieldName, SavedMass, _Mass)
                    Return True
                Case "Weight"
                    SetTextBoxDouble(oneTextBox, propertyName, structureType, structurefieldName, SavedWeight, _Weight)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

#End Region

    End Class
End Namespace
