' A view model for a dialog that picks which miscellaneous assignment of tendon objects to
' display. The constructor restores the choice saved at the last Apply, creates the view,
' subscribes to three model events about tendon assign changes, and refreshes the matching flags.
' Each refresh reads a flag through a callback, notifies the view, and resets the choice to
' Section Properties if it needs assigns that are gone. Each view activation re-reads whether any
' tendon objects exist, and that flag gates Apply and OK. Apply validates the view, saves the
' choice to a shared field, and hands it to the tendon display callback.
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class DisplayMiscAssignsTendonObjectsViewModel : Inherits ViewModelBaseDisplay

  ''' <summary>
  ''' Attribute used on the enum below; MyType reports this view model's type to
  ''' cDescriptionAttributeBase.
  ''' </summary>
  Public Class cDescriptionAttribute
    Inherits cDescriptionAttributeBase

    Public Sub New(Description As String)
      MyBase.New(Description)
    End Sub

    Protected Overrides ReadOnly Property MyType As System.Type
      Get
        Return GetType(DisplayMiscAssignsTendonObjectsViewModel)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' Values run from 1 to 7. SectionProperties (2) is the starting saved choice and the fallback
  ''' target.
  ''' </summary>
  Public Enum eAssignmentType
    <cDescription("Labels")>
    Labels = 1

    <cDescription("Section Properties")>
    SectionProperties = 2

    <cDescription("Local Axes")>
    LocalAxes = 3

    <cDescription("Tension/Compression Limits")>
    TensionCompressionLimits = 4

    <cDescription("Material Temperature Contours")>
    MaterialTemperatureContours = 5

    <cDescription("Material Temperature Values")>
    MaterialTemperatureValues = 6

    <cDescription("Vehicle Response Component Overwrites")>
    VehicleResponseComponentOverwrites = 7
  End Enum

#Region "Constructors"
  Public Sub New()
    MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
    DoNewActions()
  End Sub

  Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
    MyBase.New(viewAction)
    DoNewActions()
  End Sub

  ''' <summary>
  ''' The saved choice is restored before the refreshes run so they can reject it. For example, a
  ''' saved TensionCompressionLimits (4) becomes SectionProperties (2) if no limit assigns remain.
  ''' </summary>
  Private Sub DoNewActions()

    'Sets the default assignment type to what it was the last time this form was called:
    _AssignmentType = SavedAssignmentType

    'Create the View:
    CreateView(ViewEnum.DisplayMiscAssignsTendonObjects, Nothing)

#Region "Events"
    AddHandler Events.TendonTensionCompressionLimitAssignsChanged, AddressOf TendonTensionCompressionLimitAssignsChanged

    AddHandler Events.TendonMaterialTemperatureAssignsChanged, AddressOf TendonMaterialTemperatureAssignsChanged

    AddHandler Events.TendonVehicleResponseComponentOverwritesAssignsChanged, AddressOf TendonVehRespCompAssignsChanged
#End Region

    ' The events only report later changes, so each flag is read once here to match the current
    ' model.
    TendonTensionCompressionLimitAssignsChanged()
    TendonMaterialTemperatureAssignsChanged()
    TendonVehRespCompAssignsChanged()

    ' With no view, nothing is hooked, and the call below is the only activation refresh.
    If View IsNot Nothing Then
      AddHandler View.Activated, AddressOf FormActivated
    End If

    ' Sets TendonObjectsExist and the command states before the first real activation.
    FormActivated(Nothing, Nothing)

  End Sub

#End Region

#Region "Properties"
  'Assignment Type:
  Private _AssignmentType As eAssignmentType
  ''' <summary>
  ''' The setter leaves SavedAssignmentType alone; only Apply, through SaveSharedData, stores the
  ''' choice for later instances.
  ''' </summary>
  Public Property AssignmentType As eAssignmentType
    Get
      Return _AssignmentType
    End Get
    Set(value As eAssignmentType)
      _AssignmentType = value
      OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
    End Set
  End Property

  ''' <summary>
  ''' Shared by every instance, so it carries the last applied choice to the next dialog created.
  ''' </summary>
  Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties

  'Tendon Objects Exist:
  Private _TendonObjectsExist As Boolean
  ''' <summary>
  ''' Updated only in FormActivated; it is the sole condition for Apply and OK.
  ''' </summary>
  Public ReadOnly Property TendonObjectsExist As Boolean
    Get
      Return _TendonObjectsExist
    End Get
  End Property

  'Tendon Tension Compression Limit Assigns Exist:
  Private _TensionCompressionLimitAssignsExist As Boolean
  Public ReadOnly Property TensionCompressionLimitAssignsExist As Boolean
    Get
      Return _TensionCompressionLimitAssignsExist
    End Get
  End Property

  'Tendon Material Temperature Assigns Exist:
  Private _MaterialTemperatureAssignsExist As Boolean
  Public ReadOnly Property MaterialTemperatureAssignsExist As Boolean
    Get
      Return _MaterialTemperatureAssignsExist
    End Get
  End Property

  'Tendon Vehicle Response Component Assigns Exist:
  Private _VehRespCompAssignsExist As Boolean
  Public ReadOnly Property VehRespCompAssignsExist As Boolean
    Get
      Return _VehRespCompAssignsExist
    End Get
  End Property

