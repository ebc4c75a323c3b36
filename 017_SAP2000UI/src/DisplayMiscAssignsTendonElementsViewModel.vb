' Backs the dialog that chooses which miscellaneous assignment to display on tendon elements, and
' hands the chosen type to the display callback. Setup restores the last applied choice,
' subscribes three model events and runs their handlers once. Each handler refreshes an existence
' flag and falls back to SectionProperties if the selected kind has nothing left to show. Window
' activation repeats the refresh and re-reads whether tendon objects exist; that flag alone
' enables Apply and OK. Apply validates, stores the choice in a shared field, then invokes the
' callback.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
	Public Class DisplayMiscAssignsTendonElementsViewModel
		Inherits ViewModelBaseDisplayMiscElementAssigns

#Region " Private Properties "

		Private _AssignmentType As eAssignmentType
		''' <summary>
		''' Shared across instances, so the next dialog opens on the type last applied. Only
		''' SaveSharedData writes it.
		''' </summary>
		Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties
		''' <summary>
		''' Each flag is written only by its ...Changed handler and exposed read-only for binding.
		''' </summary>
		Private _TensionCompressionLimitAssignsExist As Boolean
		Private _MaterialTemperatureAssignsExist As Boolean
		Private _VehRespCompAssignsExist As Boolean
		''' <summary>
		''' Captured by value into every command built by ApplyCommand and OKCommand.
		''' </summary>
		Private _TendonObjectsExist As Boolean

#End Region

#Region " Constructors "

		''' <summary>
		''' Uses eViewAction.NotSpecified and then the shared setup.
		''' </summary>
		Public Sub New()
			MyBase.New(eViewAction.NotSpecified)
			DoNewActions
	End Sub

		Public Sub New(ByVal viewAction As eViewAction)
			MyBase.New(viewAction)
			DoNewActions
		End Sub

		''' <summary>
		''' Restoring the saved type first lets the handlers below reset it if its assignments are
		''' gone. Calling the handlers directly after subscribing fills the flags from the current
		''' model instead of waiting for an event.
		''' </summary>
		Private Sub DoNewActions()
			_AssignmentType = SavedAssignmentType

			Me.CreateView(ViewEnum.DisplayMiscAssignsTendonElements, Nothing)

			AddHandler Events.TendonTensionCompressionLimitAssignsChanged, AddressOf TendonTensionCompressionLimitAssignsChanged
			AddHandler Events.TendonMaterialTemperatureAssignsChanged, AddressOf TendonMaterialTemperatureAssignsChanged
			AddHandler Events.TendonVehicleResponseComponentOverwritesAssignsChanged, AddressOf TendonVehRespCompAssignsChanged

			TendonTensionCompressionLimitAssignsChanged
			TendonMaterialTemperatureAssignsChanged
			TendonVehRespCompAssignsChanged

			' The Activated hook is attached only when a view exists. The direct FormActivated
			' call still sets the tendon flag and commands either way.
			If Not View Is Nothing Then
				AddHandler View.Activated, AddressOf FormActivated
			End If

			FormActivated(Nothing, Nothing)

		End Sub

#End Region

