' Collects the settings for assigning distributed loads to the selected frame objects and sends
' them to a host callback. Shared Saved fields keep the last-used values for every instance in the
' process. Each constructor restores part of that state into the base-class fields, fills the name
' lists, creates the view and subscribes to load pattern and coordinate system change events. On
' apply, DoApplyCallBack first copies the current fields into the shared fields through
' SaveSharedData and then builds the callback arguments only from the shared fields, so that order
' must be kept. The GetSaved overrides expose the shared values to the base class.
Option Explicit On
Option Infer Off

Imports System.ComponentModel

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
  Public Class AssignLoadsFrameDistributedViewModel
    Inherits AssignLoadsDistributedBaseViewModel

#Region " Data "
#Region " Saved Items "
    ''' <summary>
    ''' Shared fields outlive any one dialog instance. They are written only by SaveSharedData and
    ''' SetSelectedName, so values the user edits are kept only after an apply or an explicit
    ''' pattern selection.
    ''' </summary>
    Private Shared SavedCoordSystem As Integer = 1 ' GLOBAL
    Private Shared SavedLoadDirection As AssignLoadsDistributedBaseViewModel.eLoadDirection = AssignLoadsDistributedBaseViewModel.eLoadDirection.Gravity
    Private Shared SavedLoadType As AssignLoadsDistributedBaseViewModel.eLoadType = AssignLoadsDistributedBaseViewModel.eLoadType.Force
    Private Shared SavedDistanceType As AssignLoadsDistributedBaseViewModel.eDistanceType = AssignLoadsDistributedBaseViewModel.eDistanceType.Relative
    Private Shared SavedDistanceRelative1 As Double = 0.0
    ''' <summary>
    ''' The relative defaults are ordered 0, 0.25, 0.75, 1.0, so the four points start out
    ''' increasing across the range from 0 to 1.
    ''' </summary>
    Private Shared SavedDistanceRelative2 As Double = 0.25
    Private Shared SavedDistanceRelative3 As Double = 0.75
    Private Shared SavedDistanceRelative4 As Double = 1.0
    Private Shared SavedDistanceAbsolute1 As Double = 0.0
    Private Shared SavedDistanceAbsolute2 As Double = 0.0
    Private Shared SavedDistanceAbsolute3 As Double = 0.0
    Private Shared SavedDistanceAbsolute4 As Double = 0.0
    Private Shared SavedForce1 As Double = 0.0
    Private Shared SavedForce2 As Double = 0.0
    Private Shared SavedForce3 As Double = 0.0
    Private Shared SavedForce4 As Double = 0.0
    Private Shared SavedForceUniform As Double = 0.0
    Private Shared SavedMoment1 As Double = 0.0
    Private Shared SavedMoment2 As Double = 0.0
    Private Shared SavedMoment3 As Double = 0.0
    Private Shared SavedMoment4 As Double = 0.0
    Private Shared SavedMomentUniform As Double = 0.0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCoordSystemName As String = ""
    ''' <summary>
    ''' The default names come from the same enum description converter that fills the load type
    ''' list below, so the restored name matches a list entry.
    ''' </summary>
    Private Shared SavedSelectedLoadDirectionName As String = cEnumTypeConverter.GetEnumDescription(AssignLoadsDistributedBaseViewModel.eLoadDirection.Gravity, False)
    Private Shared SavedSelectedLoadTypeName As String = cEnumTypeConverter.GetEnumDescription(AssignLoadsDistributedBaseViewModel.eLoadType.Force, False)
    Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace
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

    ''' <summary>
    ''' Shared by both constructors. It restores the enum choices, names and apply option into the
    ''' base fields. Distances, forces and moments are not copied here; the base class can read them
    ''' through the GetSaved overrides.
    ''' </summary>
    Private Sub DoNewActions()
      ' System Wide Saved Items
      _CoordSystem = SavedCoordSystem
      _LoadDirection = SavedLoadDirection
      _LoadType = SavedLoadType
      _DistanceType = SavedDistanceType
      Me._SelectedLoadPatternName = SavedSelectedLoadPatternName
      Me._SelectedLoadDirectionName = SavedSelectedLoadDirectionName
      Me._SelectedLoadTypeName = SavedSelectedLoadTypeName
      _ApplyOption = SavedApplyOption

      ' setup name lists
      UpdateLoadPatternNameList(_SelectedLoadPatternName)
      ' The coordinate system list is filled with no selection. CoordSystemWasChanged then runs
      ' against the restored _CoordSystem index and the new list.
      UpdateCoordSystemNameList("") 'don't select one yet...
      CoordSystemWasChanged()
      UpdateLoadDirectionNameList(_SelectedLoadDirectionName)

      ' The list is appended to without being cleared, with Force first and Moment second. This
      ' runs once per instance, from its constructor.
      _LoadTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(AssignLoadsDistributedBaseViewModel.eLoadType.Force, False))
      _LoadTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(AssignLoadsDistributedBaseViewModel.eLoadType.Moment, False))

      ' setup view
      CreateView(ViewEnum.AssignLoadsFrameDistributed, Nothing)
      AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
      AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub
