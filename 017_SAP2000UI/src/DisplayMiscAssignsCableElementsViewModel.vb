' Backs a dialog that picks one kind of miscellaneous cable-element assignment to display, and on
' Apply passes that choice to a display callback. The last applied choice lives in a shared field,
' so each new instance starts from it. Construction creates the view, subscribes to four
' assignment-change events and to the view's Activated event, then runs every handler once so the
' existence flags are filled in before the view uses them. Each handler re-reads one flag through
' a callback and falls back to Section Properties when the chosen type no longer has assignments.
' Apply and OK can run only while cable objects exist.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.Events

Namespace SAP2000UI
Public Class DisplayMiscAssignsCableElementsViewModel
  Inherits ViewModelBaseDisplayMiscElementAssigns


#Region " eAssignmentType Enumeration "

  ''' <summary>
  ''' Numbering starts at 1. Apply passes the selected member to the display callback, so
  ''' renumbering a member changes what that callback receives.
  ''' </summary>
  Public Enum eAssignmentType
    <cDescription("Labels")> Labels = 1
    <cDescription("Section Properties")> SectionProperties = 2
    <cDescription("Property Modifiers")> PropertyModifiers = 3
    <cDescription("Material Overwrites")> MaterialOverwrites = 4
    <cDescription("Insertion Point")> InsertionPoint = 5
    <cDescription("Output Stations")> OutputStations = 6
    <cDescription("Material Temperature Contours")> MaterialTemperatureContours = 7
    <cDescription("Material Temperature Values")> MaterialTemperatureValues = 8
    <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites = 9
  End Enum

#End Region


#Region " Initialization "

  ''' <summary>
  ''' The description attribute for this view model. It hands its text to the base attribute and
  ''' reports this view model's type through MyType.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase
    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
    Protected Overrides ReadOnly Property MyType As Type
      Get
        Return GetType(DisplayMiscAssignsCableElementsViewModel)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Shared by all instances and written only in SaveSharedData. A type that is picked but never
  ''' applied is therefore not remembered, and the next dialog reopens on the last applied type.
  ''' </summary>
  Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties

  Public Sub New()
    MyBase.New(eViewAction.NotSpecified)
    DoNewActions()
  End Sub

  Public Sub New(ByVal viewAction As eViewAction)
    MyBase.New(viewAction)
    DoNewActions()
  End Sub

  ''' <summary>
  ''' The saved type is restored before the handlers run, so they can correct it. For example, a
  ''' saved PropertyModifiers with no modifier assignments becomes SectionProperties here.
  ''' CreateView must run before the View check below.
  ''' </summary>
  Private Sub DoNewActions()

    _AssignmentType = SavedAssignmentType
    CreateView(ViewEnum.DisplayMiscAssignsCableElements, Nothing)

    'Add event handlers here 
    AddHandler Events.CablePropertyModifierAssignsChanged, AddressOf CablePropertyModifierAssignsChanged
    AddHandler Events.CableMaterialOverwriteAssignsChanged, AddressOf CableMaterialOverwriteAssignsChanged
    AddHandler Events.CableMaterialTemperatureAssignsChanged, AddressOf CableMaterialTemperatureAssignsChanged
    AddHandler Events.CableVehicleResponseComponentOverwritesAssignsChanged, AddressOf CableVehRespCompAssignsChanged

    'Call the event handlers to initialize
    CablePropertyModifierAssignsChanged()
    CableMaterialOverwriteAssignsChanged()
    CableMaterialTemperatureAssignsChanged()
    CableVehRespCompAssignsChanged()

    ' View can be Nothing after CreateView. In that case no Activated hook is attached, and the
    ' existence flags are refreshed only during this constructor.
    If Me.View IsNot Nothing Then
      AddHandler Me.View.Activated, AddressOf FormActivated
    End If

    ' Called directly with Nothing arguments, which the method does not read. It also reruns the
    ' four handlers, so each one runs twice during construction.
    FormActivated(Nothing, Nothing)

  End Sub

#End Region


#Region "Variables"

  Private _AssignmentType As eAssignmentType
  Private _CableObjectsExist As Boolean
  Private _PropertyModifierAssignsExist As Boolean
  Private _MaterialOverwriteAssignsExist As Boolean
  Private _InsertionPointAssignsExist As Boolean
  Private _MaterialTemperatureAssignsExist As Boolean
  Private _VehRespCompAssignsExist As Boolean


