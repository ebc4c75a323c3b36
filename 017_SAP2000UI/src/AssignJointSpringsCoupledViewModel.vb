' Backs the dialog that edits a coupled joint spring as the 21 upper-triangle terms of a 6x6
' stiffness matrix over three translations and three rotations. The constructor copies the
' caller's array into the shared Saved fields and creates the view with the parent's view passed
' in. As the view asks for each text box, SetTextBox passes the matching saved value and backing
' field to SetTextBoxDouble. Edits are held in the cValueDouble fields behind the bound
' properties. The clear command zeroes the off-diagonal terms in place, and OK copies the fields
' back to the Saved fields only after the view validates.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm

Namespace SAP2000UI
    ''' <summary>
    ''' Assign Joint Spring View Model
    ''' </summary>
    Public Class AssignJointSpringsCoupledViewModel
        Inherits ViewModelBase

#Region "Variables"
        ''' <summary>
        ''' Backing fields for the 21 matrix terms, one for each cell on or above the diagonal: six
        ''' diagonal terms (U1, U2, U3, R1, R2, R3) and fifteen coupling terms named by their row
        ''' and column. Nothing in this class creates them. The property setters assign them, and
        ''' each one is passed to SetTextBoxDouble together with its text box.
        ''' </summary>
        Private _U1 As cValueDouble
        Private _U1U2 As cValueDouble
        Private _U1U3 As cValueDouble
        Private _U1R1 As cValueDouble
        Private _U1R2 As cValueDouble
        Private _U1R3 As cValueDouble

        Private _U2 As cValueDouble
        Private _U2U3 As cValueDouble
        Private _U2R1 As cValueDouble
        Private _U2R2 As cValueDouble
        Private _U2R3 As cValueDouble

        Private _U3 As cValueDouble
        Private _U3R1 As cValueDouble
        Private _U3R2 As cValueDouble
        Private _U3R3 As cValueDouble

        Private _R1 As cValueDouble
        Private _R1R2 As cValueDouble
        Private _R1R3 As cValueDouble

        Private _R2 As cValueDouble
        Private _R2R3 As cValueDouble

        Private _R3 As cValueDouble

        ''' <summary>
        ''' Chooses which axis labels the six Text properties return. It is set once in the
        ''' constructor and not changed afterwards.
        ''' </summary>
        Private _CSysType As AssignJointSpringsViewModel.eCSysType ' local, or global

        ''' <summary>
        ''' These are Shared, so they belong to the type rather than to one dialog. Each new
        ''' instance overwrites all 21 from its constructor array. After a successful OK they hold
        ''' the accepted values, and any code can still read them once the dialog instance is gone.
        ''' </summary>
        Public Shared SavedU1 As Double
        Public Shared SavedU1U2 As Double
        Public Shared SavedU1U3 As Double
        Public Shared SavedU1R1 As Double
        Public Shared SavedU1R2 As Double
        Public Shared SavedU1R3 As Double
        Public Shared SavedU2 As Double
        Public Shared SavedU2U3 As Double
        Public Shared SavedU2R1 As Double
        Public Shared SavedU2R2 As Double
        Public Shared SavedU2R3 As Double
        Public Shared SavedU3 As Double
        Public Shared SavedU3R1 As Double
        Public Shared SavedU3R2 As Double
        Public Shared SavedU3R3 As Double
        Public Shared SavedR1 As Double
        Public Shared SavedR1R2 As Double
        Public Shared SavedR1R3 As Double
        Public Shared SavedR2 As Double
        Public Shared SavedR2R3 As Double
        Public Shared SavedR3 As Double
#End Region