#End Region ' Constructors

#Region " Edit Commands "
    ''' <summary>
    ''' A new command object is built on each read. Running it calls Apply(False).
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
      Get
        Return New AssignCommandDelegate(Sub() Apply(False))
      End Get
    End Property

    Public Class AssignCommandDelegate
      Inherits ViewModelBase.DelegateCommand

      Public Sub New(action As System.Action)
        MyBase.New(action)
      End Sub

      ''' <summary>
      ''' Enabled only when the model is unlocked and at least one frame object is selected. With
      ''' zero selected frames it returns False.
      ''' </summary>
      Public Overrides Function CanExecute(parameter As Object) As Boolean
        Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
      End Function
    End Class
#End Region ' Edit Commands

#Region " Properties "
    Public Overrides ReadOnly Property TranslationKey() As String
      Get
        Return "AssignFrameDistributedLoads"
      End Get
    End Property

    Public ReadOnly Property txtAssignFrameDistributedLoads() As String
      Get
        Return GetTranslation("Assign Frame Distributed Loads")
      End Get
    End Property

    Public ReadOnly Property txtReplacesframedistributedloadsthatareassignedtothespecifiedloadpattern() As String
      Get
        Return GetTranslation("Replaces frame distributed loads that are assigned to the specified load pattern")
      End Get
    End Property
    Public ReadOnly Property txtDeletesframedistributedloadsthatareassignedtothespecifiedloadpattern() As String
      Get
        Return GetTranslation("Deletes frame distributed loads that are assigned to the specified load pattern")
      End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
      Get
        Return eSAP2000HelpTopic.hlpIconAssignFrameDistributedLoads
      End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
      Get
        Return eZENLELIXBridgeHelpTopic.hlpIconAssignFrameDistributedLoads
      End Get
    End Property
#End Region ' Properties

