' Drives the dialog that assigns surface-pressure loads to a chosen face of the selected solid
' objects. Shared fields keep the face, pressure type, pressure, multiplier, pattern names and
' apply option from the last apply, and each new instance restores them. Construction fills the
' face list with the descriptions "1" to "6" from eFace, refreshes the pattern lists, builds the
' view and subscribes to pattern change events. DoApplyCallBack saves the inputs, converts the
' pattern names to indices and the face description to its enum integer, and calls the assign
' callback.
Imports SAP2000UI.AssignLoadsPressureBaseViewModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
Public Class AssignLoadsSolidSurfacePressureViewModel : Inherits AssignLoadsPressureBaseViewModel


    ''' <summary>
    ''' Holds the face descriptions in enum order; it is filled once per instance in DoNewActions.
    ''' </summary>
    Private _FaceNameList As New Generic.List(Of String)
    Private _SelectedFaceName As String

    'used to maintain state during session
    Private Shared SavedSelectedFaceName As String = cEnumTypeConverter.GetEnumDescription(eFace.Face6, False)
    Private Shared SavedPressureType As ePressureType = ePressureType.ByElement
    Private Shared SavedPressure As Double = 0
    Private Shared SavedMultiplier As Double = 0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

    ''' <summary>
    ''' The parameterless form uses the default view action; both constructors end in the same
    ''' setup.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Default)

        DoNewActions()
    End Sub

    Public Sub New(ViewAction As eViewAction)
        MyBase.New(ViewAction)
        DoNewActions()

    End Sub

    ''' <summary>
    ''' The pressure and multiplier are not restored here; they are exposed through the GetSaved
    ''' overrides further down.
    ''' </summary>
    Private Sub DoNewActions()
        _SelectedFaceName = SavedSelectedFaceName
        _PressureType = SavedPressureType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        ' The lists are refreshed with the restored names before CreateView, so the view is built
        ' over filled lists.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)

        ' Adds six entries from Face1 to Face6, so the list shows "1" through "6" in that order.
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face1, False))
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face2, False))
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face3, False))
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face4, False))
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face5, False))
        _FaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eFace.Face6, False))

        CreateView(ViewEnum.AssignLoadsSolidSurfacePressure, Nothing)

        ' Each instance subscribes to model-wide events so its pattern lists can be refreshed
        ' while the dialog is open.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub

    ''' <summary>
    ''' Returns a fresh copy on each read, so callers cannot change the internal face list.
    ''' </summary>
    Public ReadOnly Property FaceNameList() As Generic.List(Of String)
        Get
            Dim returnList As New Generic.List(Of String)
            For index = 0 To _FaceNameList.Count - 1
                returnList.Add(_FaceNameList(index))
            Next
            Return returnList
        End Get
    End Property

    Public Property SelectedFaceName() As String
        Get
            Return _SelectedFaceName
        End Get

        Set(ByVal value As String)

            ' The setter stores the value without checking it against the face list.
            _SelectedFaceName = value

        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new command object that calls Apply(False) when run.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignSolidSurfacePressureLoads"
        End Get
    End Property

    Public Class AssignCommandDelegate : Inherits ViewModelBase.DelegateCommand
        Public Sub New(ByVal Action As System.Action)
            MyBase.New(Action)
        End Sub

        ''' <summary>
        ''' True only when the model is unlocked and at least one solid object is selected; zero
        ''' selected solids disables the command.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso
                   SAPData.NumberSelectedSolidObjects > 0
        End Function
    End Class

    Public ReadOnly Property txtAssignSolidSurfacePressureLoads As String
        Get
            Return GetTranslation("Assign Solid Surface Pressure Loads")
        End Get
    End Property

    Public ReadOnly Property txtLoadedFace As String
        Get
            Return GetTranslation("Loaded Face")
        End Get
    End Property

    Public ReadOnly Property txtFace As String
        Get
            Return GetTranslation("Face")
        End Get
    End Property

    Public ReadOnly Property txtReplacessolidsurfacepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces solid surface pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletessolidsurfacepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes solid surface pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Solid_Loads_Surface_Pressure
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IDH_BRIDGE_CMD_ASSIGN_LOADS_SURFACE_PRESSURE_SOLID_3
        End Get
    End Property

    ''' <summary>
    ''' Counts solid objects, which matches the test in CanExecute.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedSolidObjects
    End Function

    ''' <summary>
    ''' The face is reset to Face6 before the base reset, and its change notice is raised afterwards
    ''' so the view picks up the restored default.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        _SelectedFaceName = cEnumTypeConverter.GetEnumDescription(eFace.Face6, False)
        MyBase.ResetFormToDefaultValues()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidSurfacePressureViewModel, String)(Function(obj) obj.SelectedFaceName))
    End Sub

    ''' <summary>
    ''' The pressure and multiplier are read through their Value members.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedFaceName = _SelectedFaceName
        SavedPressureType = _PressureType
        SavedPressure = _Pressure.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Writes both the live property and its shared copy, so a later instance starts with this
    ''' pattern even without an apply, then raises the change notice.
    ''' </summary>
    Public Overloads Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidSurfacePressureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' The change notice for ApplyCommand makes bound controls fetch the command again and recheck
    ''' CanExecute.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsSolidSurfacePressureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData runs first because the pattern lookups below read the shared names.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim JointPatternIndex As Integer = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        ' This reads the instance field, which equals the value just saved. For example, the
        ' description "6" maps to the integer 6, and the default Face6 sends 6 to the callback.
        Dim FaceIndex As Integer = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eFace), _SelectedFaceName, False)

        ' The face index sits between the joint pattern index and the pressure type in this call,
        ' so the argument order differs from the pore-pressure callback.
        CallBackDefinitions.AssignLoadsSolidSurfacePressure(LoadPatternIndex,
                                                        JointPatternIndex,
                                                        FaceIndex,
                                                        SavedPressureType,
                                                        SavedPressure,
                                                        SavedMultiplier,
                                                        SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These overrides hand the session-saved values back to the base class hooks that request
    ''' them.
    ''' </summary>
    Protected Overrides Function GetSavedPressure() As Double
        Return SavedPressure
    End Function

    Protected Overrides Function GetSavedMultiplier() As Double
        Return SavedMultiplier
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

    ''' <summary>
    ''' The descriptions are the digits shown in the face list, and the integers 1 to 6 are what the
    ''' callback receives, so both must stay in step.
    ''' </summary>
    Public Enum eFace
        <cDescription("1")> Face1 = 1
        <cDescription("2")> Face2 = 2
        <cDescription("3")> Face3 = 3
        <cDescription("4")> Face4 = 4
        <cDescription("5")> Face5 = 5
        <cDescription("6")> Face6 = 6
    End Enum

End Class
End Namespace