#End Region

#Region "Commands and Command Methods"
  ''' <summary>
  ''' Every Get creates a new command holding the current _TendonObjectsExist value, so the view
  ''' must re-read this property after the flag changes. FormActivated raises PropertyChanged for
  ''' that reason.
  ''' </summary>
  Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
    Get
      Return New ApplyCommandDelegate(AddressOf Apply, _TendonObjectsExist)
    End Get
  End Property

  Public ReadOnly Property OKCommand As OKCommandDelegate
    Get
      Return New OKCommandDelegate(AddressOf OK, _TendonObjectsExist)
    End Get
  End Property

#End Region

#Region "DelegateCommands"
  ''' <summary>
  ''' CanExecute ignores its parameter and returns the flag fixed at construction.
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
  ''' Same as ApplyCommandDelegate, but wraps the base OK action.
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
      Return "DisplayMiscAssignsTendonObjects"
    End Get
  End Property

  Public ReadOnly Property txtDisplayMiscellaneousAssignsTendonObjects As String
    Get
      Return GetTranslation("Display Miscellaneous Assigns - Tendon Objects")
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

#Region "Help"

  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return ZENLELIX.Core.UI.eSAP2000HelpTopic.DisplayMiscAssignmentsTendonObjects
    End Get
  End Property

  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
    Get
      Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.DisplayMiscAssignmentsTendonObjects
    End Get
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Re-queries on each activation, because the model may have changed elsewhere. Refreshing
  ''' assigns first means any reset of AssignmentType happens before the commands are re-raised.
  ''' </summary>
  Private Sub FormActivated(sender As Object, e As EventArgs)
    _TendonObjectsExist = CallBackDefinitions.GetTendonObjectsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, Boolean)(Function(obj) obj.TendonObjectsExist))

    TendonTensionCompressionLimitAssignsChanged()
    TendonMaterialTemperatureAssignsChanged()
    TendonVehRespCompAssignsChanged()

    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))

    OKCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))

  End Sub

  ''' <summary>
  ''' Validation only runs when a view exists. The callback receives SavedAssignmentType, so
  ''' SaveSharedData has to run before it.
  ''' </summary>
  Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
    If _View Is Nothing OrElse ValidateView(_View) Then
      SaveSharedData()
      CallBackDefinitions.DisplayMiscellaneousAssignsTendons.Invoke(SavedAssignmentType)
    End If
  End Sub

  Protected Overrides Sub SaveSharedData()

    SavedAssignmentType = _AssignmentType

  End Sub

  ''' <summary>
  ''' No unit-dependent values are held here, so this is empty.
  ''' </summary>
  Protected Overrides Sub UnitsWereChanged()

  End Sub

  ''' <summary>
  ''' Refreshes only the Apply command; OK is refreshed on activation.
  ''' </summary>
  Protected Overrides Sub UpdateApply()
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
  End Sub

  ''' <summary>
  ''' Reads the flag, notifies the view, and falls back only if the current choice is the one that
  ''' needs these assigns.
  ''' </summary>
  Private Sub TendonTensionCompressionLimitAssignsChanged()
    _TensionCompressionLimitAssignsExist = CallBackDefinitions.GetTendonTensionCompressionLimitAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, Boolean)(Function(obj) obj.TensionCompressionLimitAssignsExist))

    If _TensionCompressionLimitAssignsExist = False AndAlso _AssignmentType = eAssignmentType.TensionCompressionLimits Then
      ResetToDefaultAssignmentType()
    End If
  End Sub

  ''' <summary>
  ''' One flag covers both temperature choices. After a reset from Contours, the Values check no
  ''' longer matches.
  ''' </summary>
  Private Sub TendonMaterialTemperatureAssignsChanged()
    _MaterialTemperatureAssignsExist = CallBackDefinitions.GetTendonMaterialTemperatureAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, Boolean)(Function(obj) obj.MaterialTemperatureAssignsExist))

    If _MaterialTemperatureAssignsExist = False Then
      If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then
        ResetToDefaultAssignmentType()
      End If
      If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then
        ResetToDefaultAssignmentType()
      End If
    End If
  End Sub

  Private Sub TendonVehRespCompAssignsChanged()
    _VehRespCompAssignsExist = CallBackDefinitions.GetTendonVehRespCompAssignsExist.Invoke
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

    If _VehRespCompAssignsExist = False AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
      ResetToDefaultAssignmentType()
    End If
  End Sub

  ''' <summary>
  ''' Sets the field directly and raises the AssignmentType notification; the shared saved choice is
  ''' untouched until the next Apply.
  ''' </summary>
  Private Sub ResetToDefaultAssignmentType()
    _AssignmentType = eAssignmentType.SectionProperties
    OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsTendonObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
  End Sub

#End Region

End Class
End Namespace