#Region " Functions/Subs "
    ''' <summary>
    ''' Gives the base class the frame selection count rather than a count of any other object type.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
      Return SAPData.NumberSelectedFrameObjects
    End Function

    ''' <summary>
    ''' Both distance sets (relative and absolute) and both load sets (force and moment) are saved.
    ''' This keeps the inactive set for the next time the dialog opens, even after the user switches
    ''' type.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
      SavedCoordSystem = Me._CoordSystem
      SavedLoadDirection = Me._LoadDirection
      SavedLoadType = Me._LoadType
      SavedDistanceType = Me._DistanceType
      SavedDistanceRelative1 = _DistanceRelative1.Value
      SavedDistanceRelative2 = _DistanceRelative2.Value
      SavedDistanceRelative3 = _DistanceRelative3.Value
      SavedDistanceRelative4 = _DistanceRelative4.Value
      SavedDistanceAbsolute1 = _DistanceAbsolute1.Value
      SavedDistanceAbsolute2 = _DistanceAbsolute2.Value
      SavedDistanceAbsolute3 = _DistanceAbsolute3.Value
      SavedDistanceAbsolute4 = _DistanceAbsolute4.Value
      SavedForce1 = _Force1.Value
      SavedForce2 = _Force2.Value
      SavedForce3 = _Force3.Value
      SavedForce4 = _Force4.Value
      SavedForceUniform = _ForceUniform.Value
      SavedMoment1 = _Moment1.Value
      SavedMoment2 = _Moment2.Value
      SavedMoment3 = _Moment3.Value
      SavedMoment4 = _Moment4.Value
      SavedMomentUniform = _MomentUniform.Value
      SavedSelectedLoadPatternName = _SelectedLoadPatternName
      SavedSelectedCoordSystemName = _SelectedCoordSystemName
      SavedSelectedLoadDirectionName = _SelectedLoadDirectionName
      SavedSelectedLoadTypeName = _SelectedLoadTypeName
      SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Updates both the bound property and the shared value, so a later instance starts on this
    ''' pattern even if Apply is never run.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
      SelectedLoadPatternName = inValue
      SavedSelectedLoadPatternName = inValue
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameDistributedViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' Re-evaluates CanExecute and notifies the view that ApplyCommand changed, so the button state
    ''' follows the lock and selection state.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
      ApplyCommand.RaiseCanExecuteChanged()
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameDistributedViewModel, AssignLoadsFrameDistributedViewModel.AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData must run first, because every argument below is read from the shared fields
    ''' and not from the instance fields.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
      SaveSharedData()

      ' The saved pattern name is converted to an index within the current load pattern count
      ' before it is passed to the callback.
      Dim loadPattern1 As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
      ' The value stays -1 when the coordinate system type is local, so no named system is looked
      ' up.
      Dim coordSys As Integer = -1
      If Me._CoordSystemType <> eCoordSystemType.IsLocal Then
        coordSys = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCoordSystemName)
      End If
      ' The distance type selects which set of four distances is sent. For example, Relative with
      ' the defaults sends 0, 0.25, 0.75 and 1.0; Absolute sends the four absolute values instead.
      Dim isRelativeDistance1 As Boolean = SavedDistanceType = eDistanceType.Relative
      Dim distance1 As Double = SavedDistanceRelative1
      Dim distance2 As Double = SavedDistanceRelative2
      Dim distance3 As Double = SavedDistanceRelative3
      Dim distance4 As Double = SavedDistanceRelative4
      If isRelativeDistance1 = False Then
        distance1 = SavedDistanceAbsolute1
        distance2 = SavedDistanceAbsolute2
        distance3 = SavedDistanceAbsolute3
        distance4 = SavedDistanceAbsolute4
      End If
      Dim load1 As Double = SavedForce1
      Dim load2 As Double = SavedForce2
      Dim load3 As Double = SavedForce3
      Dim load4 As Double = SavedForce4
      Dim load5 As Double = SavedForceUniform
      ' For Moment, all five loads, including the uniform value in load5, switch from the force
      ' set to the moment set.
      If SavedLoadType = eLoadType.Moment Then
        load1 = SavedMoment1
        load2 = SavedMoment2
        load3 = SavedMoment3
        load4 = SavedMoment4
        load5 = SavedMomentUniform
      End If
      ' The flag isRelativeDistance1 tells the callback how to read distance1 through distance4.
      CallBackDefinitions.AssignLoadsFrameDistributed.Invoke(loadPattern1, coordSys, SavedLoadDirection, SavedLoadType, isRelativeDistance1, distance1, distance2, distance3, distance4, load1, load2, load3, load4, load5, SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These overrides return the shared values, which lets the base class seed its edit fields
    ''' from the last saved state.
    ''' </summary>
    Protected Overrides Function GetSavedDistanceRelative1() As Double
      Return SavedDistanceRelative1
    End Function
    Protected Overrides Function GetSavedDistanceRelative2() As Double
      Return SavedDistanceRelative2
    End Function
    Protected Overrides Function GetSavedDistanceRelative3() As Double
      Return SavedDistanceRelative3
    End Function
    Protected Overrides Function GetSavedDistanceRelative4() As Double
      Return SavedDistanceRelative4
    End Function

    Protected Overrides Function GetSavedDistanceAbsolute1() As Double
      Return SavedDistanceAbsolute1
    End Function
    Protected Overrides Function GetSavedDistanceAbsolute2() As Double
      Return SavedDistanceAbsolute2
    End Function
    Protected Overrides Function GetSavedDistanceAbsolute3() As Double
      Return SavedDistanceAbsolute3
    End Function
    Protected Overrides Function GetSavedDistanceAbsolute4() As Double
      Return SavedDistanceAbsolute4
    End Function

    Protected Overrides Function GetSavedForce1() As Double
      Return SavedForce1
    End Function
    Protected Overrides Function GetSavedForce2() As Double
      Return SavedForce2
    End Function
    Protected Overrides Function GetSavedForce3() As Double
      Return SavedForce3
    End Function
    Protected Overrides Function GetSavedForce4() As Double
      Return SavedForce4
    End Function
    Protected Overrides Function GetSavedForceUniform() As Double
      Return SavedForceUniform
    End Function

    Protected Overrides Function GetSavedMoment1() As Double
      Return SavedMoment1
    End Function
    Protected Overrides Function GetSavedMoment2() As Double
      Return SavedMoment2
    End Function
    Protected Overrides Function GetSavedMoment3() As Double
      Return SavedMoment3
    End Function
    Protected Overrides Function GetSavedMoment4() As Double
      Return SavedMoment4
    End Function
    Protected Overrides Function GetSavedMomentUniform() As Double
      Return SavedMomentUniform
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
      Return SavedSelectedLoadPatternName
    End Function
    Protected Overrides Function GetSavedSelectedCoordSystemName() As String
      Return SavedSelectedCoordSystemName
    End Function

    Protected Overrides Function GetSavedSelectedLoadDirectionName() As String
      Return SavedSelectedLoadDirectionName
    End Function
#End Region ' Functions/Subs
  End Class
End Namespace
