' Backs a dialog that picks which miscellaneous cable-object assignment to display and sends that
' choice to a display callback. Construction restores the last applied choice from a shared field,
' creates the view, subscribes to five assignment-change events and queries each existence flag
' once. Window activation re-reads whether any cable objects exist and refreshes those flags and
' the Apply/OK commands. When a handler finds that the selected kind has no assignments, it drops
' the selection back to SectionProperties. Apply copies the selection into the shared field and
' then passes that shared field to the callback, so the choice carries over to the next dialog
' instance.
Imports ZENLELIX.ZenvoTia
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZENLELIX_Utility
Imports ZENLELIX.ZENLELIX_Common

Namespace SAP2000UI
Public Class DisplayMiscAssignsCableObjectsViewModel
    Inherits ViewModelBaseDisplay

#Region " Fields / Properties / Commands "
#Region " Fields / Properties "

    ''' <summary>
    ''' Current selection seen by the view; starts from SavedAssignmentType and is copied back only
    ''' by SaveSharedData.
    ''' </summary>
    Private _AssignmentType As eAssignmentType

    ''' <summary>
    ''' Shared by every instance, so each new dialog opens on the last applied choice; before any
    ''' Apply it is SectionProperties.
    ''' </summary>
    Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties

    ''' <summary>
    ''' Set only by CablePropertyModifierAssignsChanged, which also raises the change notification
    ''' for the read-only property below.
    ''' </summary>
    Private _PropertyModifierAssignsExist As Boolean

    Public ReadOnly Property PropertyModifierAssignsExist As Boolean
        Get
            Return _PropertyModifierAssignsExist
        End Get
    End Property

    Private _MaterialOverwriteAssignsExist As Boolean

    Public ReadOnly Property MaterialOverwriteAssignsExist As Boolean
        Get
            Return _MaterialOverwriteAssignsExist
        End Get
    End Property

    Private _InsertionPointAssignsExist As Boolean

    Public ReadOnly Property InsertionPointAssignsExist As Boolean
        Get
            Return _InsertionPointAssignsExist
        End Get
    End Property

    Private _LineMassAssignsExist As Boolean

    Public ReadOnly Property LineMassAssignsExist As Boolean
        Get
            Return _LineMassAssignsExist
        End Get
    End Property

    Private _MaterialTemperatureAssignsExist As Boolean

    Public ReadOnly Property MaterialTemperatureAssignsExist As Boolean
        Get
            Return _MaterialTemperatureAssignsExist
        End Get
    End Property

    Private _VehRespCompAssignsExist As Boolean

    Public ReadOnly Property VehRespCompAssignsExist As Boolean
        Get
            Return _VehRespCompAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Set only in FormActivated; it is also the value handed to both command delegates, which
    ''' fixes what their CanExecute returns.
    ''' </summary>
    Private _CableObjectsExist As Boolean
    Public ReadOnly Property CableObjectsExist As Boolean
        Get
            Return _CableObjectsExist
        End Get
    End Property

#End Region

