' Collects gravity-load multipliers for the selected frame objects, together with a load pattern,
' a coordinate system and an apply option, and sends them to a host callback. Shared Saved fields
' keep the last-used values for all instances. The constructor restores the names and apply
' option, fills the name lists, creates the view and subscribes to change events. On apply, the
' current values are first copied into the shared fields, and the callback arguments are then read
' from them.
Option Explicit On
Option Infer Off

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
  Public Class AssignLoadsFrameGravityViewModel
    Inherits AssignLoadsGravityBaseViewModel

#Region " Data "
#Region " Saved Items "
    ''' <summary>
    ''' Protected Shared, so derived classes share these saved values. They are written only by
    ''' SaveSharedData and SetSelectedName.
    ''' </summary>
    Protected Shared SavedMultiplierX As Double = 0.0
    Protected Shared SavedMultiplierY As Double = 0.0
    Protected Shared SavedMultiplierZ As Double = 0.0
    Protected Shared SavedSelectedLoadPatternName As String = ""
    Protected Shared SavedSelectedCoordSystemName As String = ""
    Protected Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace
#End Region ' Saved Items
#End Region ' Data

#Region " Constructors "
    Public Sub New()
      MyBase.New(eViewAction.NotSpecified)

      DoNewActions()
    End Sub

    Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
      MyBase.New(viewAction)

      DoNewActions()
    End Sub

    Protected Sub DoNewActions()
      ' System Wide Saved Items
      Me._SelectedLoadPatternName = SavedSelectedLoadPatternName
      Me._SelectedCoordSystemName = SavedSelectedCoordSystemName
      ' The coordinate system index is looked up from the saved name. A result of 0 is raised to
      ' 1, so the stored index starts at 1.
      _CoordSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, Me._SelectedCoordSystemName)
      If _CoordSystem = 0 Then
        _CoordSystem = 1
      End If
      _ApplyOption = SavedApplyOption

      ' setup name list
      UpdateLoadPatternNameList(_SelectedLoadPatternName)
      ' The coordinate system list is filled with no selection. The index chosen above is kept in
      ' _CoordSystem.
      UpdateCoordSystemNameList("") 'don't select one yet...

      ' setup view
      CreateView(ViewEnum.AssignLoadsFrameGravity, Nothing)
      AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
      AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub
#End Region ' Constructors

#Region " Edit Commands "
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
      Get
        Return New AssignCommandDelegate(Sub() Apply(False))
      End Get
    End Property

    ''' <summary>
    ''' Enabled only when the model is unlocked and at least one frame object is selected.
    ''' </summary>
    Public Class AssignCommandDelegate
      Inherits ViewModelBase.DelegateCommand

      Public Sub New(action As System.Action)
        MyBase.New(action)
      End Sub

      Public Overrides Function CanExecute(parameter As Object) As Boolean
        Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
      End Function
    End Class
#End Region ' Edit Commands

#Region " Properties "
    Public Overrides ReadOnly Property TranslationKey() As String
      Get
        Return "AssignFrameGravityLoads"
      End Get
    End Property

    Public ReadOnly Property txtAssignFrameGravityLoads() As String
      Get
        Return GetTranslation("Assign Frame Gravity Loads")
      End Get
    End Property

    Public ReadOnly Property txtReplacesframegravityloadsthatareassignedtothespecifiedloadpattern() As String
      Get
        Return GetTranslation("Replaces frame gravity loads that are assigned to the specified load pattern")
      End Get
    End Property
    Public ReadOnly Property txtDeletesframegravityloadsthatareassignedtothespecifiedloadpattern() As String
      Get
        Return GetTranslation("Deletes frame gravity loads that are assigned to the specified load pattern")
      End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
      Get
        Return eSAP2000HelpTopic.hlpIconAssignFrameGravityLoads
      End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
      Get
        Return eZENLELIXBridgeHelpTopic.hlpIconAssignFrameGravityLoads
      End Get
    End Property
#End Region ' Properties

#Region " Functions/Subs "
    Protected Overrides Function NumberSelectedObjects() As Integer
      Return SAPData.NumberSelectedFrameObjects
    End Function

    ''' <summary>
    ''' The three multipliers, the two names and the apply option are the full state carried between
    ''' instances.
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
    ''' Sets both the bound property and the shared name, so later instances start on this pattern
    ''' without an apply.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
      SelectedLoadPatternName = inValue
      SavedSelectedLoadPatternName = inValue
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameGravityViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' Re-evaluates CanExecute and notifies the view that ApplyCommand changed.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
      ApplyCommand.RaiseCanExecuteChanged()
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameGravityViewModel, AssignLoadsFrameGravityViewModel.AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData must run first, because the arguments below come from the shared fields.
    ''' Unlike the distributed loads, there is no local coordinate case here: the coordinate system
    ''' index is always looked up by name.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
      SaveSharedData()
      Dim loadPattern1 As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
      Dim coordSys As Integer = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
      CallBackDefinitions.AssignLoadsFrameGravity.Invoke(loadPattern1, coordSys, SavedMultiplierX, SavedMultiplierY, SavedMultiplierZ, SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These overrides return the shared multipliers and names, so the base class can seed its edit
    ''' fields from the last saved state.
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
#End Region ' Functions/Subs
  End Class
End Namespace
