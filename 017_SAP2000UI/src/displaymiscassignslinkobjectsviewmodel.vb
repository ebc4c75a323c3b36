' Backs a dialog that chooses which kind of miscellaneous link-object assignment to display, and
' on Apply passes that choice to CallBackDefinitions.DisplayMiscellaneousAssignsLinks. The
' selected eAssignmentType belongs to each instance but starts from a shared value that only Apply
' writes, so the last applied choice carries over to the next dialog. Boolean flags queried from
' CallBackDefinitions record which assignment categories exist in the model. They are refreshed at
' construction, on each view activation and when two model events fire, and each refresh falls
' back to AllLinkProperties if the selected category is gone. Apply and OK are enabled only while
' link objects exist.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
''' <summary>
''' Overrides Apply, SaveSharedData, UnitsWereChanged and UpdateApply of ViewModelBaseDisplay,
''' together with its translation key and help topics.
''' </summary>
Public Class DisplayMiscAssignsLinkObjectsViewModel
    Inherits ViewModelBaseDisplay

    ''' <summary>
    ''' Shared by all instances, so a new dialog opens on the type last applied; it holds
    ''' AllLinkProperties until the first Apply. Only SaveSharedData writes it, so a selection that
    ''' is changed but never applied is not kept.
    ''' </summary>
    Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.AllLinkProperties
    ''' <summary>
    ''' Current selection. The AssignmentType setter changes it, and ResetToDefaultAssignmentType
    ''' forces it back to AllLinkProperties when its category has no assigns.
    ''' </summary>
    Private _AssignmentType As eAssignmentType

    ''' <summary>
    ''' Availability flags, one for each property-based eAssignmentType from LinearProperties to
    ''' NoneProperties. LinkPropertyAssignsChanged fills them, and they are exposed through
    ''' read-only properties for binding.
    ''' </summary>
    Private _LinearPropertyAssignsExist As Boolean
    Private _MultilinearElasticPropertyAssignsExist As Boolean
    Private _MultilinearPlasticPropertyAssignsExist As Boolean
    Private _DamperExponentialPropertyAssignsExist As Boolean
    Private _DamperBilinearPropertyAssignsExist As Boolean
    Private _DamperFrictionSpringPropertyAssignsExist As Boolean
    Private _GapPropertyAssignsExist As Boolean
    Private _HookPropertyAssignsExist As Boolean
    Private _PlasticWenPropertyAssignsExist As Boolean
    Private _RubberIsolatorPropertyAssignsExist As Boolean
    Private _FrictionIsolatorPropertyAssignsExist As Boolean
    Private _TCFrictionIsolatorPropertyAssignsExist As Boolean
    Private _TriplePendulumIsolatorPropertyAssignsExist As Boolean
    Private _HighDampingRubberIsolatorPropertyAssignsExist As Boolean
    Private _NonePropertyAssignsExist As Boolean

    ''' <summary>
    ''' Flags for the SingleJointLinkProperties and TwoJointLinkProperties choices.
    ''' </summary>
    Private _SingleJointPropertyAssignsExist As Boolean
    Private _TwoJointPropertyAssignsExist As Boolean

    ''' <summary>
    ''' Flag for the VehicleResponseComponentOverwrites choice, filled by
    ''' LinkVehRespCompAssignsChanged.
    ''' </summary>
    Private _VehRespCompAssignsExist As Boolean

    ''' <summary>
    ''' Snapshot of whether the model has any link objects, taken in FormActivated. Each new Apply
    ''' and OK command receives this value, so it decides their CanExecute.
    ''' </summary>
    Private _LinkObjectsExist As Boolean

    ''' <summary>
    ''' Parameterless construction uses eViewAction.NotSpecified; both constructors then share
    ''' DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The saved selection is restored before the availability checks run, so a saved choice whose
    ''' category no longer exists drops to AllLinkProperties at once. The final FormActivated call
    ''' performs the first GetLinkObjectsExist query, so the commands have a correct state before
    ''' any real activation.
    ''' </summary>
    Private Sub DoNewActions()
        _AssignmentType = SavedAssignmentType
        CreateView(ViewEnum.DisplayMiscAssignsLinkObjects, Nothing)
        ' While the dialog is open, model edits that change link property assigns or vehicle
        ' response component assigns re-run the matching refresh, which may reset the selection.
        AddHandler Events.LinkPropertyAssignsChanged, AddressOf LinkPropertyAssignsChanged
        AddHandler Events.LinkVehicleResponseComponentOverwritesAssignsChanged, AddressOf LinkVehRespCompAssignsChanged


        LinkPropertyAssignsChanged()
        LinkSingleAndTwoJointAssignsChanged()
        LinkVehRespCompAssignsChanged()

        ' View can be Nothing after CreateView. In that case the activation hook is skipped, and
        ' only the direct FormActivated call below sets the state.
        If View IsNot Nothing Then
            AddHandler View.Activated, New EventHandler(AddressOf FormActivated)
        End If
        FormActivated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Setting the value raises the change notification but does not persist it, because
    ''' SaveSharedData copies it to the shared field only on Apply. A later refresh may overwrite it
    ''' with AllLinkProperties.
    ''' </summary>
    Public Property AssignmentType() As eAssignmentType
        Get
            Return _AssignmentType
        End Get
        Set(value As eAssignmentType)
            _AssignmentType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
        End Set
    End Property


    Public ReadOnly Property LinkObjectsExist() As Boolean
        Get
            Return _LinkObjectsExist
        End Get
    End Property

    Public ReadOnly Property LinearPropertyAssignsExist() As Boolean
        Get
            Return _LinearPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property MultilinearElasticPropertyAssignsExist() As Boolean
        Get
            Return _MultilinearElasticPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property MultilinearPlasticPropertyAssignsExist() As Boolean
        Get
            Return _MultilinearPlasticPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property DamperExponentialPropertyAssignsExist() As Boolean
        Get
            Return _DamperExponentialPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property DamperBilinearPropertyAssignsExist() As Boolean
        Get
            Return _DamperBilinearPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property DamperFrictionSpringPropertyAssignsExist() As Boolean
        Get
            Return _DamperFrictionSpringPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property GapPropertyAssignsExist() As Boolean
        Get
            Return _GapPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property HookPropertyAssignsExist() As Boolean
        Get
            Return _HookPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property PlasticWenPropertyAssignsExist() As Boolean
        Get
            Return _PlasticWenPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property RubberIsolatorPropertyAssignsExist() As Boolean
        Get
            Return _RubberIsolatorPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property FrictionIsolatorPropertyAssignsExist() As Boolean
        Get
            Return _FrictionIsolatorPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property TCFrictionIsolatorPropertyAssignsExist() As Boolean
        Get
            Return _TCFrictionIsolatorPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property TriplePendulumIsolatorPropertyAssignsExist() As Boolean
        Get
            Return _TriplePendulumIsolatorPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property HighDampingRubberIsolatorPropertyAssignsExist() As Boolean
        Get
            Return _HighDampingRubberIsolatorPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property NonePropertyAssignsExist() As Boolean
        Get
            Return _NonePropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property SingleJointPropertyAssignsExist() As Boolean
        Get
            Return _SingleJointPropertyAssignsExist
        End Get
    End Property

    Public ReadOnly Property TwoJointPropertyAssignsExist() As Boolean
        Get
            Return _TwoJointPropertyAssignsExist
        End Get
    End Property


    Public ReadOnly Property VehRespCompAssignsExist() As Boolean
        Get
            Return _VehRespCompAssignsExist
        End Get
    End Property


    ''' <summary>
    ''' Command whose enabled state is fixed when it is built. CanExecute ignores its parameter and
    ''' returns the flag passed to the constructor.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand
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
    ''' A fresh command is built on each read and captures the current _LinkObjectsExist. Raising
    ''' PropertyChanged for ApplyCommand makes a binding read it again and pick up a changed flag.
    ''' For example, after the last link object is deleted, the next activation reads False, and the
    ''' re-read command reports CanExecute False.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Apply(), _LinkObjectsExist)
        End Get
    End Property

    ''' <summary>
    ''' Same fixed-flag pattern as ApplyCommandDelegate, kept as a separate type for the OK command.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits DelegateCommand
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
    ''' Like ApplyCommand, it is rebuilt on each read and enabled by the same _LinkObjectsExist
    ''' snapshot; it invokes OK.
    ''' </summary>
    Public ReadOnly Property OKCommand() As OKCommandDelegate
        Get
            Return New OKCommandDelegate(AddressOf OK, _LinkObjectsExist)
        End Get
    End Property

    ''' <summary>
    ''' Key for this view; each txt property below passes its English label text to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayMiscAssignsLinkObjects"
        End Get
    End Property

    Public ReadOnly Property txtDisplayMiscellaneousAssignsLinkObjects() As String
        Get
            Return GetTranslation("Display Miscellaneous Assigns - Link Objects")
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

    Public ReadOnly Property txtAllLinkProperties() As String
        Get
            Return GetTranslation("All Link Properties")
        End Get
    End Property


    Public ReadOnly Property txtLinearProperties() As String
        Get
            Return GetTranslation("Linear Properties")
        End Get
    End Property

    Public ReadOnly Property txtMultilinearElasticProperties() As String
        Get
            Return GetTranslation("Multilinear Elastic Properties")
        End Get
    End Property

    Public ReadOnly Property txtMultilinearPlasticProperties() As String
        Get
            Return GetTranslation("Multilinear Plastic Properties")
        End Get
    End Property

    Public ReadOnly Property txtDamperExponentialProperties() As String
        Get
            Return GetTranslation("Damper - Exponential Properties")
        End Get
    End Property

    Public ReadOnly Property txtDamperBilinearProperties() As String
        Get
            Return GetTranslation("Damper - Bilinear Properties")
        End Get
    End Property

    Public ReadOnly Property txtDamperFrictionSpringProperties() As String
        Get
            Return GetTranslation("Damper - Friction Spring Properties")
        End Get
    End Property

    Public ReadOnly Property txtGapProperties() As String
        Get
            Return GetTranslation("Gap Properties")
        End Get
    End Property

    Public ReadOnly Property txtHookProperties() As String
        Get
            Return GetTranslation("Hook Properties")
        End Get
    End Property

    Public ReadOnly Property txtPlasticWenProperties() As String
        Get
            Return GetTranslation("Plastic (Wen) Properties")
        End Get
    End Property

    Public ReadOnly Property txtRubberIsolatorProperties() As String
        Get
            Return GetTranslation("Rubber Isolator Properties")
        End Get
    End Property

    Public ReadOnly Property txtFrictionIsolatorProperties() As String
        Get
            Return GetTranslation("Friction Isolator Properties")
        End Get
    End Property

    Public ReadOnly Property txtTCFrictionIsolatorProperties() As String
        Get
            Return GetTranslation("T/C Friction Isolator Properties")
        End Get
    End Property

    Public ReadOnly Property txtTriplePendulumIsolatorProperties() As String
        Get
            Return GetTranslation("Triple Pendulum Isolator Properties")
        End Get
    End Property

    Public ReadOnly Property txtHighDampingRubberIsolatorProperties() As String
        Get
            Return GetTranslation("High Damping Rubber Isolator Properties")
        End Get
    End Property

    Public ReadOnly Property txtNoneProperties() As String
        Get
            Return GetTranslation("None Properties")
        End Get
    End Property

    Public ReadOnly Property txtSingleJointLinkProperties() As String
        Get
            Return GetTranslation("Single Joint Link Properties")
        End Get
    End Property

    Public ReadOnly Property txtTwoJointLinkProperties() As String
        Get
            Return GetTranslation("Two Joint Link Properties")
        End Get
    End Property

    Public ReadOnly Property txtLocalAxes() As String
        Get
            Return GetTranslation("Local Axes")
        End Get
    End Property

    Public ReadOnly Property txtVehicleResponseComponentOverwrites() As String
        Get
            Return GetTranslation("Vehicle Response Component Overwrites")
        End Get
    End Property

    ''' <summary>
    ''' Refreshes everything on activation. It re-queries whether link objects exist, re-runs all
    ''' three availability refreshes (any of which may reset the selection), then re-notifies both
    ''' commands. The flag is stored before the command notifications because the commands are
    ''' rebuilt from _LinkObjectsExist when the binding reads them again.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As EventArgs)
        Dim val As Boolean = CallBackDefinitions.GetLinkObjectsExist()
        _LinkObjectsExist = val
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.LinkObjectsExist))
        LinkPropertyAssignsChanged()
        LinkSingleAndTwoJointAssignsChanged()
        LinkVehRespCompAssignsChanged()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
    End Sub

    ''' <summary>
    ''' When a view exists it must validate first, and a failed validation returns before anything
    ''' is saved or displayed; without a view, validation is skipped. SaveSharedData runs before the
    ''' display call because that call reads the shared field, which then equals the current
    ''' selection. The fromOK argument does not change anything here.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Return
        SaveSharedData()
        CallBackDefinitions.DisplayMiscellaneousAssignsLinks(SavedAssignmentType)
    End Sub

    ''' <summary>
    ''' The only write to the shared selection, so a later dialog opens on whatever was last
    ''' applied.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedAssignmentType = _AssignmentType
    End Sub

    ''' <summary>
    ''' No value in this view model depends on units, so the override does nothing.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Re-notifies ApplyCommand so a binding rebuilds it from the current _LinkObjectsExist.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel,
                                                            ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Re-queries all fifteen property-category flags, notifies each of them, and then checks the
    ''' selection against them. LinkObjectsExist is notified here too, although this method does not
    ''' re-query its field; FormActivated does that.
    ''' </summary>
    Private Sub LinkPropertyAssignsChanged()

        _LinearPropertyAssignsExist = CallBackDefinitions.GetLinkLinearPropertyAssignsExist()
        _MultilinearElasticPropertyAssignsExist = CallBackDefinitions.GetLinkMultilinearElasticPropertyAssignsExist()
        _MultilinearPlasticPropertyAssignsExist = CallBackDefinitions.GetLinkMultilinearPlasticPropertyAssignsExist()
        _DamperExponentialPropertyAssignsExist = CallBackDefinitions.GetLinkDamperExponentialPropertyAssignsExist()
        _DamperBilinearPropertyAssignsExist = CallBackDefinitions.GetLinkDamperBilinearPropertyAssignsExist()
        _DamperFrictionSpringPropertyAssignsExist = CallBackDefinitions.GetLinkDamperFrictionSpringPropertyAssignsExist()
        _GapPropertyAssignsExist = CallBackDefinitions.GetLinkGapPropertyAssignsExist()
        _HookPropertyAssignsExist = CallBackDefinitions.GetLinkHookPropertyAssignsExist()
        _PlasticWenPropertyAssignsExist = CallBackDefinitions.GetLinkPlasticWenPropertyAssignsExist()
        _RubberIsolatorPropertyAssignsExist = CallBackDefinitions.GetLinkRubberIsolatorPropertyAssignsExist()
        _FrictionIsolatorPropertyAssignsExist = CallBackDefinitions.GetLinkFrictionIsolatorPropertyAssignsExist()
        _TCFrictionIsolatorPropertyAssignsExist = CallBackDefinitions.GetLinkTCFrictionIsolatorPropertyAssignsExist()
        _TriplePendulumIsolatorPropertyAssignsExist = CallBackDefinitions.GetLinkTriplePendulumIsolatorPropertyAssignsExist()
        _HighDampingRubberIsolatorPropertyAssignsExist = CallBackDefinitions.GetLinkHighDampingRubberIsolatorPropertyAssignsExist()
        _NonePropertyAssignsExist = CallBackDefinitions.GetLinkNonePropertyAssignsExist()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.LinkObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.LinearPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.MultilinearElasticPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.MultilinearPlasticPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.DamperExponentialPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.DamperBilinearPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.DamperFrictionSpringPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.GapPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.HookPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.PlasticWenPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.RubberIsolatorPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.FrictionIsolatorPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.TCFrictionIsolatorPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.TriplePendulumIsolatorPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.HighDampingRubberIsolatorPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.NonePropertyAssignsExist))


        ' At most one of these resets can fire. Each test compares the selection with a different
        ' value, and after a reset the selection is AllLinkProperties, which no later test
        ' matches. Example: with GapProperties selected and GetLinkGapPropertyAssignsExist
        ' returning False, the Gap test resets the selection to AllLinkProperties and raises the
        ' AssignmentType change. Labels, AllLinkProperties and LocalAxes are never reset here.
        If (Not _LinearPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.LinearProperties) Then ResetToDefaultAssignmentType()
        If (Not _MultilinearElasticPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.MultilinearElasticProperties) Then ResetToDefaultAssignmentType()
        If (Not _MultilinearPlasticPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.MultilinearPlasticProperties) Then ResetToDefaultAssignmentType()
        If (Not _DamperExponentialPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.DamperExponentialProperties) Then ResetToDefaultAssignmentType()
        If (Not _DamperBilinearPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.DamperBilinearProperties) Then ResetToDefaultAssignmentType()
        If (Not _DamperFrictionSpringPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.DamperFrictionSpringProperties) Then ResetToDefaultAssignmentType()
        If (Not _GapPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.GapProperties) Then ResetToDefaultAssignmentType()
        If (Not _HookPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.HookProperties) Then ResetToDefaultAssignmentType()
        If (Not _PlasticWenPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.PlasticWenProperties) Then ResetToDefaultAssignmentType()
        If (Not _RubberIsolatorPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.RubberIsolatorProperties) Then ResetToDefaultAssignmentType()
        If (Not _FrictionIsolatorPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.FrictionIsolatorProperties) Then ResetToDefaultAssignmentType()
        If (Not _TCFrictionIsolatorPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.TCFrictionIsolatorProperties) Then ResetToDefaultAssignmentType()
        If (Not _TriplePendulumIsolatorPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.TriplePendulumIsolatorProperties) Then ResetToDefaultAssignmentType()
        If (Not _HighDampingRubberIsolatorPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.HighDampingRubberIsolatorProperties) Then ResetToDefaultAssignmentType()
        If (Not _NonePropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.NoneProperties) Then ResetToDefaultAssignmentType()
    End Sub

    ''' <summary>
    ''' Same refresh-then-check pattern for the vehicle response component overwrites category. The
    ''' model event runs it, and so do construction and activation.
    ''' </summary>
    Private Sub LinkVehRespCompAssignsChanged()

        _VehRespCompAssignsExist = CallBackDefinitions.GetLinkVehRespCompAssignsExist()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

        If (Not _VehRespCompAssignsExist) AndAlso (_AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites) Then ResetToDefaultAssignmentType()
    End Sub

    ''' <summary>
    ''' Refreshes the single- and two-joint flags. Unlike the other two refreshes it is not tied to
    ''' a model event, so these flags update only at construction and on activation.
    ''' </summary>
    Private Sub LinkSingleAndTwoJointAssignsChanged()
        _SingleJointPropertyAssignsExist = CallBackDefinitions.GetLinkSingleJointPropertyAssignsExist()
        _TwoJointPropertyAssignsExist = CallBackDefinitions.GetLinkTwoJointPropertyAssignsExist()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.SingleJointPropertyAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, Boolean)(Function(obj) obj.TwoJointPropertyAssignsExist))

        If (Not _SingleJointPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.SingleJointLinkProperties) Then ResetToDefaultAssignmentType()
        If (Not _TwoJointPropertyAssignsExist) AndAlso (_AssignmentType = eAssignmentType.TwoJointLinkProperties) Then ResetToDefaultAssignmentType()
    End Sub

    ''' <summary>
    ''' Common fallback for every availability check. No check ever disables AllLinkProperties, so a
    ''' reset never triggers another. It changes only the instance field, so the shared value keeps
    ''' the old choice until the next Apply.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        _AssignmentType = eAssignmentType.AllLinkProperties
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkObjectsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
    End Sub

    ''' <summary>
    ''' Help topic identifiers that this dialog reports to the base class.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.WS_DisplayMiscAssignsLinkObjects
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.FUG_DisplayMiscAssignsLinkObjects
        End Get
    End Property

    ''' <summary>
    ''' Explicit values run from 1 to 21 without gaps, so the default 0 of an unset eAssignmentType
    ''' matches no member. Values 3 to 17 are checked by LinkPropertyAssignsChanged, 18 and 19 by
    ''' LinkSingleAndTwoJointAssignsChanged, and 21 by LinkVehRespCompAssignsChanged.
    ''' </summary>
    Public Enum eAssignmentType
        <cDescription("Labels")> Labels = 1
        <cDescription("All Link Properties")> AllLinkProperties = 2
        <cDescription("Linear Properties")> LinearProperties = 3
        <cDescription("Multilinear Elastic Properties")> MultilinearElasticProperties = 4
        <cDescription("Multilinear Plastic Properties")> MultilinearPlasticProperties = 5
        <cDescription("Damper - Exponential Properties")> DamperExponentialProperties = 6
        <cDescription("Damper - Bilinear Properties")> DamperBilinearProperties = 7
        <cDescription("Damper - Friction Spring Properties")> DamperFrictionSpringProperties = 8
        <cDescription("Gap Properties")> GapProperties = 9
        <cDescription("Hook Properties")> HookProperties = 10
        <cDescription("Plastic (Wen) Properties")> PlasticWenProperties = 11
        <cDescription("Rubber Isolator Properties")> RubberIsolatorProperties = 12
        <cDescription("Friction Isolator Properties")> FrictionIsolatorProperties = 13
        <cDescription("T/C Friction Isolator Properties")> TCFrictionIsolatorProperties = 14
        <cDescription("Triple Pendulum Isolator Properties")> TriplePendulumIsolatorProperties = 15
        <cDescription("High Damping Rubber Isolator Properties")> HighDampingRubberIsolatorProperties = 16
        <cDescription("None Properties")> NoneProperties = 17

        <cDescription("Single Joint Link Properties")> SingleJointLinkProperties = 18
        <cDescription("Two Joint Link Properties")> TwoJointLinkProperties = 19
        <cDescription("LocalAxes")> LocalAxes = 20

        <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites = 21
    End Enum

    ''' <summary>
    ''' Description attribute applied to eAssignmentType members. Its MyType override gives the base
    ''' attribute this view model's type along with the description text.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayMiscAssignsLinkObjectsViewModel)
            End Get
        End Property
    End Class
End Class
End Namespace