#Region " Commands "

    ''' <summary>
    ''' A new delegate is built on every read and captures _CableObjectsExist as it is at that
    ''' moment. Example: the flag goes from False to True, and the next read returns a command whose
    ''' CanExecute is True; older instances keep returning False.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Apply(), _CableObjectsExist)
        End Get
    End Property

    ''' <summary>
    ''' Built per read like ApplyCommand, with the inherited OK method as its action.
    ''' </summary>
    Public ReadOnly Property OKCommand As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf OK, _CableObjectsExist)
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' Passes eViewAction.NotSpecified to the base; both constructors then share DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private Sub DoNewActions()

        ' Restored before the handlers run, because they compare _AssignmentType and may reset it.
        _AssignmentType = SavedAssignmentType

        CreateView(ViewEnum.DisplayMiscAssignsCableObjects, Nothing)

        ' These subscriptions must match RemoveEventHandlers one for one, so that the handlers
        ' stop being called once the window closes.
        AddHandler Events.CablePropertyModifierAssignsChanged, AddressOf CablePropertyModifierAssignsChanged
        AddHandler Events.CableMaterialOverwriteAssignsChanged, AddressOf CableMaterialOverwriteAssignsChanged
        AddHandler Events.CableLineMassAssignsChanged, AddressOf CableLineMassAssignsChanged
        AddHandler Events.CableMaterialTemperatureAssignsChanged, AddressOf CableMaterialTemperatureAssignsChanged
        AddHandler Events.CableVehicleResponseComponentOverwritesAssignsChanged, AddressOf CableVehRespCompAssignsChanged

        ' Initial sync: each handler queries its callback once, so the flags are correct before
        ' any event fires.
        CablePropertyModifierAssignsChanged()
        CableMaterialOverwriteAssignsChanged()
        CableLineMassAssignsChanged()
        CableMaterialTemperatureAssignsChanged()
        CableVehRespCompAssignsChanged()

        ' Activated is hooked only when CreateView produced a view; either way FormActivated runs
        ' once below.
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        ' Called directly with Nothing arguments, which FormActivated never reads, to load the
        ' cable-object flag and command state at construction.
        FormActivated(Nothing, Nothing)

    End Sub

#Region " Properties / Commands "

    Public Property AssignmentType As eAssignmentType
        Get
            Return _AssignmentType
        End Get
        Set(value As eAssignmentType)
            ' Does not touch SavedAssignmentType; the selection becomes shared only when Apply
            ' calls SaveSharedData.
            _AssignmentType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
        End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayMiscAssignsCableObjects"
        End Get
    End Property

    Public ReadOnly Property txtDisplayMiscellaneousAssignsCableObjects As String
        Get
            ' Each txt property passes its English text to GetTranslation on every read; nothing
            ' is cached here.
            Return GetTranslation("Display Miscellaneous Assigns - Cable Objects")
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

    Public ReadOnly Property txtLineMasses As String
        Get
            Return GetTranslation("Line Masses")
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

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayMiscellaneousAssignmentsCableElements
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayAssignsCableElementsDialogBox
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Runs at construction and on each activation, so changes made while the dialog was inactive
    ''' appear when it returns. The cable-object flag is stored first because the command getters
    ''' below read it when they build their delegates.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
        Dim objectsExist As Boolean = CallBackDefinitions.GetCableObjectsExist.Invoke()
        _CableObjectsExist = objectsExist
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.CableObjectsExist))
        CablePropertyModifierAssignsChanged()
        CableMaterialOverwriteAssignsChanged()
        CableLineMassAssignsChanged()
        CableMaterialTemperatureAssignsChanged()
        CableVehRespCompAssignsChanged()
        ' RaiseCanExecuteChanged goes to a fresh instance from the getter rather than to one a
        ' binding holds; the PropertyChanged that follows is what makes the view fetch the new
        ' command.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
    End Sub

    ''' <summary>
    ''' Mirrors the AddHandler list in DoNewActions; ViewBase calls it when the window closes.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        ' Base handlers are removed first; the five removals below mirror DoNewActions exactly.
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.CablePropertyModifierAssignsChanged, AddressOf CablePropertyModifierAssignsChanged
        RemoveHandler Events.CableMaterialOverwriteAssignsChanged, AddressOf CableMaterialOverwriteAssignsChanged
        RemoveHandler Events.CableLineMassAssignsChanged, AddressOf CableLineMassAssignsChanged
        RemoveHandler Events.CableMaterialTemperatureAssignsChanged, AddressOf CableMaterialTemperatureAssignsChanged
        RemoveHandler Events.CableVehicleResponseComponentOverwritesAssignsChanged, AddressOf CableVehRespCompAssignsChanged
    End Sub

    ''' <summary>
    ''' fromOK is not used here. With no view, validation is skipped and the display still runs;
    ''' with a view, ValidateView must pass. SaveSharedData must come first because the callback
    ''' receives SavedAssignmentType, not _AssignmentType.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            CallBackDefinitions.DisplayMiscellaneousAssignsCables.Invoke(SavedAssignmentType)
        End If

    End Sub

    Protected Overrides Sub SaveSharedData()
        ' The only place instance state is copied into the shared field.
        SavedAssignmentType = _AssignmentType
    End Sub

    Protected Overrides Sub UnitsWereChanged()
        '' No units on form
    End Sub

    ''' <summary>
    ''' Refreshes only ApplyCommand; OKCommand is refreshed in FormActivated.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

#Region " Event Handlers "

    Private Sub CablePropertyModifierAssignsChanged()

        _PropertyModifierAssignsExist = CallBackDefinitions.GetCablePropertyModifierAssignsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.PropertyModifierAssignsExist))

        ' Example: the selection is PropertyModifiers and the callback returns False, so the
        ' selection becomes SectionProperties and the AssignmentType change is announced. If the
        ' flag is True or another kind is selected, the selection is kept.
        If Not _PropertyModifierAssignsExist AndAlso _AssignmentType = eAssignmentType.PropertyModifiers Then
            ResetToDefaultAssignmentType()
        End If

    End Sub

    Private Sub CableMaterialOverwriteAssignsChanged()

        _MaterialOverwriteAssignsExist = CallBackDefinitions.GetCableMaterialOverwriteAssignsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.MaterialOverwriteAssignsExist))

        If Not _MaterialOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.MaterialOverwrites Then
            ResetToDefaultAssignmentType()
        End If

    End Sub

    Private Sub CableLineMassAssignsChanged()

        _LineMassAssignsExist = CallBackDefinitions.GetCableLineMassAssignsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.LineMassAssignsExist))

        If Not _LineMassAssignsExist AndAlso _AssignmentType = eAssignmentType.LineMasses Then
            ResetToDefaultAssignmentType()
        End If

    End Sub

    Private Sub CableMaterialTemperatureAssignsChanged()

        _MaterialTemperatureAssignsExist = CallBackDefinitions.GetCableMaterialTemperatureAssignsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.MaterialTemperatureAssignsExist))

        ' Both temperature kinds depend on this one flag, so either selection is reset when it is
        ' False. After a reset in the first check, the second check sees SectionProperties and
        ' does nothing.
        If Not _MaterialTemperatureAssignsExist Then
            If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then
                ResetToDefaultAssignmentType()
            End If
            If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then
                ResetToDefaultAssignmentType()
            End If
        End If

    End Sub

    Private Sub CableVehRespCompAssignsChanged()

        _VehRespCompAssignsExist = CallBackDefinitions.GetCableVehRespCompAssignsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

        If Not _VehRespCompAssignsExist AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
            ResetToDefaultAssignmentType()
        End If

    End Sub

    ''' <summary>
    ''' Changes only the instance field and announces AssignmentType; SavedAssignmentType keeps its
    ''' old value until the next Apply.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        _AssignmentType = eAssignmentType.SectionProperties
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsCableObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
    End Sub