#Region " Bindable Public Properties "

		''' <summary>
		''' The setter stores the choice without any check. Only Apply copies it to
		''' SavedAssignmentType.
		''' </summary>
		Public Property AssignmentType As eAssignmentType
			Get
				Return _AssignmentType
			End Get
			Set(ByVal Value As eAssignmentType)
				_AssignmentType = Value
				OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.AssignmentType))
			End Set
		End Property

		Public ReadOnly Property TendonObjectsExist As Boolean
			Get
				Return _TendonObjectsExist
			End Get
		End Property

		Public ReadOnly Property TensionCompressionLimitAssignsExist As Boolean
			Get
				Return _TensionCompressionLimitAssignsExist
			End Get
		End Property

		Public ReadOnly Property MaterialTemperatureAssignsExist As Boolean
			Get
				Return _MaterialTemperatureAssignsExist
			End Get
		End Property

		Public ReadOnly Property VehRespCompAssignsExist As Boolean
			Get
				Return _VehRespCompAssignsExist
			End Get
		End Property

		''' <summary>
		''' A fresh command is built on every read, carrying _TendonObjectsExist as it is at that
		''' moment. A PropertyChanged for ApplyCommand is what makes a binding pick up a new flag.
		''' </summary>
		Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
			Get
				Return New ApplyCommandDelegate(New Action(Sub() Apply()), _TendonObjectsExist)
			End Get
		End Property

		Public ReadOnly Property OKCommand As OKCommandDelegate
			Get
				Return New OKCommandDelegate(New Action(AddressOf OK), _TendonObjectsExist)
			End Get
		End Property

		''' <summary>
		''' This appears in the window's Title Bar
		''' </summary>
		Public Overrides ReadOnly Property TranslationKey As String
			Get
				Return "DisplayMiscAssignsTendonElements"
			End Get
		End Property

#End Region

#Region " Localized UI Text - Used in XAML Doc "

		Public ReadOnly Property txtDisplayMiscellaneousAssignsTendonElements As String
			Get
				Return GetTranslation("Display Miscellaneous Assigns - Tendon Elements")
			End Get
		End Property
		Public ReadOnly Property txtAssignmentType As String
			Get
				Return GetTranslation("Assignment Type")
			End Get
		End Property
		Public ReadOnly Property txtLabels As String
			Get
				Return GetTranslation("Labels")
			End Get
		End Property
		Public ReadOnly Property txtSectionProperties As String
			Get
				Return GetTranslation("Section Properties")
			End Get
		End Property
		Public ReadOnly Property txtLocalAxes As String
			Get
				Return GetTranslation("Local Axes")
			End Get
		End Property
		Public ReadOnly Property txtTensionCompressionLimits As String
			Get
				Return GetTranslation("Tension/Compression Limits")
			End Get
		End Property
		Public ReadOnly Property txtMaterialTemperatureContours As String
			Get
				Return GetTranslation("Material Temperature Contours")
			End Get
		End Property
		Public ReadOnly Property txtMaterialTemperatureValues As String
			Get
				Return GetTranslation("Material Temperature Values")
			End Get
		End Property
		Public ReadOnly Property txtVehicleResponseComponentOverwrites As String
			Get
				Return GetTranslation("Vehicle Response Component Overwrites")
			End Get
		End Property

#End Region

#Region " Help Topic "

		Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
			Get
				Return eSAP2000HelpTopic.DisplayMiscellaneousAssignsTendonElements
			End Get
		End Property

		Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
			Get
				Return eZENLELIXBridgeHelpTopic.DisplayMiscellaneousAssignsTendonElements
			End Get
		End Property

#End Region

#Region " Private Methods "

		''' <summary>
		''' Refreshes the tendon flag, then the three assignment flags, which may reset the
		''' selection. It then rebuilds both commands. Raising CanExecuteChanged on a new instance
		''' reaches no listener, so the PropertyChanged for each command is what lets a bound button
		''' re-read its enabled state.
		''' </summary>
		Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)
			Dim objectsExist As Boolean = CallBackDefinitions.GetTendonObjectsExist.Invoke()
			_TendonObjectsExist = objectsExist
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.TendonObjectsExist))

			TendonTensionCompressionLimitAssignsChanged
			TendonMaterialTemperatureAssignsChanged
			TendonVehRespCompAssignsChanged

			ApplyCommand.RaiseCanExecuteChanged
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.ApplyCommand))

			OKCommand.RaiseCanExecuteChanged
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.OKCommand))

		End Sub

#End Region

#Region " Base Class Overrides "

		''' <summary>
		''' Runs only when there is no view or the view validates, and
		''' OKToDisplayElementModelItem(False) allows it. SaveSharedData runs before the callback so
		''' the callback and later dialogs both see the same type. The fromOK argument is unused
		''' here.
		''' </summary>
		Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
			If _View Is Nothing OrElse Me.ValidateView(_View) Then
				If OKToDisplayElementModelItem(False) Then
					SaveSharedData()
					CallBackDefinitions.DisplayMiscellaneousAssignsTendonElements.Invoke(SavedAssignmentType)
				End If
			End If
		End Sub

		Protected Overrides Sub SaveSharedData()
			SavedAssignmentType = _AssignmentType
		End Sub

		''' <summary>
		''' Only an enum and boolean flags are held, so units have no effect.
		''' </summary>
		Protected Overrides Sub UnitsWereChanged()
		End Sub

		''' <summary>
		''' Rebuilds and announces only the Apply command.
		''' </summary>
		Protected Overrides Sub UpdateApply()
			ApplyCommand.RaiseCanExecuteChanged
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.ApplyCommand))
		End Sub


		''' <summary>
		''' Refreshes the tension/compression limit flag. When it is False and
		''' TensionCompressionLimits (value 4) is selected, the type falls back to
		''' SectionProperties.
		''' </summary>
		Private Sub TendonTensionCompressionLimitAssignsChanged()
			_TensionCompressionLimitAssignsExist = CallBackDefinitions.GetTendonTensionCompressionLimitAssignsExist.Invoke()
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.TensionCompressionLimitAssignsExist))
			If _TensionCompressionLimitAssignsExist = False AndAlso _AssignmentType = eAssignmentType.TensionCompressionLimits Then
				ResetToDefaultAssignmentType
			End If
		End Sub

		''' <summary>
		''' With no material temperature assigns, either temperature choice is dropped:
		''' MaterialTemperatureContours is 5 and MaterialTemperatureValues is 6. Any other selection
		''' is left alone.
		''' </summary>
		Private Sub TendonMaterialTemperatureAssignsChanged()
			_MaterialTemperatureAssignsExist = CallBackDefinitions.GetTendonMaterialTemperatureAssignsExist.Invoke()
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.MaterialTemperatureAssignsExist))
			If _MaterialTemperatureAssignsExist = False Then
				If _AssignmentType = DisplayMiscAssignsTendonElementsViewModel.eAssignmentType.MaterialTemperatureContours Then
					ResetToDefaultAssignmentType
				End If

				If _AssignmentType = DisplayMiscAssignsTendonElementsViewModel.eAssignmentType.MaterialTemperatureValues Then
					ResetToDefaultAssignmentType
				End If
			End If
 		End Sub

		''' <summary>
		''' Same fallback for vehicle response component overwrites (value 7).
		''' </summary>
		Private Sub TendonVehRespCompAssignsChanged()
			_VehRespCompAssignsExist = CallBackDefinitions.GetTendonVehRespCompAssignsExist.Invoke()
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.VehRespCompAssignsExist))
			If _VehRespCompAssignsExist = False AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
				ResetToDefaultAssignmentType
			End If
		End Sub

		''' <summary>
		''' Changes only the instance field and notifies the binding. SavedAssignmentType keeps its
		''' value until the next Apply.
		''' </summary>
		Private Sub ResetToDefaultAssignmentType()
			_AssignmentType = eAssignmentType.SectionProperties
			OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsTendonElementsViewModel) obj.AssignmentType))
		End Sub

