' View model for the dialog that assigns target force loads to the selected frame objects.
' Last-used inputs live in shared fields, so a new instance restores them in DoNewActions and
' SaveSharedData writes the current values back. DoApplyCallBack saves first, then turns the load
' pattern name into an index. It packs the six force components into a TYTFLoad record and passes
' that record, with the apply option, to the frame target force callback. The Apply command is
' enabled only while the model is unlocked and at least one frame object is selected.
Option Strict On
Option Explicit On
Option Infer On


Imports SAP2000UI.CSIMDIForm.SAP2000Form

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

Public Class AssignLoadsFrameTargetForceViewModel
	Inherits AssignLoadsTargetForceBaseViewModel
	
	'Define the command class
	Public Class AssignCommandDelegate
		Inherits ViewModelBase.DelegateCommand


		Public Sub New(action As System.Action)
			MyBase.New(action)

		End Sub

		''' <summary>
		''' The parameter is ignored, and the result depends only on the shared lock state and the
		''' current frame selection count, so zero selected frames disables Apply.
		''' </summary>
		Public Overrides Function CanExecute(parameter As Object) As Boolean
			Return ModelIsUnlockedShared _
				AndAlso SAPData.NumberSelectedFrameObjects > 0
		End Function
	End Class

	'Define the command object that implement the delegate command assigned to the UI element
	Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
		Get
			' Each read of the property builds a new command instance, so UpdateApply also raises
			' PropertyChanged for ApplyCommand to make bindings fetch a command whose CanExecute
			' reflects the current state.
			Return New AssignCommandDelegate(Sub()
												 [Apply](False)
											 End Sub)
		End Get
	End Property

	Public Overrides ReadOnly Property TranslationKey As String
		Get
			Return "AssignFrameTargetForceLoads"
		End Get
	End Property
	Public ReadOnly Property txtAssignFrameTargetForceLoads As String
		Get
			Return GetTranslation("Assign Frame Target Force Loads")
		End Get
	End Property
	Public ReadOnly Property txtReplacesframetargetforceloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces frame target force loads that are assigned to the specified load pattern")
		End Get
	End Property
	Public ReadOnly Property txtDeletesframetargetforceloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes frame target force loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
		Get
			Return eSAP2000HelpTopic.htAssignFrameLoadsTargetForce
		End Get
	End Property

	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
		Get
			Return eZENLELIXBridgeHelpTopic.htAssignFrameLoadsTargetForce
		End Get
	End Property

	Protected Overrides Function NumberSelectedObjects() As Integer

		'Simply return the number of selected frame objects
		Return SAPData.NumberSelectedFrameObjects
	End Function

	Protected Overrides Sub ResetFormToDefaultValues()

		'Reset the application specific values
		'alwaysnull - none to clear

		'Reset the common values in the base model
		MyBase.ResetFormToDefaultValues()
	End Sub