#End Region

    ''' <summary>
    ''' CanExecute ignores its parameter and returns the flag captured at construction, so it never
    ''' changes during an instance's life.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Private _objectExists As Boolean

        Public Sub New(action As System.Action, objectExists As Boolean)
            MyBase.New(action)
            _objectExists = objectExists
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _objectExists
        End Function

    End Class

    ''' <summary>
    ''' Same rule as ApplyCommandDelegate: CanExecute returns the flag captured at construction.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits DelegateCommand

        Private _objectExists As Boolean

        Public Sub New(action As System.Action, objectExists As Boolean)
            MyBase.New(action)
            _objectExists = objectExists
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _objectExists
        End Function

    End Class

    ''' <summary>
    ''' Values start at 1, and each cDescription text matches the string that the matching txt
    ''' property passes to GetTranslation. The default, SectionProperties, is 2.
    ''' </summary>
    Public Enum eAssignmentType
        <cDescription("Labels")> Labels = 1
        <cDescription("Section Properties")> SectionProperties = 2
        <cDescription("Property Modifiers")> PropertyModifiers = 3
        <cDescription("Material Overwrites")> MaterialOverwrites = 4
        <cDescription("Insertion Point")> InsertionPoint = 5
        <cDescription("Output Stations")> OutputStations = 6
        <cDescription("Line Masses")> LineMasses = 7
        <cDescription("Material Temperature Contours")> MaterialTemperatureContours = 8
        <cDescription("Material Temperature Values")> MaterialTemperatureValues = 9
        <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites = 10
    End Enum

    ''' <summary>
    ''' Passes the description text unchanged to cDescriptionAttributeBase and overrides MyType with
    ''' the enclosing view model's type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayMiscAssignsCableObjectsViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