#End Region

#Region " Properties "

  ''' <summary>
  ''' The setter accepts any member without checking the existence flags. Only the change handlers
  ''' pull an unavailable choice back to SectionProperties.
  ''' </summary>
  Public Property AssignmentType As eAssignmentType
    Get
      Return _AssignmentType
    End Get
    Set(ByVal value As eAssignmentType)
      _AssignmentType = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.AssignmentType))
    End Set
  End Property

  ''' <summary>
  ''' Set only in FormActivated, from the callback. It is the flag that enables Apply and OK.
  ''' </summary>
  Public ReadOnly Property CableObjectsExist As Boolean
    Get
      Return _CableObjectsExist
    End Get
  End Property

  Public ReadOnly Property PropertyModifierAssignsExist As Boolean
    Get
      Return _PropertyModifierAssignsExist
    End Get
  End Property

  Public ReadOnly Property MaterialOverwriteAssignsExist As Boolean
    Get
      Return _MaterialOverwriteAssignsExist
    End Get
  End Property

  Public ReadOnly Property InsertionPointAssignsExist As Boolean
    Get
      Return _InsertionPointAssignsExist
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
  ''' Every read builds a new command that captures the current _CableObjectsExist. Its CanExecute
  ''' therefore reflects the flag at the moment of the read, which is why FormActivated raises a
  ''' change for this property after refreshing the flag.
  ''' </summary>
  Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
    Get
      Return New ApplyCommandDelegate(Sub() Apply(False), _CableObjectsExist)
    End Get
  End Property

  Public ReadOnly Property OKCommand As OKCommandDelegate
    Get
      Return New OKCommandDelegate(AddressOf OK, _CableObjectsExist)
    End Get
  End Property

  Public Overrides ReadOnly Property TranslationKey As String
    Get
      Return "DisplayMiscAssignsCableElements"
    End Get
  End Property

#End Region

#Region " Translation Strings "

  Public ReadOnly Property txtDisplayMiscellaneousAssignsCableElements As String
    Get
      Return GetTranslation("Display Miscellaneous Assigns - Cable Elements")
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

  Public ReadOnly Property txtPropertyModifiers As String
    Get
      Return GetTranslation("Property Modifiers")
    End Get
  End Property

  Public ReadOnly Property txtMaterialOverwrites As String
    Get
      Return GetTranslation("Material Overwrites")
    End Get
  End Property

  Public ReadOnly Property txtInsertionPoint As String
    Get
      Return GetTranslation("Insertion Point")
    End Get
  End Property

  Public ReadOnly Property txtOutputStations As String
    Get
      Return GetTranslation("Output Stations")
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

#Region " SAP2000HelpTopic "

  Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.DisplayMiscAssignsCableElementsDlg
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.DisplayMiscAssignsCableElementsDlg
    End Get
  End Property

#End Region


#Region " DelegateCommand Classes and Initializer Classes "

  ''' <summary>
  ''' Runs on each activation of the view and once at construction. It refreshes cable existence and
  ''' the four assignment flags, then raises notifications for both commands so bindings read new
  ''' commands carrying the updated flag.
  ''' </summary>
  Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)

    _CableObjectsExist = CallBackDefinitions.GetCableObjectsExist()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.CableObjectsExist))
    CablePropertyModifierAssignsChanged()
    CableMaterialOverwriteAssignsChanged()
    CableMaterialTemperatureAssignsChanged()
    CableVehRespCompAssignsChanged()

    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.ApplyCommand))
    OKCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.OKCommand))

  End Sub

  ''' <summary>
  ''' CanExecute ignores its parameter and returns the flag fixed at construction. A changed flag
  ''' takes effect only through a newly built command.
  ''' </summary>
  Public Class ApplyCommandDelegate
    Inherits DelegateCommand
    Private _objectExists As Boolean
    Public Sub New(ByVal action As Action, ByVal objectExists As Boolean)
      MyBase.New(action)
      _objectExists = objectExists
    End Sub
    Public Overrides Function CanExecute(parameter As Object) As Boolean
      Return _objectExists
    End Function
  End Class

  ''' <summary>
  ''' Same rule as ApplyCommandDelegate. Enabling is decided once, when the OKCommand getter builds
  ''' the instance.
  ''' </summary>
  Public Class OKCommandDelegate
    Inherits DelegateCommand
    Private _objectExists As Boolean
    Public Sub New(ByVal action As Action, ByVal objectExists As Boolean)
      MyBase.New(action)
      _objectExists = objectExists
    End Sub
    Public Overrides Function CanExecute(parameter As Object) As Boolean
      Return _objectExists
    End Function
  End Class

