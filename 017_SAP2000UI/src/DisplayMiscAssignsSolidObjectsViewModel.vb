' A view model for a dialog that picks which miscellaneous assignment of solid objects to display.
' It starts from the choice saved at the last Apply. It then creates its view and subscribes to
' model events that report changes to solid assigns. Each refresh pulls a yes/no flag through a
' callback, raises PropertyChanged, and falls back to Section Properties if the current choice
' needs assigns that are now absent. Each view activation re-reads whether any solid objects
' exist, and that flag alone enables Apply and OK. Apply validates the view, stores the choice in
' a shared field, then passes it to the display callback.
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class DisplayMiscAssignsSolidObjectsViewModel : Inherits ViewModelBaseDisplay

  ''' <summary>
  ''' Attribute used on the enum below; its MyType override reports this view model's type to
  ''' cDescriptionAttributeBase.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(DisplayMiscAssignsSolidObjectsViewModel)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Values run from 1 to 10. SectionProperties (2) is both the starting value of the shared saved
  ''' choice and the value every fallback in this class resets to.
  ''' </summary>
  Public Enum eAssignmentType
    <cDescription("Labels")>
    Labels = 1

    <cDescription("Section Properties")>
    SectionProperties = 2

    <cDescription("Local Axes")>
    LocalAxes = 3

    <cDescription("Surface Springs")>
    SurfaceSprings = 4

    <cDescription("Automatic Solid Object Meshing")>
    AutomaticSolidObjectMeshing = 5

    <cDescription("Automatic Solid Edge Constraint")>
    AutomaticSolidEdgeConstraint = 6

    <cDescription("Material Temperature Contours")>
    MaterialTemperatureContours = 7

    <cDescription("Material Temperature Values")>
    MaterialTemperatureValues = 8

    <cDescription("Vehicle Response Component Overwrites")>
    VehicleResponseComponentOverwrites = 9

    <cDescription("Show Color-Coded Faces")>
    ShowColorCodedFaces = 10
  End Enum

#Region "Constructors"
  ''' <summary>
  ''' Both constructors pass a view action to the base and then run the same setup in DoNewActions.
  ''' </summary>
  Public Sub New()
    MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
    DoNewActions()
  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
    MyBase.New(viewAction)
    DoNewActions()
  End Sub

  ''' <summary>
  ''' Order matters: the saved choice is restored before the refresh calls below, so they can reject
  ''' it. For example, if the last Apply chose SurfaceSprings (4) and the springs were since
  ''' removed, SolidSurfaceSpringAssignsChanged resets it to SectionProperties (2).
  ''' </summary>
  Private Sub DoNewActions()

    'Sets the default assignment type to what it was the last time this form was called:
    _AssignmentType = SavedAssignmentType

    'Create the View:
    CreateView(ViewEnum.DisplayMiscAssignsSolidObjects, Nothing)

#Region "Events"
    AddHandler Events.SolidSurfaceSpringAssignsChanged, AddressOf SolidSurfaceSpringAssignsChanged

    AddHandler Events.SolidMaterialTemperatureAssignsChanged, AddressOf SolidMaterialTemperatureAssignsChanged

    AddHandler Events.SolidAutomaticAreaEdgeConstraintAssignsChanged, AddressOf SolidAutomaticEdgeConstraintAssignsChanged

    AddHandler Events.SolidVehicleResponseComponentOverwritesAssignsChanged, AddressOf SolidVehRespCompAssignsChanged
#End Region

    ' The events only report later changes, so each flag is read once now to match the model as it
    ' stands when the dialog opens.
    SolidSurfaceSpringAssignsChanged()
    SolidMaterialTemperatureAssignsChanged()
    SolidAutomaticEdgeConstraintAssignsChanged()
    SolidVehRespCompAssignsChanged()

    ' With no view there is no Activated event to hook, so the direct call below is the only
    ' activation refresh.
    If View IsNot Nothing Then
      AddHandler View.Activated, AddressOf FormActivated
    End If

    ' Runs the activation logic once up front so SolidObjectsExist and the command states are set
    ' before the view is first shown; the handler does not use sender or e.
    FormActivated(Nothing, Nothing)

  End Sub

#End Region

#Region "Properties"
  'Assignment Type:
  Private _AssignmentType As eAssignmentType
  ''' <summary>
  ''' The setter only updates this instance; SavedAssignmentType changes only through SaveSharedData
  ''' during Apply, so a selection that is never applied is not remembered.
  ''' </summary>
  Public Property AssignmentType As eAssignmentType
    Get
      Return _AssignmentType
    End Get
    Set(value As eAssignmentType)
      _AssignmentType = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
    End Set
  End Property

  ''' <summary>
  ''' Shared by every instance, so the last applied choice carries over to the next time the dialog
  ''' is created.
  ''' </summary>
  Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties

  'Solid Objects Exist:
  Private _SolidObjectsExist As Boolean
  ''' <summary>
  ''' Set only in FormActivated, from a callback; it decides whether Apply and OK can run.
  ''' </summary>
  Public ReadOnly Property SolidObjectsExist As Boolean
    Get
      Return _SolidObjectsExist
    End Get
  End Property

  'Surface Spring Assigns Exist:
  Private _SurfaceSpringAssignsExist As Boolean
  ''' <summary>
  ''' This flag and the three below are read-only to the view and are set only by their matching
  ''' ...AssignsChanged methods.
  ''' </summary>
  Public ReadOnly Property SurfaceSpringAssignsExist As Boolean
    Get
      Return _SurfaceSpringAssignsExist
    End Get
  End Property

  'Material Temperature Assigns Exist:
  Private _MaterialTemperatureAssignsExist As Boolean
  Public ReadOnly Property MaterialTemperatureAssignsExist As Boolean
    Get
      Return _MaterialTemperatureAssignsExist
    End Get
  End Property

  'Automatic Solid Edge Constraint Assigns Exist:
  Private _AutomaticSolidEdgeConstraintAssignsExist As Boolean
  Public ReadOnly Property AutomaticSolidEdgeConstraintAssignsExist As Boolean
    Get
      Return _AutomaticSolidEdgeConstraintAssignsExist
    End Get
  End Property

  'Vehicle Response Component Assigns Exist:
  Private _VehRespCompAssignsExist As Boolean
  Public ReadOnly Property VehRespCompAssignsExist As Boolean
    Get
      Return _VehRespCompAssignsExist
    End Get
  End Property