#Region "Constructor"
        ''' <summary>
        ''' ViewModel Constructor
        ''' </summary>
        ''' <param name="parent">Parent ViewModel, passed as reference to be updated, usually pass in 'Me'</param>
        ''' <param name="springStiffness">An array containing 21 items representing spring stiffnesses</param>
        ''' <param name="cSysType">Indicates whether the Coordinate System is Local or Global.  All spring stiffness factors have been set either local or global</param>
        ''' <param name="viewAction">Indicates the view action type Add, Update, Duplicate, View.  If not specified, the default view action is used</param>
        Public Sub New(ByRef parent As AssignJointSpringsViewModel,
                       ByRef springStiffness() As Double,
                       cSysType As AssignJointSpringsViewModel.eCSysType,
                       Optional ByVal viewAction As eViewAction = eViewAction.NotSpecified)

            ' A missing view action falls back to DefaultViewAction, which returns eAdd.
            If viewAction = eViewAction.NotSpecified Then viewAction = DefaultViewAction()

            ' Duplicate is handled here exactly like Add.
            If viewAction = eViewAction.eDuplicate Then viewAction = eViewAction.eAdd

            ' The action is stored before the parent check below, so it is already set even when
            ' that check throws.
            _ActualViewAction = viewAction

            _Parent = parent

            ' If no parent is given, construction stops here with a cException. The Saved fields
            ' and the view are not touched in that case.
            If _Parent Is Nothing OrElse TypeOf (_Parent) IsNot AssignJointSpringsViewModel Then
                Throw New cException("Parent must be specified and must be of type AssignJointSpringsViewModel!")
            End If

            _CSysType = cSysType

            ' The array is read from index 1 to index 21, so it needs at least 22 elements;
            ' element 0 is never read. The terms are stored column by column down the upper
            ' triangle: U1, then U1U2 and U2, then U1U3, U2U3 and U3, and so on. For example,
            ' springStiffness(5) goes to SavedU2U3, and springStiffness(21) goes to SavedR3.
            SavedU1 = springStiffness(1)
            SavedU1U2 = springStiffness(2)
            SavedU2 = springStiffness(3)
            SavedU1U3 = springStiffness(4)
            SavedU2U3 = springStiffness(5)
            SavedU3 = springStiffness(6)
            SavedU1R1 = springStiffness(7)
            SavedU2R1 = springStiffness(8)
            SavedU3R1 = springStiffness(9)
            SavedR1 = springStiffness(10)
            SavedU1R2 = springStiffness(11)
            SavedU2R2 = springStiffness(12)
            SavedU3R2 = springStiffness(13)
            SavedR1R2 = springStiffness(14)
            SavedR2 = springStiffness(15)
            SavedU1R3 = springStiffness(16)
            SavedU2R3 = springStiffness(17)
            SavedU3R3 = springStiffness(18)
            SavedR1R3 = springStiffness(19)
            SavedR2R3 = springStiffness(20)
            SavedR3 = springStiffness(21)

            ' The view is created only after the Saved fields are filled, because the text boxes
            ' set up through SetTextBox take their starting values from those fields.
            CreateView(ViewEnum.AssignJointSpringsCoupled, _Parent.View)

        End Sub
#End Region

#Region "Form Properties"
        ''' <summary>
        ''' Spring Stiffness in the U1 direction
        ''' </summary>
        Public Property U1() As cValueDouble
            Get
                ' Every property below follows the same pattern: get returns the backing field,
                ' and set replaces it and raises change notification under the property's own
                ' name.
                Return _U1
            End Get
            Set(value As cValueDouble)
                _U1 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1))
            End Set
        End Property

        Public Property U1U2() As cValueDouble
            Get
                Return _U1U2
            End Get
            Set(value As cValueDouble)
                _U1U2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1U2))
            End Set
        End Property

        Public Property U2() As cValueDouble
            Get
                Return _U2
            End Get
            Set(value As cValueDouble)
                _U2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U2))
            End Set
        End Property

        Public Property U1U3() As cValueDouble
            Get
                Return _U1U3
            End Get
            Set(value As cValueDouble)
                _U1U3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1U3))
            End Set
        End Property

        Public Property U2U3() As cValueDouble
            Get
                Return _U2U3
            End Get
            Set(value As cValueDouble)
                _U2U3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2U3))
            End Set
        End Property

        Public Property U3() As cValueDouble
            Get
                Return _U3
            End Get
            Set(value As cValueDouble)
                _U3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3))
            End Set
        End Property

        Public Property U1R1() As cValueDouble
            Get
                Return _U1R1
            End Get
            Set(value As cValueDouble)
                _U1R1 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R1))
            End Set
        End Property

        Public Property U2R1() As cValueDouble
            Get
                Return _U2R1
            End Get
            Set(value As cValueDouble)
                _U2R1 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R1))
            End Set
        End Property

        Public Property U3R1() As cValueDouble
            Get
                Return _U3R1
            End Get
            Set(value As cValueDouble)
                _U3R1 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R1))
            End Set
        End Property

        Public Property R1() As cValueDouble
            Get
                Return _R1
            End Get
            Set(value As cValueDouble)
                _R1 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R1))
            End Set
        End Property

        Public Property U1R2() As cValueDouble
            Get
                Return _U1R2
            End Get
            Set(value As cValueDouble)
                _U1R2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R2))
            End Set
        End Property

        Public Property U2R2() As cValueDouble
            Get
                Return _U2R2
            End Get
            Set(value As cValueDouble)
                _U2R2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R2))
            End Set
        End Property

        Public Property U3R2() As cValueDouble
            Get
                Return _U3R2
            End Get
            Set(value As cValueDouble)
                _U3R2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R2))
            End Set
        End Property

        Public Property R1R2() As cValueDouble
            Get
                Return _R1R2
            End Get
            Set(value As cValueDouble)
                _R1R2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R1R2))
            End Set
        End Property

        Public Property R2() As cValueDouble
            Get
                Return _R2
            End Get
            Set(value As cValueDouble)
                _R2 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R2))
            End Set
        End Property

        Public Property U1R3() As cValueDouble
            Get
                Return _U1R3
            End Get
            Set(value As cValueDouble)
                _U1R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R3))
            End Set
        End Property

        Public Property U2R3() As cValueDouble
            Get
                Return _U2R3
            End Get
            Set(value As cValueDouble)
                _U2R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R3))
            End Set
        End Property

        Public Property U3R3() As cValueDouble
            Get
                Return _U3R3
            End Get
            Set(value As cValueDouble)
                _U3R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R3))
            End Set
        End Property

        Public Property R1R3() As cValueDouble
            Get
                Return _R1R3
            End Get
            Set(value As cValueDouble)
                _R1R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R1R3))
            End Set
        End Property

        Public Property R2R3() As cValueDouble
            Get
                Return _R2R3
            End Get
            Set(value As cValueDouble)
                _R2R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R2R3))
            End Set
        End Property

        Public Property R3() As cValueDouble
            Get
                Return _R3
            End Get
            Set(value As cValueDouble)
                _R3 = value
                OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R3))
            End Set
        End Property