#End Region

#Region " Class for ApplyCommand and OK button (self-contained enable / disable logic in same place) "

		''' <summary>
		''' CanExecute ignores its parameter and returns the flag given at construction, so a stale
		''' instance never changes its answer.
		''' </summary>
		Public Class ApplyCommandDelegate
			Inherits ViewModelBase.DelegateCommand
			Private _objectExists As Boolean
			Public Sub New(action As Action, objectExists As Boolean)
				MyBase.New(action)
				_objectExists = objectExists
			End Sub
			Public Overrides Function CanExecute(parameter As Object) As Boolean
				Return _objectExists
			End Function
		End Class

		''' <summary>
		''' Same enable rule as ApplyCommandDelegate, wrapping the OK action.
		''' </summary>
		Public Class OKCommandDelegate
			Inherits ViewModelBase.DelegateCommand
			Private _objectExists As Boolean
			Public Sub New(action As Action, objectExists As Boolean)
				MyBase.New(action)
				_objectExists = objectExists
			End Sub
			Public Overrides Function CanExecute(parameter As Object) As Boolean
				Return _objectExists
			End Function
		End Class

#End Region

#Region " AssignmentType List "

		''' <summary>
		''' Values 1 to 7 are distinct, so each name maps to its own number when passed to the
		''' display callback.
		''' </summary>
		Public Enum eAssignmentType
			<cDescription("Labels")> Labels = 1
			<cDescription("Section Properties")> SectionProperties = 2
			<cDescription("Local Axes")> LocalAxes = 3
			<cDescription("Tension/Compression Limits")> TensionCompressionLimits = 4
			<cDescription("Material Temperature Contours")> MaterialTemperatureContours = 5
			<cDescription("Material Temperature Values")> MaterialTemperatureValues = 6
			<cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites = 7
		End Enum

		''' <summary>
		''' Nested so the cDescription tags on the enum resolve to this class. MyType gives the base
		''' the owning view model type.
		''' </summary>
		Public Class cDescriptionAttribute
			Inherits cDescriptionAttributeBase
			''' <summary>
			''' Note:  This constructor is useless.  It just blocks Intellisense from prompting you
			''' to use the Description puporty intead of the parameter name (Description:=)
			''' </summary>
			Public Sub New(ByVal Description As String)
				MyBase.New(Description)
			End Sub

			Protected Overrides ReadOnly Property MyType() As System.Type
				Get
					Return GetType(DisplayMiscAssignsTendonElementsViewModel)
				End Get
			End Property

		End Class

#End Region

	End Class

End Namespace