#Region "Data Storage"

	''' <summary>
	''' Shared fields keep the last-used values for every instance of this view model in the
	''' process. By default only the axial component is included.
	''' </summary>
	Private Shared SavedIncludeAxial As Boolean = True
	Private Shared SavedIncludeShear22 As Boolean = False
	Private Shared SavedIncludeShear33 As Boolean = False
	Private Shared SavedIncludeTorsion As Boolean = False
	Private Shared SavedIncludeMoment22 As Boolean = False
	Private Shared SavedIncludeMoment33 As Boolean = False

	''' <summary>
	''' Magnitudes default to zero for each of the six components.
	''' </summary>
	Private Shared SavedAxial As Double = 0.0
	Private Shared SavedShear22 As Double = 0.0
	Private Shared SavedShear33 As Double = 0.0
	Private Shared SavedTorsion As Double = 0.0
	Private Shared SavedMoment22 As Double = 0.0
	Private Shared SavedMoment33 As Double = 0.0

	''' <summary>
	''' Each component's relative location defaults to 0.5.
	''' </summary>
	Private Shared SavedAxialRelLoc As Double = 0.5
	Private Shared SavedShear22RelLoc As Double = 0.5
	Private Shared SavedShear33RelLoc As Double = 0.5
	Private Shared SavedTorsionRelLoc As Double = 0.5
	Private Shared SavedMoment22RelLoc As Double = 0.5
	Private Shared SavedMoment33RelLoc As Double = 0.5

	Private Shared SavedSelectedLoadPatternName As String = ""
	Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

	''' <summary>
	''' The axial value and its location are read directly. For the other five components, the value
	''' and location are copied only when their field is set; otherwise the previously saved value
	''' stays.
	''' </summary>
	Protected Overrides Sub SaveSharedData()

		'Save data in field
		SavedIncludeAxial = _IncludeAxial
		SavedIncludeShear22 = _IncludeShear22
		SavedIncludeShear33 = _IncludeShear33
		SavedIncludeTorsion = _IncludeTorsion
		SavedIncludeMoment22 = _IncludeMoment22
		SavedIncludeMoment33 = _IncludeMoment33

		SavedAxial = _Axial.Value
		If _Shear22 IsNot Nothing Then SavedShear22 = _Shear22.Value
		If _Shear33 IsNot Nothing Then SavedShear33 = _Shear33.Value
		If _Torsion IsNot Nothing Then SavedTorsion = _Torsion.Value
		If _Moment22 IsNot Nothing Then SavedMoment22 = _Moment22.Value
		If _Moment33 IsNot Nothing Then SavedMoment33 = _Moment33.Value

		SavedAxialRelLoc = _AxialRelLoc.Value
		If _Shear22RelLoc IsNot Nothing Then SavedShear22RelLoc = _Shear22RelLoc.Value
		If _Shear33RelLoc IsNot Nothing Then SavedShear33RelLoc = _Shear33RelLoc.Value
		If _TorsionRelLoc IsNot Nothing Then SavedTorsionRelLoc = _TorsionRelLoc.Value
		If _Moment22RelLoc IsNot Nothing Then SavedMoment22RelLoc = _Moment22RelLoc.Value
		If _Moment33RelLoc IsNot Nothing Then SavedMoment33RelLoc = _Moment33RelLoc.Value

		SavedSelectedLoadPatternName = _SelectedLoadPatternName

		SavedApplyOption = _ApplyOption
	End Sub
#End Region

	''' <summary>
	''' The name is written to both the property and the shared field, so a later instance restores
	''' it even if Apply is never run.
	''' </summary>
	Public Sub SetSelectedName(inValue As String)

		SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue

		OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTargetForceViewModel, String)(Function(obj) obj.SelectedLoadPatternName))

	End Sub

	Protected Overrides Sub UpdateApply()
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTargetForceViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
	End Sub

	''' <summary>
	''' Saving runs first because the record below is built from the shared fields, not from the
	''' instance fields.
	''' </summary>
	Protected Overrides Sub DoApplyCallBack()

		'M spin controls passing back values, so acquire them here
		SaveSharedData()

		' The saved pattern name is resolved to its index among the model's load patterns. This
		' index is what the record stores.
		Dim lp As Integer = _
			CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

		Dim Data As New TYTFLoad

		' The record is initialized before its arrays are filled.
		Data.Initialize()

		Data.lc = lp

		' Slots 1 to 6 follow a fixed order in the dof, F and RD arrays: axial, shear 22, shear
		' 33, torsion, moment 22, moment 33. For example, an included torsion of 5 at 0.25 gives
		' dof(4)=True, F(4)=5 and RD(4)=0.25.
		Data.dof(1) = SavedIncludeAxial
		Data.dof(2) = SavedIncludeShear22
		Data.dof(3) = SavedIncludeShear33
		Data.dof(4) = SavedIncludeTorsion
		Data.dof(5) = SavedIncludeMoment22
		Data.dof(6) = SavedIncludeMoment33

		Data.F(1) = SavedAxial
		Data.F(2) = SavedShear22
		Data.F(3) = SavedShear33
		Data.F(4) = SavedTorsion
		Data.F(5) = SavedMoment22
		Data.F(6) = SavedMoment33

		Data.RD(1) = SavedAxialRelLoc
		Data.RD(2) = SavedShear22RelLoc
		Data.RD(3) = SavedShear33RelLoc
		Data.RD(4) = SavedTorsionRelLoc
		Data.RD(5) = SavedMoment22RelLoc
		Data.RD(6) = SavedMoment33RelLoc

		' The apply option is passed unchanged and defaults to Replace for a new session.
		CallBackDefinitions.AssignLoadsFrameTargetForce.Invoke(Data, SavedApplyOption)

	End Sub


	''' <summary>
	''' These overrides give the base class the shared saved magnitudes, locations and pattern name.
	''' DoNewActions does not restore those magnitudes and locations itself.
	''' </summary>
	Protected Overrides Function GetSavedAxial() As Double
		Return SavedAxial
	End Function
	Protected Overrides Function GetSavedShear22() As Double
		Return SavedShear22
	End Function
	Protected Overrides Function GetSavedShear33() As Double
		Return SavedShear33
	End Function
	Protected Overrides Function GetSavedTorsion() As Double
		Return SavedTorsion
	End Function
	Protected Overrides Function GetSavedMoment22() As Double
		Return SavedMoment22
	End Function
	Protected Overrides Function GetSavedMoment33() As Double
		Return SavedMoment33
	End Function
	Protected Overrides Function GetSavedAxialRelLoc() As Double
		Return SavedAxialRelLoc
	End Function
	Protected Overrides Function GetSavedShear22RelLoc() As Double
		Return SavedShear22RelLoc
	End Function
	Protected Overrides Function GetSavedShear33RelLoc() As Double
		Return SavedShear33RelLoc
	End Function
	Protected Overrides Function GetSavedTorsionRelLoc() As Double
		Return SavedTorsionRelLoc
	End Function
	Protected Overrides Function GetSavedMoment22RelLoc() As Double
		Return SavedMoment22RelLoc
	End Function
	Protected Overrides Function GetSavedMoment33RelLoc() As Double
		Return SavedMoment33RelLoc
	End Function
	Protected Overrides Function GetSavedSelectedLoadPatternName() As String
		Return SavedSelectedLoadPatternName
	End Function

	''' <summary>
	''' The parameterless constructor passes eViewAction.Unknown and otherwise behaves like the
	''' other constructor.
	''' </summary>
	Public Sub New()
		MyBase.New(eViewAction.Unknown)
		DoNewActions()


	End Sub

	Public Sub New(viewAction As eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub

	''' <summary>
	''' Include flags, the pattern name and the apply option are assigned to backing fields rather
	''' than through properties. Next, the pattern list is refreshed so it keeps the restored
	''' selection, and then the view is created. Finally, the instance subscribes to load pattern
	''' changes.
	''' </summary>
	Private Sub DoNewActions()

		'Restore the last saved forms data
		_IncludeAxial = SavedIncludeAxial
		_IncludeShear22 = SavedIncludeShear22
		_IncludeShear33 = SavedIncludeShear33
		_IncludeTorsion = SavedIncludeTorsion
		_IncludeMoment22 = SavedIncludeMoment22
		_IncludeMoment33 = SavedIncludeMoment33

		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_ApplyOption = SavedApplyOption

		UpdateLoadPatternNameList(_SelectedLoadPatternName)

		CreateView(ViewEnum.AssignLoadsFrameTargetForce, Nothing)
		AddHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged

	End Sub

End Class
End Namespace
