' Holds the choices of a form that assigns joint restraints: six Boolean flags, three for
' translations and three for rotations, each raising a change notification when set. Each new
' instance starts from shared fields, so the form reopens with the last applied choice; before any
' apply the translations are on and the rotations are off. The preset commands set all six flags
' at once. Apply validates the view when there is one, copies the flags into the shared fields,
' then passes them to the client callback. The apply command is enabled only while the model is
' unlocked and at least one point object is selected.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI


Namespace SAP2000UI
''' <summary>
''' The View model for the AssignJointRestraints form
''' </summary>
Public Class AssignJointRestraintsViewModel
    Inherits ViewModelBaseAssign

#Region " ctor "

    Public Sub New()
        ' The parameterless form passes eViewAction.Null; both constructors then run the same
        ' setup in DoNewActions.
        MyBase.New(ZENLELIX.Core.UI.eViewAction.Null)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Fields are loaded directly rather than through the properties, so no change notification is
    ''' raised before the view exists. The view is created only after all six hold their starting
    ''' values.
    ''' </summary>
    Private Sub DoNewActions()
        'Step 1. Initialize local variables
        _U1 = SavedU1
        _U2 = SavedU2
        _U3 = SavedU3
        _R1 = SavedR1
        _R2 = SavedR2
        _R3 = SavedR3

        'Step 2. Create the View associated with this ViewModel
        MyBase.CreateView(ViewEnum.AssignJointRestraints, Nothing)
    End Sub

#End Region

#Region " Fields "

    ''' <summary>
    ''' Per-instance working copies that the view edits; they reach the shared fields only through
    ''' SaveSharedData.
    ''' </summary>
    Private _U1 As Boolean
    Private _U2 As Boolean
    Private _U3 As Boolean
    Private _R1 As Boolean
    Private _R2 As Boolean
    Private _R3 As Boolean

    ''' <summary>
    ''' Shared by every instance for the life of the process. The defaults, translations True and
    ''' rotations False, match the Pinned preset.
    ''' </summary>
    Shared SavedU1 As Boolean = True
    Shared SavedU2 As Boolean = True
    Shared SavedU3 As Boolean = True
    Shared SavedR1 As Boolean = False
    Shared SavedR2 As Boolean = False
    Shared SavedR3 As Boolean = False

#End Region

    Public Property U1() As Boolean
        Get
            Return _U1
        End Get

        Set(ByVal value As Boolean)
            _U1 = value
            ' The property is named by a lambda rather than a string. Notification is raised on
            ' every set, even when the value does not change.
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.U1)
        End Set
    End Property

    Public Property U2() As Boolean
        Get
            Return _U2
        End Get

        Set(ByVal value As Boolean)
            _U2 = value
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.U2)
        End Set
    End Property

    Public Property U3() As Boolean
        Get
            Return _U3
        End Get

        Set(ByVal value As Boolean)
            _U3 = value
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.U3)
        End Set
    End Property

    Public Property R1() As Boolean
        Get
            Return _R1
        End Get

        Set(ByVal value As Boolean)
            _R1 = value
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.R1)
        End Set
    End Property

    Public Property R2() As Boolean
        Get
            Return _R2
        End Get

        Set(ByVal value As Boolean)
            _R2 = value
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.R2)
        End Set
    End Property

    Public Property R3() As Boolean
        Get
            Return _R3
        End Get

        Set(ByVal value As Boolean)
            _R3 = value
            MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.R3)
        End Set
    End Property

#Region " Actions "

    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Each read builds a new command. For this reason UpdateApply also announces a change
            ' of ApplyCommand, so that the binding fetches a fresh instance and rechecks
            ' CanExecute.
            Return New AssignCommandDelegate(Sub()
                                                 Me.Apply()
                                             End Sub)
        End Get
    End Property

#End Region

#Region " Commands "

    ''' <summary>
    ''' Like the other presets, this returns a new DelegateCommand on each read, wrapping one of the
    ''' private preset methods further down.
    ''' </summary>
    Public ReadOnly Property SetFixedCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetFixed)
        End Get
    End Property

    Public ReadOnly Property SetPinnedCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetPinned)
        End Get
    End Property

    Public ReadOnly Property SetRollerCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetRoller)
        End Get
    End Property

    Public ReadOnly Property SetNoRestraintCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetNoRestraint)
        End Get
    End Property

#End Region

