' Drives the dialog that assigns gravity loads to the selected tendon objects. Each constructor
' restores the last-used load pattern, coordinate system and apply option from the class's Shared
' fields, fills the name lists, creates the view and subscribes to pattern and coordinate-system
' change events. The Apply command is enabled only while the model is unlocked and at least one
' tendon is selected. On apply, the on-screen values are first copied into the Shared fields, then
' the names are turned into indices and passed with the multipliers to the tendon gravity
' callback. Because those fields are Shared, the choices carry over to the next dialog instance.
Option Strict On
Option Explicit On 
Option Infer On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.ViewModelBaseAssign

Namespace SAP2000UI
Public Class AssignLoadsTendonGravityViewModel
    Inherits AssignLoadsGravityBaseViewModel

    Public Sub New()
        MyBase.New(eViewAction.NoViewAction)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Runs after the base constructor, so the base fields it sets already exist when the saved
    ''' values are copied into them.
    ''' </summary>
    Protected Sub DoNewActions()

        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCoordSystemName = SavedSelectedCoordSystemName

        ' A zero index from the lookup, such as for an unmatched saved name, is replaced by 1 so a
        ' valid coordinate system is always selected.
        _CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)
        If _CoordSystem = 0 Then _CoordSystem = 1

        _ApplyOption = SavedApplyOption
        ' The saved pattern name is passed in so the list keeps that selection after it is
        ' rebuilt.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateCoordSystemNameList("")
        CreateView(ViewEnum.AssignLoadsTendonGravity, Nothing)

        ' The name lists refresh when load patterns or coordinate systems change while the dialog
        ' is open.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

    End Sub

    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Each read creates a new command, so the view picks up a fresh CanExecute result
            ' whenever it re-reads this property.
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignTendonGravityLoads"
        End Get
    End Property

    Public ReadOnly Property txtAssignTendonGravityLoads As String
        Get
            Return GetTranslation("Assign Tendon Gravity Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacestendongravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces tendon gravity loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletestendongravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes tendon gravity loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.IAssign_AssignLoads_Tendon_Gravity
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IAssign_AssignLoads_Tendon_Gravity
        End Get
    End Property

    ''' <summary>
    ''' The base class uses this tendon-specific count in its selection checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer

        Return SAPData.NumberSelectedTendonObjects

    End Function

    ''' <summary>
    ''' Called at the start of DoApplyCallBack, so the callback and the next dialog both see exactly
    ''' what was on screen at apply time.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedMultiplierX = _MultiplierX.Value
        SavedMultiplierY = _MultiplierY.Value
        SavedMultiplierZ = _MultiplierZ.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedApplyOption = _ApplyOption
    End Sub

#Region "Public calls from View"
    ''' <summary>
    ''' Writes the saved name as well, so a pattern picked in the view is remembered even if Apply
    ''' is never pressed.
    ''' </summary>
    Public Sub SetSelectedName(ByVal inValue As String)

        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsTendonGravityViewModel) obj.SelectedLoadPatternName))

    End Sub
#End Region

    ''' <summary>
    ''' Raising the property change after RaiseCanExecuteChanged makes the view re-read ApplyCommand
    ''' and re-evaluate whether Apply is enabled.
    ''' </summary>
    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsTendonGravityViewModel) obj.ApplyCommand))

    End Sub

#Region "CallBacks"

    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        ' Names are resolved to indices at apply time rather than stored, so renamed or reordered
        ' patterns and systems are looked up against the current model.
        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim CoordSystemIndex As Integer = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)

        CallBackDefinitions.AssignLoadsTendonGravity(LoadPatternIndex, CoordSystemIndex, SavedMultiplierX, SavedMultiplierY, SavedMultiplierZ, SavedApplyOption)
    End Sub
#End Region

    ''' <summary>
    ''' These getters let the base class read the Shared values that belong to this class.
    ''' </summary>
    Protected Overrides Function GetSavedMultiplierX() As Double
        Return SavedMultiplierX
    End Function

    Protected Overrides Function GetSavedMultiplierY() As Double
        Return SavedMultiplierY
    End Function

    Protected Overrides Function GetSavedMultiplierZ() As Double
        Return SavedMultiplierZ
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedCoordSystemName() As String
        Return SavedSelectedCoordSystemName
    End Function

#Region "Delegate Commands"

    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Checked against the live selection count, so Apply turns off as soon as no tendons
            ' are selected or the model is locked.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedTendonObjects > 0
        End Function
    End Class
#End Region

#Region "Shared Data"
    ''' <summary>
    ''' Initial values for the first opening in a process: zero multipliers, no named pattern or
    ''' system, and Replace as the apply option.
    ''' </summary>
    Protected Shared SavedMultiplierX As Double = 0
    Protected Shared SavedMultiplierY As Double = 0
    Protected Shared SavedMultiplierZ As Double = 0
    Protected Shared SavedSelectedLoadPatternName As String = ""
    Protected Shared SavedSelectedCoordSystemName As String = ""
    Protected Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region

End Class
End Namespace
