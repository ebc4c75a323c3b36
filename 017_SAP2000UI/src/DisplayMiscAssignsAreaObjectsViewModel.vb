' Backs a dialog where the user picks which kind of area-object miscellaneous assignment to
' display, and sends the applied choice to a display callback. On construction it restores the
' last applied choice from a shared field, builds the view and subscribes to the model's
' assignment-change events. Each handler asks a callback whether assigns of its kind exist,
' publishes that flag, and moves the selection back to SectionProperties if its kind is selected
' but no longer exists. Activating the form repeats every check and re-reads whether any area
' objects exist, which decides whether the Apply and OK commands are enabled. Apply stores the
' selection in the shared field before invoking the display callback, so the next instance opens
' on the last applied choice.
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports System.ComponentModel
Imports ZENLELIX.CoreInteropServices

Namespace SAP2000UI
''' <summary>
''' Derives from ViewModelBaseDisplay and fills in its Apply, SaveSharedData, UnitsWereChanged and
''' UpdateApply hooks; the view is created and events are wired in DoNewActions, which both
''' constructors call.
''' </summary>
Public Class DisplayMiscAssignsAreaObjectsViewModel
    Inherits ViewModelBaseDisplay

#Region "Type Declarations"
    ''' <summary>
    ''' Numbering starts at 1 and each later member is one higher, so SectionProperties is 2 and
    ''' RebarRatioForCreep is 16. The value is passed as is to DisplayMiscellaneousAssignsAreas, so
    ''' inserting or reordering members changes what that callback receives. Labels,
    ''' SectionProperties, LocalAxes and AutomaticAreaObjectMeshing have no existence flag, so no
    ''' handler below ever resets them.
    ''' </summary>
    Public Enum eAssignmentType
        <cDescription("Labels")> Labels = 1
        <cDescription("Section Properties")> SectionProperties
        <cDescription("Stiffness Modifiers")> StiffnessModifiers
        <cDescription("Material Overwrites")> MaterialOverwrites
        <cDescription("Local Axes")> LocalAxes
        <cDescription("Area Springs")> AreaSprings
        <cDescription("Area Masses")> AreaMasses
        <cDescription("Automatic Area Object Meshing")> AutomaticAreaObjectMeshing
        <cDescription("Automatic Area Edge Constraints")> AutomaticAreaEdgeConstraint
        <cDescription("Area Edge Releases")> AreaEdgeRelease
        <cDescription("Thickness Overwrites")> ThicknessOverwrites
        <cDescription("Joint Offset Overwrites")> JointOffsetOverwrites
        <cDescription("Material Temperature Contours")> MaterialTemperatureContours
        <cDescription("Material Temperature Values")> MaterialTemperatureValues
        <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites
        <cDescription("Rebar Ratio For Creep")> RebarRatioForCreep
    End Enum

    ''' <summary>
    ''' Attribute carrying the display text of an enum member; it forwards the text to the base
    ''' attribute unchanged.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        ''' <summary>
        ''' Reports this view model's type to the base attribute class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(DisplayMiscAssignsAreaObjectsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Command whose enabled state is fixed when it is built: CanExecute returns the flag captured
    ''' by the constructor and ignores its parameter. To change the state, a new instance must be
    ''' built.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand
        Private _objectExists As Boolean

        Public Sub New(ByVal action As Action, ByVal objectExists As Boolean)
            MyBase.New(action)
            _objectExists = objectExists
        End Sub
        ''' <summary>
        ''' Returns the captured flag. Because it is never updated, RaiseCanExecuteChanged on an old
        ''' instance still reports the old value.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _objectExists
        End Function
    End Class
    ''' <summary>
    ''' Same fixed-flag behaviour as ApplyCommandDelegate, used for the OK button.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits DelegateCommand
        Private _objectExists As Boolean

        Public Sub New(ByVal action As Action, ByVal objectExists As Boolean)
            MyBase.New(action)
            _objectExists = objectExists
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _objectExists
        End Function
    End Class
#End Region