#End Region

  ''' <summary>
  ''' Validation is skipped when there is no view. The choice is saved before the callback, so the
  ''' callback receives the current _AssignmentType, and later instances start from it. Nothing is
  ''' saved or displayed if validation fails or OKToDisplayElementModelItem returns False.
  ''' </summary>
  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    If _View Is Nothing OrElse ValidateView(_View) Then
      If OKToDisplayElementModelItem(False) Then
        SaveSharedData()
        CallBackDefinitions.DisplayMiscellaneousAssignsCableElements(SavedAssignmentType)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Copies the instance's choice into the shared field that DoNewActions reads on the next
  ''' construction.
  ''' </summary>
  Protected Overrides Sub SaveSharedData()
    SavedAssignmentType = _AssignmentType
  End Sub

  Protected Overrides Sub UnitsWereChanged()

  End Sub

  ''' <summary>
  ''' Raises a change for ApplyCommand so bindings fetch a command whose CanExecute uses the current
  ''' _CableObjectsExist.
  ''' </summary>
  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.ApplyCommand))
  End Sub

#Region " Event Handlers "

  ''' <summary>
  ''' Refreshes the property-modifier flag. If those assignments are gone while PropertyModifiers is
  ''' selected, the selection falls back to the default type.
  ''' </summary>
  Private Sub CablePropertyModifierAssignsChanged()
    _PropertyModifierAssignsExist = CallBackDefinitions.GetCablePropertyModifierAssignsExist()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.PropertyModifierAssignsExist))
    If Not _PropertyModifierAssignsExist AndAlso _AssignmentType = eAssignmentType.PropertyModifiers Then ResetToDefaultAssignmentType()
  End Sub

  ''' <summary>
  ''' Same pattern for material overwrites: the flag comes from the callback, and a
  ''' MaterialOverwrites selection is reset when the flag is False.
  ''' </summary>
  Private Sub CableMaterialOverwriteAssignsChanged()
    _MaterialOverwriteAssignsExist = CallBackDefinitions.GetCableMaterialOverwriteAssignsExist()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.MaterialOverwriteAssignsExist))
    If Not _MaterialOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.MaterialOverwrites Then ResetToDefaultAssignmentType()
  End Sub

  Private Sub CableMaterialTemperatureAssignsChanged()
    _MaterialTemperatureAssignsExist = CallBackDefinitions.GetCableMaterialTemperatureAssignsExist()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.MaterialTemperatureAssignsExist))
    ' Both temperature types depend on this one flag. With Contours or Values selected and no
    ' temperature assignments, the selection becomes SectionProperties. Otherwise it stays as it
    ' is.
    If Not _MaterialTemperatureAssignsExist Then
      If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then ResetToDefaultAssignmentType()
      If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then ResetToDefaultAssignmentType()
    End If
  End Sub

  ''' <summary>
  ''' Same pattern for vehicle response component overwrites. Only that member is reset when its
  ''' flag is False.
  ''' </summary>
  Private Sub CableVehRespCompAssignsChanged()
    _VehRespCompAssignsExist = CallBackDefinitions.GetCableVehRespCompAssignsExist()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.VehRespCompAssignsExist))
    If Not _VehRespCompAssignsExist AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then ResetToDefaultAssignmentType()
  End Sub

  ''' <summary>
  ''' Writes the field directly and raises the AssignmentType notification so the view follows.
  ''' SavedAssignmentType is left alone until the next Apply.
  ''' </summary>
  Private Sub ResetToDefaultAssignmentType()
    _AssignmentType = eAssignmentType.SectionProperties
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As DisplayMiscAssignsCableElementsViewModel) obj.AssignmentType))
  End Sub

#End Region

End Class
End Namespace