#End Region

#Region "Commands and Command Methods"
  ''' <summary>
  ''' Each Get builds a new command that holds the value of _SolidObjectsExist at that moment. A
  ''' stored command never sees later changes, which is why FormActivated raises PropertyChanged for
  ''' this property so bindings fetch a fresh one.
  ''' </summary>
  Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
    Get
      Return New ApplyCommandDelegate(AddressOf Apply, _SolidObjectsExist)
    End Get
  End Property

  Public ReadOnly Property OKCommand As OKCommandDelegate
    Get
      Return New OKCommandDelegate(AddressOf OK, _SolidObjectsExist)
    End Get
  End Property

#End Region

#Region "DelegateCommands"
  ''' <summary>
  ''' CanExecute ignores its parameter and returns the flag captured at construction.
  ''' </summary>
  Public Class ApplyCommandDelegate
    Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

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
  ''' Works the same way as ApplyCommandDelegate, but wraps the base OK action.
  ''' </summary>
  Public Class OKCommandDelegate
    Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand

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

#Region "Translated Literals"

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "DisplayMiscAssignsSolidObjects"
    End Get
  End Property

  ''' <summary>
  ''' Each txt property passes fixed English text to GetTranslation; the texts match the enum
  ''' descriptions above.
  ''' </summary>
  Public ReadOnly Property txtDisplayMiscellaneousAssignsSolidObjects As String
    Get
      Return GetTranslation("Display Miscellaneous Assigns - Solid Objects")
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

  Public ReadOnly Property txtSurfaceSprings As String
    Get
      Return GetTranslation("Surface Springs")
    End Get
  End Property

  Public ReadOnly Property txtAutomaticSolidObjectMeshing As String
    Get
      Return GetTranslation("Automatic Solid Object Meshing")
    End Get
  End Property

  Public ReadOnly Property txtAutomaticSolidEdgeConstraint As String
    Get
      Return GetTranslation("Automatic Solid Edge Constraint")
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

  Public ReadOnly Property txtShowColorCodedFaces As String
    Get
      Return GetTranslation("Show Color-Coded Faces")
    End Get
  End Property