#Region "Class Variables"
    ''' <summary>
    ''' Current selection on the form. It is written only by the property setter, the reset helper
    ''' and DoNewActions, and is copied to SavedAssignmentType only when Apply runs.
    ''' </summary>
    Private _AssignmentType As eAssignmentType
    ''' <summary>
    ''' Shared by every instance, so a new dialog opens on the last applied choice. Before any Apply
    ''' it is SectionProperties.
    ''' </summary>
    Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties
    ''' <summary>
    ''' Existence flags, one per event handler below. Each is overwritten from its callback whenever
    ''' its handler runs and is exposed read-only for binding.
    ''' </summary>
    Private _StiffnessModifierAssignsExist As Boolean
    Private _MaterialOverwriteAssignsExist As Boolean
    Private _AreaSpringAssignsExist As Boolean
    Private _AreaMassAssignsExist As Boolean
    Private _MaterialTemperatureAssignsExist As Boolean
    Private _AutomaticAreaEdgeConstraintAssignsExist As Boolean
    Private _AreaEdgeReleaseAssignsExist As Boolean
    Private _ThicknessOverwriteAssignsExist As Boolean
    Private _JointOffsetOverwriteAssignsExist As Boolean
    Private _EdgeReleaseAssignsExist As Boolean
    Private _VehRespCompAssignsExist As Boolean
    Private _RebarRatioForCreepAssignsExist As Boolean
    ''' <summary>
    ''' Set only in FormActivated. Its value when a command property is read becomes that command's
    ''' CanExecute result.
    ''' </summary>
    Private _AreaObjectsExist As Boolean
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Uses eViewAction.NotSet when the caller supplies no view action. Otherwise it matches the
    ''' other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSet)
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters: the selection is restored before the view is created, handlers are attached
    ''' before the initial refresh, and FormActivated runs last so that the command states reflect
    ''' the area-object flag.
    ''' </summary>
    Private Sub DoNewActions()
        ' Restores the last applied choice. This must come before the handler calls below, which
        ' compare against _AssignmentType and may reset it if the restored kind no longer has
        ' assigns.
        _AssignmentType = SavedAssignmentType
        'Create the view
        CreateView(ViewEnum.DisplayMiscAssignsAreaObjects, Nothing)
        'Add Event Handlers
        AddHandler Events.AreaStiffnessModifierAssignsChanged, AddressOf AreaStiffnessModifierAssignsChanged
        AddHandler Events.AreaMaterialOverwriteAssignsChanged, AddressOf AreaMaterialOverwriteAssignsChanged
        AddHandler Events.AreaSpringAssignsChanged, AddressOf AreaSpringAssignsChanged
        AddHandler Events.AreaMassAssignsChanged, AddressOf AreaMassAssignsChanged
        AddHandler Events.AreaMaterialTemperatureAssignsChanged, AddressOf AreaMaterialTemperatureAssignsChanged
        AddHandler Events.AreaAutomaticAreaEdgeConstraintAssignsChanged, AddressOf AreaAutomaticAreaEdgeConstraintAssignsChanged
        AddHandler Events.AreaEdgeReleaseAssignsChanged, AddressOf AreaEdgeReleaseAssignsChanged
        AddHandler Events.AreaThicknessOverwriteAssignsChanged, AddressOf AreaThicknessOverwriteAssignsChanged
        AddHandler Events.AreaJointOffsetOverwriteAssignsChanged, AddressOf AreaJointOffsetOverwriteAssignsChanged

        ' The event and handler names differ here. RemoveEventHandlers must remove this same
        ' pairing.
        AddHandler Events.AreaVehicleResponseComponentOverwritesAssignsChanged, AddressOf AreaVehRespCompAssignsChanged
        AddHandler Events.AreaRebarRatioForCreepAssignsChanged, AddressOf AreaRebarRatioForCreepAssignsChanged

        'Initialize Form Elements
        AreaStiffnessModifierAssignsChanged()
        AreaMaterialOverwriteAssignsChanged()
        AreaSpringAssignsChanged()
        AreaMassAssignsChanged()
        AreaMaterialTemperatureAssignsChanged()
        AreaAutomaticAreaEdgeConstraintAssignsChanged()
        AreaEdgeReleaseAssignsChanged()
        AreaThicknessOverwriteAssignsChanged()
        AreaJointOffsetOverwriteAssignsChanged()
        AreaVehRespCompAssignsChanged()
        AreaRebarRatioForCreepAssignsChanged()
        ' CreateView may leave View as Nothing, in which case no Activated handler is attached and
        ' only the explicit call below refreshes the form.
        If View IsNot Nothing Then AddHandler View.Activated, AddressOf FormActivated
        ' Runs the activation refresh once now, so the area-object flag and the command states are
        ' correct before the form is first activated.
        FormActivated(Nothing, Nothing)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter does not check the matching existence flag. A choice with no assigns stays
    ''' selected until that kind's handler runs again and resets it.
    ''' </summary>
    Public Property AssignmentType() As eAssignmentType
        Get
            Return _AssignmentType
        End Get
        Set(ByVal value As eAssignmentType)
            _AssignmentType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, eAssignmentType)(Function(Obj) Obj.AssignmentType))
        End Set
    End Property
    ''' <summary>
    ''' Read-only for binding. It changes only when the form is activated.
    ''' </summary>
    Public ReadOnly Property AreaObjectsExist As Boolean
        Get
            Return _AreaObjectsExist
        End Get
    End Property
    ''' <summary>
    ''' Like the other flags below, it is raised through OnPropertyChanged by its handler each time
    ''' it is re-read, even when the value is unchanged.
    ''' </summary>
    Public ReadOnly Property StiffnessModifierAssignsExist() As Boolean
        Get
            Return _StiffnessModifierAssignsExist
        End Get
    End Property
    Public ReadOnly Property MaterialOverwriteAssignsExist() As Boolean
        Get
            Return _MaterialOverwriteAssignsExist
        End Get
    End Property
    Public ReadOnly Property AreaSpringAssignsExist() As Boolean
        Get
            Return _AreaSpringAssignsExist
        End Get
    End Property
    Public ReadOnly Property AreaMassAssignsExist() As Boolean
        Get
            Return _AreaMassAssignsExist
        End Get
    End Property
    Public ReadOnly Property MaterialTemperatureAssignsExist() As Boolean
        Get
            Return _MaterialTemperatureAssignsExist
        End Get
    End Property
    Public ReadOnly Property AutomaticAreaEdgeConstraintAssignsExist() As Boolean
        Get
            Return _AutomaticAreaEdgeConstraintAssignsExist
        End Get
    End Property
    Public ReadOnly Property AreaEdgeReleaseAssignsExist() As Boolean
        Get
            Return _AreaEdgeReleaseAssignsExist
        End Get
    End Property
    Public ReadOnly Property ThicknessOverwriteAssignsExist() As Boolean
        Get
            Return _ThicknessOverwriteAssignsExist
        End Get
    End Property
    Public ReadOnly Property JointOffsetOverwriteAssignsExist() As Boolean
        Get
            Return _JointOffsetOverwriteAssignsExist
        End Get
    End Property
    Public ReadOnly Property VehRespCompAssignsExist() As Boolean
        Get
            Return _VehRespCompAssignsExist
        End Get
    End Property
    Public ReadOnly Property RebarRatioForCreepAssignsExist() As Boolean
        Get
            Return _RebarRatioForCreepAssignsExist
        End Get
    End Property
#End Region

#Region "Commands"
    ''' <summary>
    ''' Builds a new command on every read, capturing _AreaObjectsExist at that moment. Raising a
    ''' property change for ApplyCommand makes bindings read the getter again and receive a command
    ''' with the current flag.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Apply(), _AreaObjectsExist)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyCommand. OK is the base-class handler passed by address.
    ''' </summary>
    Public ReadOnly Property OKCommand() As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf OK, _AreaObjectsExist)
        End Get
    End Property
