Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' Panel view model for surface pressure loads on the selected area objects. The Shared Saved*
''' fields keep the last applied values for as long as the process runs, so each new panel opens
''' with them.
''' </summary>
Public Class AssignLoadsAreaSurfacePressureViewModel
    Inherits AssignLoadsPressureBaseViewModel

    ' shared across all instances
    Private Shared SavedFaceType As eFaceType = eFaceType.Top
    ''' <summary>
    ''' Only the face type, edge face number and the fields below it are copied back by
    ''' SaveSharedData. The callback reads these values, not the instance fields.
    ''' </summary>
    Private Shared SavedEdgeFaceNumber As Integer = 1
    Private Shared SavedPressureType As ePressureType = ePressureType.ByElement
    Private Shared SavedPressure As Double = 0
    Private Shared SavedMultiplier As Double = 0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

    ' shared but can only change within one instance
    Private _FaceType As eFaceType
    Private _EdgeFaceNumber As ViewModelBase.cValueInteger


    ' for the Main page for Area Object
    '
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        Call DoNewActions()
    End Sub

    ' for a one menu item page with Add and Modify/Show or single page 
    '
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        Call DoNewActions()
    End Sub

    '
    ' This is called by both new main page and a single page
    '
    Private Sub DoNewActions()

        ' shared variables
        _FaceType = SavedFaceType

        ' instance variables
        _PressureType = SavedPressureType
        ' These fields belong to the base class and are seeded from the shared values. The pattern
        ' lists below need the remembered names before the view is created.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        ' set all the load pattern and joint pattern lists
        Call UpdateLoadPatternNameList(_SelectedLoadPatternName)
        Call UpdateJointPatternNameList(_SelectedJointPatternName)

        ' create view
        Call CreateView(ViewEnum.AssignLoadsAreaSurfacePressure, Nothing)

        ' setup event handlers
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' define all local properties for binding
    '
    ' for face type
    Public Property FaceType() As eFaceType
        Get
            Return _FaceType
        End Get
        Set(ByVal value As eFaceType)
            _FaceType = value
            ' FaceTypeEdgeSelected and FaceTypeEdgeNotSelected both depend on _FaceType. They must
            ' be raised here too, or the edge fields keep their old visibility.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, eFaceType)(Function(obj) Me.FaceType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, Boolean)(Function(obj) Me.FaceTypeEdgeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, Boolean)(Function(obj) Me.FaceTypeEdgeNotSelected))
        End Set
    End Property

    ' for edge face number
    <UnitTypeAttribute(cDisplayUnit.eType.UNITLESS), MultiValueConverter(GetType(TextBoxUnitConverter)), _
     ValidationAttribute(GetType(ValueMustBeInput_ValidationRule), _
                         GetType(ValueMustPassCheckNum_ValidationRule), _
                         GetType(GreaterThanZero_ValidationRule))> _
    Public Property EdgeFaceNumber() As ViewModelBase.cValueInteger
        Get
            Return _EdgeFaceNumber
        End Get
        Set(ByVal value As ViewModelBase.cValueInteger)
            _EdgeFaceNumber = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, ViewModelBase.cValueInteger)(Function(obj) Me.EdgeFaceNumber))
        End Set
    End Property

    ' Action that is called when Apply button is clicked
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new delegate is returned on every read, so bound controls hold whichever instance
            ' they last fetched.
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property


    ' Action that is called when FaceType Edge fields need to be displayed
    Public ReadOnly Property FaceTypeEdgeSelected() As Boolean
        Get
            ' Delete hides the edge face number even when Edge is chosen. This property and
            ' FaceTypeEdgeNotSelected are always exact complements.
            Return ((_FaceType = eFaceType.Edge) AndAlso (ApplyOption <> ViewModelBaseAssign.eApplyOption.Delete))
        End Get
    End Property

    ' Action that is called when FaceType Edge fields need to be hidden
    Public ReadOnly Property FaceTypeEdgeNotSelected() As Boolean
        Get
            Return ((_FaceType <> eFaceType.Edge) OrElse (ApplyOption = ViewModelBaseAssign.eApplyOption.Delete))
        End Get
    End Property

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Define Translation Group
    '
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAreaSurfacePressureLoads"
        End Get
    End Property

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' define all local Translated Strings for binding
    '
    ' for view
    Public ReadOnly Property txtAssignAreaSurfacePressureLoads() As String
        Get
            Return GetTranslation("Assign Area Surface Pressure Loads")
        End Get
    End Property

    ' for Group Loaded Face
    Public ReadOnly Property txtLoadedFace() As String
        Get
            Return GetTranslation("Loaded Face")
        End Get
    End Property

    ' for radio button Top
    Public ReadOnly Property txtTop() As String
        Get
            Return GetTranslation("Top")
        End Get
    End Property

    ' for radio button Bottom
    Public ReadOnly Property txtBottom() As String
        Get
            Return GetTranslation("Bottom")
        End Get
    End Property

    ' for radio button Edge
    Public ReadOnly Property txtEdge() As String
        Get
            Return GetTranslation("Edge")
        End Get
    End Property

    ' for label Edge Face Number
    Public ReadOnly Property txtEdgeFaceNumber() As String
        Get
            Return GetTranslation("Edge Face Number")
        End Get
    End Property

    ' for radio button Replace
    Public ReadOnly Property txtReplacesareasurfacepressureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces area surface pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

    ' for radio button Delete
    Public ReadOnly Property txtDeletesareasurfacepressureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes area surface pressure loads that are assigned to the specified load pattern")
        End Get
    End Property


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' define the help page for this form
    '
    ' for SAP2000
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignLoadsSurfacePressureArea
        End Get
    End Property
    ' for ZENLELIXBridge
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.HELPSURFACEPRESSUREAREAGENERAL
        End Get
    End Property

    ' this method returns the number of selected Area for objects
    '
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ' this method restores the local property variables back to their default values
    '
    Protected Overrides Sub ResetFormToDefaultValues()

        ' The local fields are set before the base reset, and all notifications are raised after
        ' it. This way the view sees only the final default values.
        _FaceType = eFaceType.Top
        ' This dereferences _EdgeFaceNumber, so the field must already hold a value.
        _EdgeFaceNumber.Value = 1

        ' do the base reset
        Call MyBase.ResetFormToDefaultValues()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, eFaceType)(Function(obj) Me.FaceType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, Boolean)(Function(obj) Me.FaceTypeEdgeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, Boolean)(Function(obj) Me.FaceTypeEdgeNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, ViewModelBase.cValueInteger)(Function(obj) Me.EdgeFaceNumber))

    End Sub

    ' this method saves the local property variables to the shared properties
    Protected Overrides Sub SaveSharedData()

        SavedFaceType = _FaceType
        SavedEdgeFaceNumber = _EdgeFaceNumber.Value
        SavedPressureType = _PressureType
        SavedPressure = _Pressure.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this method allows the view to set the selected names in case the add button on view has already been clicked
    Public Sub SetSelectedName(ByVal inValue As String)
        SelectedLoadPatternName = inValue
        ' Writing the shared value too means a later panel opens with a newly added pattern name
        ' even if Apply is never clicked.
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, String)(Function(obj) Me.SelectedLoadPatternName))
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this method is called when the model becomes unlocked and updates any binding
    '
    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()
        ' ApplyCommand builds a fresh delegate on each read. Raising its change makes the binding
        ' fetch a new command and query CanExecute again.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, AssignCommandDelegate)(Function(obj) Me.ApplyCommand))

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this method calls the shared API users function
    Protected Overrides Sub DoApplyCallBack()

        ' This must run first, because everything passed to the callback is read from the Saved*
        ' fields. The values just saved are also what the next panel opens with.
        Call SaveSharedData()
        ' Patterns are passed by their index within the model's list, looked up from the saved
        ' name.
        Dim loadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim jointPatternIndex As Integer = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        Dim FaceIndex As Integer = 0
        ' The enum values 1 to 3 are not sent on. Each face type is mapped to the face index the
        ' callback expects.
        Select Case SavedFaceType
            Case eFaceType.Top
                FaceIndex = -2
            Case eFaceType.Bottom
                FaceIndex = -1
            Case eFaceType.Edge
                ' The edge number is validated as greater than zero, so it cannot collide with -2
                ' or -1. For example, edge face number 3 is passed as 3.
                FaceIndex = SavedEdgeFaceNumber
        End Select
        CallBackDefinitions.AssignLoadsAreaSurfacePressure(loadPatternIndex, jointPatternIndex, FaceIndex, _
                                                           SavedPressureType, SavedPressure, SavedMultiplier, SavedApplyOption)

    End Sub

    ' this method is used to return the shared values for any common dialog with this one
    Protected Overrides Function GetSavedPressure() As Double
        Return SavedPressure
    End Function
    ' this method is used to return the shared values for any common dialog with this one
    Protected Overrides Function GetSavedMultiplier() As Double
        Return SavedMultiplier
    End Function
    ' this method is used to return the shared values for any common dialog with this one
    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function
    ' this method is used to return the shared values for any common dialog with this one
    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

    ' the view sets the first textbox on the focused. 
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        Dim isTextBoxSet As Boolean

        ' With no text box, False is returned without calling the base class.
        If (oneTextBox Is Nothing) Then
            isTextBoxSet = False
        Else
            Select Case propertyName
                ' Only the edge face number text box is handled here; every other property name
                ' goes to the base class.
                Case "EdgeFaceNumber"
                    ' The remembered SavedEdgeFaceNumber is passed along with the instance field
                    ' for this text box.
                    Call SetTextBoxInteger(oneTextBox, propertyName, _
                                           GetType(AssignLoadsAreaSurfacePressureViewModel), _
                                           cReflectionHelper.GetPropertyName(Of AssignLoadsAreaSurfacePressureViewModel, ViewModelBase.cValueInteger)(Function(obj) obj.EdgeFaceNumber), _
                                           SavedEdgeFaceNumber, _
                                           _EdgeFaceNumber)
                    isTextBoxSet = True
                Case Else
                    ' default
                    isTextBoxSet = MyBase.SetTextBox(oneTextBox, propertyName)
            End Select
        End If

        Return isTextBoxSet

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' this class allows the apply function to be enabled or not based on the model locked status and whether there are selected objects
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Apply is disabled while the model is locked or when no area object is selected. A
            ' selection count of zero counts as disabled.
            Return ((ModelIsUnlockedShared) AndAlso (SAPData.NumberSelectedAreaObjects > 0))
        End Function

    End Class

    ''' <summary>
    ''' These numbers are the option values only. The face index sent to the callback is derived in
    ''' DoApplyCallBack.
    ''' </summary>
    Public Enum eFaceType
        <cDescriptionAttribute("Top")> _
        Top = 1
        <cDescriptionAttribute("Bottom")> _
        Bottom = 2
        <cDescriptionAttribute("Edge")> _
        Edge = 3
    End Enum

End Class
End Namespace