#End Region

#Region "Dynamic Form Properties"
        ''' <summary>
        ''' Label for the first translation axis. Local gives "u1", global gives "UX", and any other
        ''' value gives "ux". The other five Text properties use the same three-way choice for their
        ''' own axis.
        ''' </summary>
        Public ReadOnly Property U1Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "u1"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "UX"
                    Case Else
                        Return "ux"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Label for the second translation axis: "u2" for local, "UY" for global, otherwise "uy".
        ''' </summary>
        Public ReadOnly Property U2Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "u2"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "UY"
                    Case Else
                        Return "uy"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Label for the third translation axis: "u3" for local, "UZ" for global, otherwise "uz".
        ''' </summary>
        Public ReadOnly Property U3Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "u3"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "UZ"
                    Case Else
                        Return "uz"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Label for rotation about the first axis: "r1" for local, "RX" for global, otherwise
        ''' "rx".
        ''' </summary>
        Public ReadOnly Property R1Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "r1"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "RX"
                    Case Else
                        Return "rx"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Label for rotation about the second axis: "r2" for local, "RY" for global, otherwise
        ''' "ry".
        ''' </summary>
        Public ReadOnly Property R2Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "r2"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "RY"
                    Case Else
                        Return "ry"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Label for rotation about the third axis: "r3" for local, "RZ" for global, otherwise
        ''' "rz".
        ''' </summary>
        Public ReadOnly Property R3Text() As String
            Get
                Select Case _CSysType
                    Case AssignJointSpringsViewModel.eCSysType.IsLocal
                        Return "r3"
                    Case AssignJointSpringsViewModel.eCSysType.IsGlobal
                        Return "RZ"
                    Case Else
                        Return "rz"
                End Select

            End Get
        End Property

        ''' <summary>
        ''' The title is built from the parent's selected coordinate system name, recased so that
        ''' only its first letter is upper case.
        ''' </summary>
        Public ReadOnly Property GroupBoxText() As String
            Get
                ' The whole name is lowercased first, so the result does not depend on how the
                ' parent spelled it. For example, "GLOBAL" becomes "global" here and "Global"
                ' after the next step.
                Dim sCoordSys As String = (CType(_Parent, AssignJointSpringsViewModel).SelectedCSysName).ToLower
                ' This guard keeps an empty name from being indexed at letters(0). An empty name
                ' passes through unchanged into the formatted title.
                If sCoordSys <> "" Then
                    Dim letters() As Char = sCoordSys.ToCharArray
                    letters(0) = Char.ToUpper(letters(0))
                    sCoordSys = New String(letters)
                End If

                ' The template is translated before formatting, so the {0} placeholder must also
                ' be present in every translation.
                Return String.Format(GetTranslation("Upper Stiffness Matrix - {0} Coordinate System"), sCoordSys)
            End Get
        End Property


        ''' <summary>
        ''' Each read creates a new DelegateCommand that is bound to ClearOffDiagonalTerms.
        ''' </summary>
        Public ReadOnly Property ClearOffDiagonalTermsCommand() As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ClearOffDiagonalTerms)
            End Get
        End Property
        ''' <summary>
        ''' Key the base class uses for this dialog's translations.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "Coupled6x6JointSpring"
            End Get
        End Property
        ''' <summary>
        ''' Translated dialog title text.
        ''' </summary>
        Public ReadOnly Property txtCoupled6x6JointSpring() As String
            Get
                Return GetTranslation("Coupled 6x6 Joint Spring")
            End Get
        End Property

        ''' <summary>
        ''' Translated caption for the clear command.
        ''' </summary>
        Public ReadOnly Property txtClearOffDiagonalTerms() As String
            Get
                Return GetTranslation("Clear Off-Diagonal Terms")
            End Get
        End Property

        ''' <summary>
        ''' Help topic shown for this dialog in SAP2000.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.eAssignJointSpringsCoupled
            End Get
        End Property

        ''' <summary>
        ''' Help topic shown for this dialog in the bridge product.
        ''' </summary>
        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.eAssignJointSpringsCoupled
            End Get
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Used by the constructor when no view action is passed in.
        ''' </summary>
        Protected Overrides Function DefaultViewAction() As eViewAction
            Return ZENLELIX.Core.UI.eViewAction.eAdd
        End Function
        ''' <summary>
        ''' Show ViewModel Validation Error
        ''' </summary>
        Protected Overrides Sub ShowViewValidationErrorMessage()
            ' Validation errors are reported with an OK-only message for the text box.
            Validation.ShowValidationErrorMessageForTextBoxOKOnly()
        End Sub
        ''' <summary>
        ''' Clear Off-Diagonal Terms
        ''' </summary>
        Private Sub ClearOffDiagonalTerms()
            ' The fifteen terms above the diagonal are set to zero (5 + 4 + 3 + 2 + 1 = 15). The
            ' six diagonal terms keep their values. The Value of each existing cValueDouble is
            ' changed in place, so every one of these fields must already hold an object. Because
            ' the property setters are not used, no notification is raised by these writes.
            _U1U2.Value = 0
            _U1U3.Value = 0
            _U1R1.Value = 0
            _U1R2.Value = 0
            _U1R3.Value = 0

            _U2U3.Value = 0
            _U2R1.Value = 0
            _U2R2.Value = 0
            _U2R3.Value = 0

            _U3R1.Value = 0
            _U3R2.Value = 0
            _U3R3.Value = 0

            _R1R2.Value = 0
            _R1R3.Value = 0

            _R2R3.Value = 0

            ' Notification is raised separately for each cleared term, because the in-place writes
            ' above did not raise any. Without these calls the text boxes would keep showing the
            ' old numbers.
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1U2))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1U3))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R1))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R2))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U1R3))

            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2U3))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R1))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R2))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U2R3))

            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R1))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R2))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.U3R3))

            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R1R2))
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R1R3))

            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointSpringsCoupledViewModel) obj.R2R3))

        End Sub

        ''' <summary>
        ''' OK
        ''' </summary>
        Protected Overrides Sub OK()

            ' With no view there is nothing to validate, so the values are copied without any
            ' check. When a view exists and fails validation, OK returns early. In that case the
            ' Saved fields and ViewCancelled are left unchanged and the view stays open.
            If _View IsNot Nothing Then
                If ValidateView(_View) = False Then
                    Exit Sub
                End If
            End If
            ' The values are written back in the same column-by-column order the constructor used
            ' to read them. Any code that reads the Saved fields afterwards sees the edited
            ' matrix, since these fields are Shared.
            SavedU1 = _U1.Value
            SavedU1U2 = _U1U2.Value
            SavedU2 = _U2.Value
            SavedU1U3 = _U1U3.Value
            SavedU2U3 = _U2U3.Value
            SavedU3 = _U3.Value
            SavedU1R1 = _U1R1.Value
            SavedU2R1 = _U2R1.Value
            SavedU3R1 = _U3R1.Value
            SavedR1 = _R1.Value
            SavedU1R2 = _U1R2.Value
            SavedU2R2 = _U2R2.Value
            SavedU3R2 = _U3R2.Value
            SavedR1R2 = _R1R2.Value
            SavedR2 = _R2.Value
            SavedU1R3 = _U1R3.Value
            SavedU2R3 = _U2R3.Value
            SavedU3R3 = _U3R3.Value
            SavedR1R3 = _R1R3.Value
            SavedR2R3 = _R2R3.Value
            SavedR3 = _R3.Value
            ' The dialog is marked as accepted only after all 21 terms have been stored.
            ViewCancelled = False

            ' The view is closed only after the values have been saved.
            If _View IsNot Nothing Then
                _View.Close()
            End If
        End Sub

        ''' <summary>
        ''' Called with a text box and the name of the property it is bound to. It returns True when
        ''' the name is one of the 21 matrix terms and the box was set up, and False otherwise.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
            ' When no text box is passed in, the method returns False and sets nothing up.
            If oneTextBox Is Nothing Then
                Return False
            End If

            ' Each case passes two names: the view-model property name, and the name of the
            ' matching property on SAP2000Form.TYSpring together with that type. It also passes
            ' the shared Saved value as the starting number and the term's backing field.
            Dim oType As Type = GetType(SAP2000Form.TYSpring)
            Select Case propertyName
                ' The case labels must match the bound property names exactly. For example, "U2R1"
                ' uses SavedU2R1 and _U2R1.
                Case "U1"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1, _U1)
                    Return True
                Case "U1U2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1U2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1U2, _U1U2)
                    Return True
                Case "U2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU2, _U2)
                    Return True
                Case "U1U3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1U3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1U3, _U1U3)
                    Return True
                Case "U2U3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U2U3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU2U3, _U2U3)
                    Return True
                Case "U3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU3, _U3)
                    Return True
                Case "U1R1"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1R1)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1R1, _U1R1)
                    Return True
                Case "U2R1"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U2R1)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU2R1, _U2R1)
                    Return True
                Case "U3R1"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U3R1)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU3R1, _U3R1)
                    Return True
                Case "R1"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R1)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR1, _R1)
                    Return True
                Case "U1R2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1R2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1R2, _U1R2)
                    Return True
                Case "U2R2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U2R2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU2R2, _U2R2)
                    Return True
                Case "U3R2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U3R2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU3R2, _U3R2)
                    Return True
                Case "R1R2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R1R2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR1R2, _R1R2)
                    Return True
                Case "R2"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R2)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR2, _R2)
                    Return True
                Case "U1R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U1R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU1R3, _U1R3)
                    Return True
                Case "U2R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U2R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU2R3, _U2R3)
                    Return True
                Case "U3R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.U3R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedU3R3, _U3R3)
                    Return True
                Case "R1R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R1R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR1R3, _R1R3)
                    Return True
                Case "R2R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R2R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR2R3, _R2R3)
                    Return True
                Case "R3"
                    Dim propName As String = GetPropertyName(Function(obj As SAP2000Form.TYSpring) obj.R3)
                    SetTextBoxDouble(oneTextBox, propertyName, oType, propName, SavedR3, _R3)
                    Return True
                ' Names that are not matrix terms return False, so the caller can handle that text
                ' box some other way.
                Case Else
                    Return False
            End Select
        End Function

#End Region

    End Class
End Namespace