#End Region

#Region "Displayed Text"
    ''' <summary>
    ''' Name that this form passes to the base class alongside the GetTranslation calls below.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayMiscAssignsAreaObjects"
        End Get
    End Property

    ''' <summary>
    ''' Each caption passes its English text to GetTranslation, so changing the literal changes the
    ''' text that is looked up.
    ''' </summary>
    Public ReadOnly Property txtDisplayMiscellaneousAssignsAreaObjects() As String
        Get
            Return GetTranslation("Display Miscellaneous Assigns - Area Objects")
        End Get
    End Property
    Public ReadOnly Property txtAssignmentType() As String
        Get
            Return GetTranslation("Assignment Type")
        End Get
    End Property

    Public ReadOnly Property txtLabels() As String
        Get
            Return GetTranslation("Labels")
        End Get
    End Property

    Public ReadOnly Property txtSectionProperties() As String
        Get
            Return GetTranslation("Section Properties")
        End Get
    End Property
    Public ReadOnly Property txtStiffnessModifiers() As String
        Get
            Return GetTranslation("Stiffness Modifiers")
        End Get
    End Property
    Public ReadOnly Property txtMaterialOverwrites() As String
        Get
            Return GetTranslation("Material Overwrites")
        End Get
    End Property
    Public ReadOnly Property txtLocalAxes() As String
        Get
            Return GetTranslation("Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtAreaSprings() As String
        Get
            Return GetTranslation("Area Springs")
        End Get
    End Property
    Public ReadOnly Property txtAreaMasses() As String
        Get
            Return GetTranslation("Area Masses")
        End Get
    End Property
    Public ReadOnly Property txtAutomaticAreaObjectMeshing() As String
        Get
            Return GetTranslation("Automatic Area Object Meshing")
        End Get
    End Property
    Public ReadOnly Property txtAutomaticAreaEdgeConstraints() As String
        Get
            Return GetTranslation("Automatic Area Edge Constraints")
        End Get
    End Property
    Public ReadOnly Property txtAreaEdgeReleases() As String
        Get
            Return GetTranslation("Area Edge Releases")
        End Get
    End Property
    Public ReadOnly Property txtThicknessOverwrites() As String
        Get
            Return GetTranslation("Thickness Overwrites")
        End Get
    End Property
    Public ReadOnly Property txtJointOffsetOverwrites() As String
        Get
            Return GetTranslation("Joint Offset Overwrites")
        End Get
    End Property
    Public ReadOnly Property txtMaterialTemperatureContours() As String
        Get
            Return GetTranslation("Material Temperature Contours")
        End Get
    End Property
    Public ReadOnly Property txtMaterialTemperatureValues() As String
        Get
            Return GetTranslation("Material Temperature Values")
        End Get
    End Property
    Public ReadOnly Property txtVehicleResponseComponentOverwrites() As String
        Get
            Return GetTranslation("Vehicle Response Component Overwrites")
        End Get
    End Property
    Public ReadOnly Property txtRebarRatioforCreep() As String
        Get
            Return GetTranslation("Rebar Ratio for Creep")
        End Get
    End Property
#End Region

#Region "Implemented and Overridden Methods"
    ''' <summary>
    ''' Help topic reported for this dialog, one per product help set.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayMiscellaneousAssignsAreaObjects
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayMiscellaneousAssignsAreaObjects
        End Get
    End Property
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Runs on every activation and once from DoNewActions with both arguments Nothing, which it
    ''' ignores. Anything in the model may have changed while another window had focus, so every
    ''' flag and the selection are re-checked here.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Refreshed first, because the command properties read later capture this value.
        _AreaObjectsExist = CallBackDefinitions.GetAreaObjectsExist.Invoke()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.AreaObjectsExist))
        AreaStiffnessModifierAssignsChanged()
        AreaMaterialOverwriteAssignsChanged()
        AreaSpringAssignsChanged()
        AreaMassAssignsChanged()
        AreaMaterialTemperatureAssignsChanged()
        AreaAutomaticAreaEdgeConstraintAssignsChanged()
        AreaEdgeReleaseAssignsChanged()
        AreaThicknessOverwriteAssignsChanged()
        AreaJointOffsetOverwriteAssignsChanged()
        AreaVehRespCompAssignsChanged()
        AreaRebarRatioForCreepAssignsChanged()
        ' The raise acts on a fresh instance. The property change that follows is what makes
        ' bindings pick up a command built with the new flag.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, ApplyCommandDelegate)(Function(Obj) Obj.ApplyCommand))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, OKCommandDelegate)(Function(Obj) Obj.OKCommand))
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' The fromOK argument is not used here, so Apply and OK send the same data.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, validation is skipped and the display call proceeds. With a view, a failed
        ' ValidateView makes Apply do nothing.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()
            ' Passes the shared field, which SaveSharedData has just set equal to _AssignmentType,
            ' so the callback receives the current selection.
            CallBackDefinitions.DisplayMiscellaneousAssignsAreas.Invoke(SavedAssignmentType)
        End If
    End Sub
    ''' <summary>
    ''' Writing the shared field on Apply rather than in the property setter means a choice made and
    ''' then cancelled is not remembered.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedAssignmentType = _AssignmentType
    End Sub
    ''' <summary>
    ''' The form shows only a selection and captions, with no unit-dependent values to refresh.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub
    ''' <summary>
    ''' Same two-step refresh as FormActivated uses for ApplyCommand, so bindings pick up a new
    ''' command instance.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, ApplyCommandDelegate)(Function(Obj) Obj.ApplyCommand))
    End Sub
