' Backs the form that assigns gravity load multipliers to the selected area objects. The last-used
' multipliers, load pattern, coordinate system and apply option live in shared fields, so each new
' form starts from the values of the previous apply. DoNewActions restores those values before
' creating the view. DoApplyCallBack first copies the form into the shared fields, then resolves
' the pattern and coordinate system names to table indices and passes everything to the assign
' callback. Apply is enabled only while the model is unlocked and at least one area object is
' selected.
#Region " Imports "
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.Core.UI
Imports System.Windows

#End Region 'Imports
Namespace SAP2000UI
Public Class AssignLoadsAreaGravityViewModel
    Inherits AssignLoadsGravityBaseViewModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
#End Region

#Region " Private variables "
    ''' <summary>
    ''' These are shared by every instance of this view model, so they outlive a single form and
    ''' carry values from one apply to the next opening.
    ''' </summary>
    Protected Shared SavedMultiplierX As Double = 0
    Protected Shared SavedMultiplierY As Double = 0
    Protected Shared SavedMultiplierZ As Double = 0
    Protected Shared SavedSelectedLoadPatternName As String = ""
    Protected Shared SavedSelectedCoordSystemName As String = ""
    Protected Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region 'Private variables

#Region " Private Methods "
    Protected Sub DoNewActions()
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCoordSystemName = SavedSelectedCoordSystemName
        ' The saved coordinate system name is turned into its index in the CoordSystem table.
        _CoordSystem = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCoordSystemName)

        ' An index of 0 is replaced by 1, so the form always starts with the first coordinate
        ' system rather than none.
        If _CoordSystem = 0 Then
            _CoordSystem = 1
        End If

        _ApplyOption = SavedApplyOption
        ' The saved pattern name is passed so the rebuilt list can keep it selected.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateCoordSystemNameList("")

        ' The view is created only after the fields are restored, so its bindings read the
        ' restored values.
        CreateView(ViewEnum.AssignLoadsAreaGravity)
        ' These handlers rebuild the name lists when load patterns or coordinate systems change
        ' elsewhere.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub
#End Region 'Private Methods

#Region " Commands "
    Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' Each read returns a new command. UpdateApply re-announces the property so bindings
            ' pick up the new instance and its CanExecute result.
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
#End Region 'Commands

#Region " Translate "
    Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAreaGravityLoads"
        End Get
    End Property
    Public ReadOnly Property txtAssignAreaGravityLoads As String
        Get
            Return GetTranslation("Assign Area Gravity Loads")
        End Get
    End Property
    Public ReadOnly Property txtReplacesareagravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces area gravity loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletesareagravityloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes area gravity loads that are assigned to the specified load pattern")
        End Get
    End Property
#End Region 'Translate

#Region " Help Topics "
    Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htstdASSIGNAREALOAD_P
        End Get
    End Property

    Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hlpAssignLoadArea_P
        End Get
    End Property

#End Region 'Help topics 

#Region "Overridden Methods"
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ''' <summary>
    ''' Only the Value of each multiplier is kept, not the multiplier objects themselves.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedMultiplierX = _MultiplierX.Value
        SavedMultiplierY = _MultiplierY.Value
        SavedMultiplierZ = _MultiplierZ.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedApplyOption = _ApplyOption
    End Sub
    ''' <summary>
    ''' The shared name is set too, so a form opened later starts on this load pattern even if no
    ''' apply follows.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaGravityViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaGravityViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    Protected Overrides Sub DoApplyCallBack()
        ' This must run first, because the two lookups and the callback below read the shared
        ' fields rather than the form fields.
        SaveSharedData()
        Dim lpatIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim cosIndex As Integer = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
        CallBackDefinitions.AssignLoadsAreaGravity.Invoke(lpatIndex, cosIndex, SavedMultiplierX, SavedMultiplierY, SavedMultiplierZ, SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These getters hand the shared values to the base class, which reaches them only through
    ''' these overrides.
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
#End Region 'Overridden Methods

End Class

End Namespace
