' Backs the dialog that assigns deformation loads to the selected frame objects. Shared fields
' remember the last-used check states, values, load pattern and apply option for as long as the
' program runs, so each new instance starts from the previous inputs. The constructor restores
' part of that state, builds the view and subscribes to load pattern changes. DoApplyCallBack
' first writes the instance fields back to the shared fields, then builds a TYDefLoad record from
' them and hands it to the assign callback. The Apply command is enabled only while the model is
' unlocked and at least one frame object is selected.
Imports ZENLELIX.Core
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsFrameDeformationViewModel
	Inherits AssignLoadsDeformationBaseViewModel

	' ###################################################################################
	' Shared Data so data is remembered as long as the form is instantiated
	Private Shared SavedIncludeAxial As Boolean = True
	Private Shared SavedIncludeShear22 As Boolean = False
	Private Shared SavedIncludeShear33 As Boolean = False
	Private Shared SavedIncludeTorsion As Boolean = False
	Private Shared SavedIncludeMoment22 As Boolean = False
	Private Shared SavedIncludeMoment33 As Boolean = False

	''' <summary>
	''' These six values are never copied into instance fields in DoNewActions; the base class
	''' reaches them only through the GetSaved overrides further down.
	''' </summary>
	Private Shared SavedAxial As Double = 0.0
	Private Shared SavedShear22 As Double = 0.0
	Private Shared SavedShear33 As Double = 0.0
	Private Shared SavedTorsion As Double = 0.0
	Private Shared SavedMoment22 As Double = 0.0
	Private Shared SavedMoment33 As Double = 0.0


	Private Shared SavedSelectedLoadPatternName As String = ""

	''' <summary>
	''' Stays Replace until the first SaveSharedData call stores the user's choice.
	''' </summary>
	Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

	' ###################################################################################


	Public Sub New()
		' The parameterless form uses eViewAction.None and then runs the same initialization as
		' the other constructor.
		MyBase.New(ZENLELIX.Core.UI.eViewAction.None)
		DoNewActions()
	End Sub
	Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
		' ###################################################################################
		' ## Instantiation
		' ## Certain Properties/Events only configured if the View is being created.
		' ###################################################################################
		MyBase.New(viewAction)
		DoNewActions()

	End Sub
	''' <summary>
	''' Restores the remembered check states, pattern name and apply option before CreateView, so
	''' the view first binds to those values; the LoadPatternsChanged handler is added again for
	''' every instance constructed.
	''' </summary>
	Private Sub DoNewActions()
		' initialization

		_IncludeAxial = SavedIncludeAxial
		_IncludeShear22 = SavedIncludeShear22
		_IncludeShear33 = SavedIncludeShear33
		_IncludeTorsion = SavedIncludeTorsion
		_IncludeMoment22 = SavedIncludeMoment22
		_IncludeMoment33 = SavedIncludeMoment33

		_SelectedLoadPatternName = SavedSelectedLoadPatternName
		_ApplyOption = SavedApplyOption

		' Rebuilds the load pattern list and passes the remembered name to it.
		UpdateLoadPatternNameList(_SelectedLoadPatternName)

		CreateView(ViewEnum.AssignLoadsFrameDeformation, Nothing)

		' set events
		AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
	End Sub

	' ###################################################################################
	' translation values
	' ###################################################################################

	Public ReadOnly Property ApplyCommand As AssignCommandDelegate
		Get
			' Each read returns a new command object wrapping Apply(False).
			Return New AssignCommandDelegate(Sub() Apply(False))
		End Get
	End Property
	' #########################################################################################

	Public Overrides ReadOnly Property TranslationKey As String
		Get
			Return "AssignFrameDeformationLoads"
		End Get
	End Property

	Public ReadOnly Property txtAssignFrameDeformationLoads As String
		Get
			' The words are joined with non-breaking spaces (ChrW(160)), so this lookup key
			' differs from the same text written with ordinary spaces.
			Return GetTranslation("Assign" & ChrW(160) & "Frame" & ChrW(160) & "Deformation" & ChrW(160) & "Loads")
		End Get
	End Property

	Public ReadOnly Property txtShear22DeformationU2 As String
		Get
			Return GetTranslation("Shear 22 Deformation, U2")
		End Get
	End Property

	Public ReadOnly Property txtShear33DeformationU3 As String
		Get
			Return GetTranslation("Shear 33 Deformation, U3")
		End Get
	End Property

	Public ReadOnly Property txtTorsionDeformationR1 As String
		Get
			Return GetTranslation("Torsion Deformation, R1")
		End Get
	End Property

	Public ReadOnly Property txtMoment22DeformationR2 As String
		Get
			Return GetTranslation("Moment 22 Deformation, R2")
		End Get
	End Property

	Public ReadOnly Property txtMoment33DeformationR3 As String
		Get
			Return GetTranslation("Moment 33 Deformation, R3")
		End Get
	End Property


	Public ReadOnly Property txtReplacesframedeformationloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Replaces frame deformation loads that are assigned to the specified load pattern")
		End Get
	End Property

	Public ReadOnly Property txtDeletesframedeformationloadsthatareassignedtothespecifiedloadpattern As String
		Get
			Return GetTranslation("Deletes frame deformation loads that are assigned to the specified load pattern")
		End Get
	End Property

	' ###################################################################################
	' Below is the Help Topic that will override the default 
	Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
		Get
			Return ZENLELIX.Core.UI.eSAP2000HelpTopic.FrameDeformationLoad
		End Get
	End Property
	' Below is the Help Topic that will override the default 
	Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
		Get
			Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.FrameDeformationLoad
		End Get
	End Property

	' ###################################################################################
	' ## Supplemental functions
	' ## These are called behind the scenes to help.
	' ###################################################################################

	Protected Overrides Function NumberSelectedObjects() As Integer
		' Only frame objects are counted; the command's CanExecute checks the same count.
		Return SAPData.NumberSelectedFrameObjects
	End Function

	Protected Overrides Sub ResetFormToDefaultValues()
		' Adds nothing to the base reset; the shared Saved fields are not touched here.
		MyBase.ResetFormToDefaultValues()
	End Sub

	Protected Overrides Sub SaveSharedData()
		SavedIncludeAxial = _IncludeAxial
		SavedIncludeShear22 = _IncludeShear22
		SavedIncludeShear33 = _IncludeShear33
		SavedIncludeTorsion = _IncludeTorsion
		SavedIncludeMoment22 = _IncludeMoment22
		SavedIncludeMoment33 = _IncludeMoment33

		SavedAxial = _Axial.Value
		' When one of these five value objects is Nothing, its saved value keeps whatever it held
		' before.
		If _Shear22 IsNot Nothing Then SavedShear22 = _Shear22.Value
		If _Shear33 IsNot Nothing Then SavedShear33 = _Shear33.Value
		If _Torsion IsNot Nothing Then SavedTorsion = _Torsion.Value
		If _Moment22 IsNot Nothing Then SavedMoment22 = _Moment22.Value
		If _Moment33 IsNot Nothing Then SavedMoment33 = _Moment33.Value

		SavedSelectedLoadPatternName = _SelectedLoadPatternName

		SavedApplyOption = _ApplyOption
	End Sub

	''' <summary>
	''' The shared name is updated at once, before any apply, so a dialog created later starts on
	''' this pattern even if the user never applies.
	''' </summary>
	Public Sub SetSelectedName(ByVal inValue As String)
		Me.SelectedLoadPatternName = inValue
		SavedSelectedLoadPatternName = inValue
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsFrameDeformationViewModel) obj.SelectedLoadPatternName))

		' required because added canExecute 
		ApplyCommand.RaiseCanExecuteChanged()

	End Sub

	Protected Overrides Sub UpdateApply()
		' required because added canExecute 
		ApplyCommand.RaiseCanExecuteChanged()
		OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsFrameDeformationViewModel) obj.ApplyCommand))
	End Sub

	Protected Overrides Sub DoApplyCallBack()
		' Must come first, because the record below is filled from the Saved fields and not from
		' the instance fields.
		SaveSharedData()

		' Turns the remembered pattern name into the index that the record stores in lc, searching
		' across SAPData.NumberLoadPatterns patterns.
		Dim index As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

		' Slots 1 to 6 hold axial, shear 22, shear 33, torsion, moment 22 and moment 33 in that
		' order. Example: with only axial checked at 0.002, dof(1)=True and d(1)=0.002, while
		' dof(2) to dof(6) are False and d(2) to d(6) keep their last saved values, 0.0 by
		' default.
		Dim Data As New CSIMDIForm.SAP2000Form.TYDefLoad
		Data.Initialize()
		Data.lc = index
		Data.dof(1) = SavedIncludeAxial
		Data.dof(2) = SavedIncludeShear22
		Data.dof(3) = SavedIncludeShear33
		Data.dof(4) = SavedIncludeTorsion
		Data.dof(5) = SavedIncludeMoment22
		Data.dof(6) = SavedIncludeMoment33
		Data.d(1) = SavedAxial
		Data.d(2) = SavedShear22
		Data.d(3) = SavedShear33
		Data.d(4) = SavedTorsion
		Data.d(5) = SavedMoment22
		Data.d(6) = SavedMoment33

		' The saved apply option goes to the callback with the record.
		CallBackDefinitions.AssignLoadsFrameDeformation.Invoke(Data, SavedApplyOption)

	End Sub

	''' <summary>
	''' These getters let the base class read the remembered values without direct access to this
	''' class's shared fields.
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

	Protected Overrides Function GetSavedSelectedLoadPatternName() As String
		Return SavedSelectedLoadPatternName
	End Function

	' ###################################################################################

	' this class is used instead of ViewModelBase.DelegateCommand to handle the CanExecute
	Public Class AssignCommandDelegate
		Inherits ViewModelBase.DelegateCommand
		''' <summary>
		''' Only passes the action on to the base command; the custom behaviour is in CanExecute.
		''' </summary>
		Public Sub New(ByVal action As System.Action)
			MyBase.New(action)
		End Sub

		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			' Example: model unlocked and three frames selected gives True; no frames selected, or
			' the model locked, gives False.
			Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
		End Function

	End Class

End Class
End Namespace