#Region " Text Properties "

    ''' <summary>
    ''' The string used to lookup the translation of words for this View
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            ' GetTranslation uses this key to find the phrases for this view.
            Return "AssignJointRestraints"
        End Get
    End Property

    ''' <summary>
    ''' Each text property passes its English phrase to GetTranslation, which returns the text shown
    ''' on the form.
    ''' </summary>
    Public ReadOnly Property txtAssignJointRestraints() As String
        Get
            Return GetTranslation("Assign Joint Restraints")
        End Get
    End Property

    Public ReadOnly Property txtRestraintsinJointLocalDirections() As String
        Get
            Return GetTranslation("Restraints in Joint Local Directions")
        End Get
    End Property

    Public ReadOnly Property txtTranslation1() As String
        Get
            Return GetTranslation("Translation 1")
        End Get
    End Property

    Public ReadOnly Property txtTranslation2() As String
        Get
            Return GetTranslation("Translation 2")
        End Get
    End Property

    Public ReadOnly Property txtTranslation3() As String
        Get
            Return GetTranslation("Translation 3")
        End Get
    End Property

    Public ReadOnly Property txtRotationabout1() As String
        Get
            Return GetTranslation("Rotation about 1")
        End Get
    End Property

    Public ReadOnly Property txtRotationabout2() As String
        Get
            Return GetTranslation("Rotation about 2")
        End Get
    End Property

    Public ReadOnly Property txtRotationabout3() As String
        Get
            Return GetTranslation("Rotation about 3")
        End Get
    End Property

    Public ReadOnly Property txtFastRestraints() As String
        Get
            Return GetTranslation("Fast Restraints")
        End Get
    End Property

#End Region

#Region " Properties "

    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Both conditions are read from shared state, not from this instance. With zero
            ' selected points the command is disabled even when the model is unlocked.
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' The help topic used for this form
    ''' </summary>
    ''' <value>SAP2000 eSAP2000HelpTopic</value>
    ''' <returns>eSAP2000HelpTopic</returns>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignJointRestraints
        End Get
    End Property

    ''' <summary>
    ''' The help topic used for this form
    ''' </summary>
    ''' <value>eZENLELIXBridgeHelpTopic</value>
    ''' <returns>eZENLELIXBridgeHelpTopic</returns>
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignJointRestraints
        End Get
    End Property

#End Region

    ''' <summary>
    ''' What to do to set how many objects have been selected
    ''' </summary>
    ''' <remarks>
    ''' The SAPData class is used here
    ''' </remarks>
    Protected Overrides Function NumberSelectedObjects() As Integer
        ' The count is of point objects only, because restraints are assigned to joints.
        Return SAPData.NumberSelectedPointObjects
    End Function

#Region " Commands "

    ''' <summary>
    ''' Fixed holds all six directions. Each flag is set through its property, so the view gets a
    ''' separate notification for each one.
    ''' </summary>
    Private Sub SetFixed()
        U1 = True
        U2 = True
        U3 = True
        R1 = True
        R2 = True
        R3 = True
    End Sub

    ''' <summary>
    ''' Pinned holds the three translations and frees the three rotations. This is the same state as
    ''' the shared defaults.
    ''' </summary>
    Private Sub SetPinned()
        U1 = True
        U2 = True
        U3 = True
        R1 = False
        R2 = False
        R3 = False
    End Sub

    ''' <summary>
    ''' Roller holds only translation 3. The flags U1 to R3 end as False, False, True, False, False,
    ''' False.
    ''' </summary>
    Private Sub SetRoller()
        U1 = False
        U2 = False
        U3 = True
        R1 = False
        R2 = False
        R3 = False
    End Sub

    ''' <summary>
    ''' Frees all six directions, so an apply would pass six False values to the callback.
    ''' </summary>
    Private Sub SetNoRestraint()
        U1 = False
        U2 = False
        U3 = False
        R1 = False
        R2 = False
        R3 = False
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Apply calls this before the callback, so the callback's arguments and the next form's
    ''' starting values are always the same set.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        'Save Data for the next time this form is displayed
        SavedU1 = _U1
        SavedU2 = _U2
        SavedU3 = _U3
        SavedR1 = _R1
        SavedR2 = _R2
        SavedR3 = _R3
    End Sub

    Protected Overrides Sub UpdateApply()
        ' Apply stays enabled or disabled to match the current lock state and selection count.
        Me.ApplyCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(Function(obj As AssignJointRestraintsViewModel) obj.ApplyCommand)
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        'Exit Sub if the View can't validate the user input
        If Not _View Is Nothing Then
            ' When validation fails, nothing is saved and the callback is not invoked. When there
            ' is no view, validation is skipped. Otherwise the flags are saved and the shared
            ' values go to the AssignJointRestraints callback in the order U1, U2, U3, R1, R2, R3.
            If Not ValidateView(_View) Then
                Exit Sub
            End If
        End If

        'Copy local variables into shared variables that are saved for the next time this form is displayed
        SaveSharedData()

        'Invoke the Callback to the client
        CallBackDefinitions.AssignJointRestraints.Invoke(SavedU1, SavedU2, SavedU3, SavedR1, SavedR2, SavedR3)
    End Sub

#End Region

End Class

End Namespace