#End Region

#Region "Help"

  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return ZENLELIX.Core.UI.eSAP2000HelpTopic.DisplayMiscAssignmentsSolidObjects
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.DisplayMiscAssignmentsSolidObjects
    End Get
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Re-queries the model on every activation, since objects or assigns may have changed while
  ''' another window had focus. The assign refreshes run before the command notifications, so any
  ''' fallback of AssignmentType has already happened when the commands are rebuilt.
  ''' </summary>
  Private Sub FormActivated(sender As Object, e As EventArgs)
    _SolidObjectsExist = CallBackDefinitions.GetSolidObjectsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.SolidObjectsExist))

    SolidSurfaceSpringAssignsChanged()
    SolidMaterialTemperatureAssignsChanged()
    SolidAutomaticEdgeConstraintAssignsChanged()
    SolidVehRespCompAssignsChanged()

    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))

    OKCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))

  End Sub

  ''' <summary>
  ''' When no view exists, validation is skipped and the apply goes ahead. SaveSharedData must run
  ''' first, because the callback is given SavedAssignmentType, not _AssignmentType. The fromOK
  ''' argument is not used here.
  ''' </summary>
  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    If _View Is Nothing OrElse ValidateView(_View) Then
      SaveSharedData()
      CallBackDefinitions.DisplayMiscellaneousAssignsSolids.Invoke(SavedAssignmentType)
    End If
  End Sub

  Protected Overrides Sub SaveSharedData()

    SavedAssignmentType = _AssignmentType

  End Sub

  ''' <summary>
  ''' No value in this dialog depends on units, so a unit change needs no action.
  ''' </summary>
  Protected Overrides Sub UnitsWereChanged()

  End Sub

  ''' <summary>
  ''' Only the Apply command is refreshed here; OK is refreshed in FormActivated.
  ''' </summary>
  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
  End Sub

  ''' <summary>
  ''' Pattern shared by the four refresh methods: read the flag, notify the view, then fall back if
  ''' the current choice needs the missing assigns.
  ''' </summary>
  Private Sub SolidSurfaceSpringAssignsChanged()
    _SurfaceSpringAssignsExist = CallBackDefinitions.GetSolidSurfaceSpringAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.SurfaceSpringAssignsExist))

    If _SurfaceSpringAssignsExist = False AndAlso _AssignmentType = eAssignmentType.SurfaceSprings Then
      ResetToDefaultAssignmentType()
    End If
  End Sub

  ''' <summary>
  ''' Both temperature choices depend on the same flag. Once the first check resets the choice to
  ''' SectionProperties, the second check cannot match.
  ''' </summary>
  Private Sub SolidMaterialTemperatureAssignsChanged()
    _MaterialTemperatureAssignsExist = CallBackDefinitions.GetSolidMaterialTemperatureAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.MaterialTemperatureAssignsExist))

    If _MaterialTemperatureAssignsExist = False Then
      If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then
        ResetToDefaultAssignmentType()
      End If
      If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then
        ResetToDefaultAssignmentType()
      End If
    End If
  End Sub

  Private Sub SolidAutomaticEdgeConstraintAssignsChanged()
    _AutomaticSolidEdgeConstraintAssignsExist = CallBackDefinitions.GetSolidAutomaticEdgeConstraintAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.AutomaticSolidEdgeConstraintAssignsExist))

    If _AutomaticSolidEdgeConstraintAssignsExist = False AndAlso _AssignmentType = eAssignmentType.AutomaticSolidEdgeConstraint Then
      ResetToDefaultAssignmentType()
    End If
  End Sub

  Private Sub SolidVehRespCompAssignsChanged()
    _VehRespCompAssignsExist = CallBackDefinitions.GetSolidVehRespCompAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

    If _VehRespCompAssignsExist = False AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
      ResetToDefaultAssignmentType()
    End If
  End Sub

  ''' <summary>
  ''' Writes the field directly and raises the same notification as the AssignmentType setter.
  ''' SavedAssignmentType stays unchanged until the next Apply.
  ''' </summary>
  Private Sub ResetToDefaultAssignmentType()
    _AssignmentType = eAssignmentType.SectionProperties
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsSolidObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
  End Sub

#End Region

End Class
End Namespace