#End Region

#Region "Local Methods"
    ''' <summary>
    ''' Handler pattern shared by the methods below: re-read the flag, notify bindings, then fall
    ''' back if the selected kind has no assigns left. Example: with StiffnessModifiers selected,
    ''' deleting the last stiffness-modifier assign raises the event, the flag becomes False and the
    ''' selection changes to SectionProperties.
    ''' </summary>
    Private Sub AreaStiffnessModifierAssignsChanged()
        _StiffnessModifierAssignsExist = CallBackDefinitions.GetAreaStiffnessModifierAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.StiffnessModifierAssignsExist))
        ' The reset happens only when this kind is the current selection. Other selections are
        ' left alone even when the flag is False.
        If Not _StiffnessModifierAssignsExist AndAlso _AssignmentType = eAssignmentType.StiffnessModifiers Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaMaterialOverwriteAssignsChanged()
        _MaterialOverwriteAssignsExist = CallBackDefinitions.GetAreaMaterialOverwriteAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.MaterialOverwriteAssignsExist))
        If Not _MaterialOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.MaterialOverwrites Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    ''' <summary>
    ''' Spring assigns. Resets only when AreaSprings is selected.
    ''' </summary>
    Private Sub AreaSpringAssignsChanged()
        _AreaSpringAssignsExist = CallBackDefinitions.GetAreaSpringAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.AreaSpringAssignsExist))
        If Not _AreaSpringAssignsExist AndAlso _AssignmentType = eAssignmentType.AreaSprings Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaMassAssignsChanged()
        _AreaMassAssignsExist = CallBackDefinitions.GetAreaMassAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.AreaMassAssignsExist))
        If Not _AreaMassAssignsExist AndAlso _AssignmentType = eAssignmentType.AreaMasses Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    ''' <summary>
    ''' A single flag covers two choices, so both MaterialTemperatureContours and
    ''' MaterialTemperatureValues fall back when no temperature assigns exist.
    ''' </summary>
    Private Sub AreaMaterialTemperatureAssignsChanged()
        _MaterialTemperatureAssignsExist = CallBackDefinitions.GetAreaMaterialTemperatureAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.MaterialTemperatureAssignsExist))
        ' At most one of the two inner checks can match, because the first reset changes the
        ' selection to SectionProperties.
        If Not _MaterialTemperatureAssignsExist Then
            If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then
                ResetToDefaultAssignmentType()
            End If
            If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then
                ResetToDefaultAssignmentType()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The edge-constraint event maps to the AutomaticAreaEdgeConstraint member.
    ''' </summary>
    Private Sub AreaAutomaticAreaEdgeConstraintAssignsChanged()
        _AutomaticAreaEdgeConstraintAssignsExist = CallBackDefinitions.GetAreaAutomaticAreaEdgeConstraintAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.AutomaticAreaEdgeConstraintAssignsExist))
        If Not _AutomaticAreaEdgeConstraintAssignsExist AndAlso _AssignmentType = eAssignmentType.AutomaticAreaEdgeConstraint Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaEdgeReleaseAssignsChanged()
        _AreaEdgeReleaseAssignsExist = CallBackDefinitions.GetAreaEdgeReleaseAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.AreaEdgeReleaseAssignsExist))
        If Not _AreaEdgeReleaseAssignsExist AndAlso _AssignmentType = eAssignmentType.AreaEdgeRelease Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaThicknessOverwriteAssignsChanged()
        _ThicknessOverwriteAssignsExist = CallBackDefinitions.GetAreaThicknessOverwriteAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.ThicknessOverwriteAssignsExist))
        If Not _ThicknessOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.ThicknessOverwrites Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaJointOffsetOverwriteAssignsChanged()
        _JointOffsetOverwriteAssignsExist = CallBackDefinitions.GetAreaJointOffsetOverwriteAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.JointOffsetOverwriteAssignsExist))
        If Not _JointOffsetOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.JointOffsetOverwrites Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    ''' <summary>
    ''' Linked to the AreaVehicleResponseComponentOverwritesAssignsChanged event and the
    ''' VehicleResponseComponentOverwrites member.
    ''' </summary>
    Private Sub AreaVehRespCompAssignsChanged()
        _VehRespCompAssignsExist = CallBackDefinitions.GetAreaVehRespCompAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.VehRespCompAssignsExist))
        If Not _VehRespCompAssignsExist AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
            ResetToDefaultAssignmentType()
        End If
    End Sub
    Private Sub AreaRebarRatioForCreepAssignsChanged()
        _RebarRatioForCreepAssignsExist = CallBackDefinitions.GetAreaRebarRatioForCreepAssignsExist.Invoke
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, Boolean)(Function(Obj) Obj.RebarRatioForCreepAssignsExist))
        If Not _RebarRatioForCreepAssignsExist AndAlso _AssignmentType = eAssignmentType.RebarRatioForCreep Then
            ResetToDefaultAssignmentType()
        End If
    End Sub

    ''' <summary>
    ''' Writes the field directly and raises the notification itself. SavedAssignmentType is not
    ''' touched, so the shared choice changes only on the next Apply.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        ' SectionProperties is used as the fallback because no handler ever resets it.
        _AssignmentType = eAssignmentType.SectionProperties
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaObjectsViewModel, eAssignmentType)(Function(Obj) Obj.AssignmentType))
    End Sub
#End Region

#Region "Cleanup"
    ''' <summary>
    ''' Must detach exactly the handlers that DoNewActions attached, with the same method for each
    ''' event. A handler left attached would keep refreshing this instance after the form is closed.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        ' The base class's own cleanup runs first, then the eleven assignment events are detached.
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.AreaStiffnessModifierAssignsChanged, AddressOf AreaStiffnessModifierAssignsChanged
        RemoveHandler Events.AreaMaterialOverwriteAssignsChanged, AddressOf AreaMaterialOverwriteAssignsChanged
        RemoveHandler Events.AreaSpringAssignsChanged, AddressOf AreaSpringAssignsChanged
        RemoveHandler Events.AreaMassAssignsChanged, AddressOf AreaMassAssignsChanged
        RemoveHandler Events.AreaMaterialTemperatureAssignsChanged, AddressOf AreaMaterialTemperatureAssignsChanged
        RemoveHandler Events.AreaAutomaticAreaEdgeConstraintAssignsChanged, AddressOf AreaAutomaticAreaEdgeConstraintAssignsChanged
        RemoveHandler Events.AreaEdgeReleaseAssignsChanged, AddressOf AreaEdgeReleaseAssignsChanged
        RemoveHandler Events.AreaThicknessOverwriteAssignsChanged, AddressOf AreaThicknessOverwriteAssignsChanged
        RemoveHandler Events.AreaJointOffsetOverwriteAssignsChanged, AddressOf AreaJointOffsetOverwriteAssignsChanged
        RemoveHandler Events.AreaVehicleResponseComponentOverwritesAssignsChanged, AddressOf AreaVehRespCompAssignsChanged
        RemoveHandler Events.AreaRebarRatioForCreepAssignsChanged, AddressOf AreaRebarRatioForCreepAssignsChanged

    End Sub
#End Region

End Class
End Namespace
