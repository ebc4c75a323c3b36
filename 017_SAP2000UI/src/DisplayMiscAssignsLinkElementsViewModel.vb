' Backs the dialog that picks which kind of link element assignment to display. It holds the
' chosen assignment type and a set of flags that tell the view which choices currently have any
' assignments in the model. Each flag is filled by invoking a callback. The flags are refreshed at
' construction, on every activation of the view and, for the property and vehicle response groups,
' when the matching events fire; a refresh that finds the selected type unavailable drops the
' selection back to AllLinkProperties. The selection is copied into a shared field only on Apply,
' so the next dialog instance opens with the last applied choice, and Apply and OK are enabled
' only while link objects exist.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports SAP2000UI.CallBackDefinitions

Namespace SAP2000UI
    Public Class DisplayMiscAssignsLinkElementsViewModel
        Inherits ViewModelBaseDisplayMiscElementAssigns

#Region "Private Fields"

        ''' <summary>
        ''' Current selection, bound through AssignmentType; it can differ from SavedAssignmentType
        ''' until Apply copies it across.
        ''' </summary>
        Private _AssignmentType As eAssignmentType

        ''' <summary>
        ''' Shared by all instances, so the last applied choice survives closing and reopening the
        ''' dialog; it starts at AllLinkProperties, the same value ResetToDefaultAssignmentType
        ''' falls back to.
        ''' </summary>
        Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.AllLinkProperties

        ''' <summary>
        ''' Availability flags, one per assignment type that can become unavailable; each is written
        ''' only by the refresh methods below and is read by the view through the matching read-only
        ''' property and by the checks that reset the selection.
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
        ''' The single and two joint flags have no event subscription; they are refreshed only at
        ''' construction and each time the view is activated.
        ''' </summary>
        Private _SingleJointPropertyAssignsExist As Boolean
        Private _TwoJointPropertyAssignsExist As Boolean
        ''' <summary>
        ''' Refreshed by LinkVehRespCompAssignsChanged, both on its own event and on activation.
        ''' </summary>
        Private _VehRespCompAssignsExist As Boolean
        ''' <summary>
        ''' Stays False until FormActivated first runs at the end of DoNewActions; it is the value
        ''' both commands capture for their enablement.
        ''' </summary>
        Private _LinkObjectsExist As Boolean

#End Region 'Private Fields

#Region "Public Constructors"

        ''' <summary>
        ''' The parameterless form passes NotSpecified as the view action; both constructors end in
        ''' the same setup through DoNewActions.
        ''' </summary>
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)
            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

#End Region 'Public Constructors

#Region "Public Enums"

        ''' <summary>
        ''' Nested so that the &lt;cDescription(...)&gt; tags on eAssignmentType resolve to this
        ''' class by the Attribute suffix rule; the MyType override ties each description to this
        ''' view model type.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(DisplayMiscAssignsLinkElementsViewModel)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Labels is 1 and AllLinkProperties is 2, and the rest number on implicitly, so
        ''' LinearProperties is 3 and VehicleResponseComponentOverwrites is 21; inserting a member
        ''' in the middle renumbers every member after it. Labels, AllLinkProperties and LocalAxes
        ''' have no availability flag and are never reset.
        ''' </summary>
        Public Enum eAssignmentType
            <cDescription("Labels")> Labels = 1
            <cDescription("All Link Properties")> AllLinkProperties = 2
            <cDescription("Linear Properties")> LinearProperties
            <cDescription("Multilinear Elastic Properties")> MultilinearElasticProperties
            <cDescription("Multilinear Plastic Properties")> MultilinearPlasticProperties
            <cDescription("Damper - Exponential Properties")> DamperExponentialProperties
            <cDescription("Damper - Bilinear Properties")> DamperBilinearProperties
            <cDescription("Damper - Friction Spring Properties")> DamperFrictionSpringProperties
            <cDescription("Gap Properties")> GapProperties
            <cDescription("Hook Properties")> HookProperties
            <cDescription("Plastic (Wen) Properties")> PlasticWenProperties
            <cDescription("Rubber Isolator Properties")> RubberIsolatorProperties
            <cDescription("Friction Isolator Properties")> FrictionIsolatorProperties
            <cDescription("T/C Friction Isolator Properties")> TCFrictionIsolatorProperties
            <cDescription("Triple Pendulum Isolator Properties")> TriplePendulumIsolatorProperties
            <cDescription("High Damping Rubber Isolator Properties")> HighDampingRubberIsolatorProperties
            <cDescription("None Properties")> NoneProperties
            <cDescription("Single Joint Link Properties")> SingleJointLinkProperties
            <cDescription("Two Joint Link Properties")> TwoJointLinkProperties
            <cDescription("LocalAxes")> LocalAxes
            <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites
        End Enum

#End Region 'Public Enums

#Region "Public Properties"

        ''' <summary>
        ''' The setter raises PropertyChanged even when the value is unchanged and does not check
        ''' the availability flags. It leaves SavedAssignmentType alone; the choice is persisted
        ''' only by SaveSharedData during Apply.
        ''' </summary>
        Public Property AssignmentType() As eAssignmentType
            Get
                Return _AssignmentType
            End Get
            Set(ByVal value As eAssignmentType)
                _AssignmentType = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
            End Set
        End Property

        ''' <summary>
        ''' Holds the value read on the last activation; it is announced from FormActivated and
        ''' again from every LinkPropertyAssignsChanged run.
        ''' </summary>
        Public ReadOnly Property LinkObjectsExist As Boolean
            Get
                Return _LinkObjectsExist
            End Get
        End Property

        ''' <summary>
        ''' Read-only views of the availability flags. They change only through the refresh methods,
        ''' which raise the matching PropertyChanged after writing every field in their group.
        ''' </summary>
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
        ''' Builds a new command on every read, capturing _LinkObjectsExist at that moment. A later
        ''' change to the flag reaches the view only when PropertyChanged for ApplyCommand makes the
        ''' binding read this property again, which is why FormActivated and UpdateApply raise it.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub()
                                                    Apply()
                                                End Sub, _LinkObjectsExist)
            End Get
        End Property

        Public ReadOnly Property OKCommand As OKCommandDelegate
            Get
                ' Uses the same snapshot pattern as ApplyCommand, with the OK method as its
                ' action.
                Return New OKCommandDelegate(AddressOf OK, _LinkObjectsExist)
            End Get
        End Property

        ''' <summary>
        ''' Overrides the base key used for this view's translations; each txt property below hands
        ''' GetTranslation its English text on every read, with no caching.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DisplayMiscAssignsLinkElements"
            End Get
        End Property

        Public ReadOnly Property txtDisplayMiscellaneousAssignsLinkElements As String
            Get
                Return GetTranslation("Display Miscellaneous Assigns - Link Elements")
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

        Public ReadOnly Property txtAllLinkProperties As String
            Get
                Return GetTranslation("All Link Properties")
            End Get
        End Property

        Public ReadOnly Property txtLinearProperties As String
            Get
                Return GetTranslation("Linear Properties")
            End Get
        End Property

        Public ReadOnly Property txtMultilinearElasticProperties As String
            Get
                Return GetTranslation("Multilinear Elastic Properties")
            End Get
        End Property

        Public ReadOnly Property txtMultilinearPlasticProperties As String
            Get
                Return GetTranslation("Multilinear Plastic Properties")
            End Get
        End Property

        Public ReadOnly Property txtDamperExponentialProperties As String
            Get
                Return GetTranslation("Damper - Exponential Properties")
            End Get
        End Property

        Public ReadOnly Property txtDamperBilinearProperties As String
            Get
                Return GetTranslation("Damper - Bilinear Properties")
            End Get
        End Property

        Public ReadOnly Property txtDamperFrictionSpringProperties As String
            Get
                Return GetTranslation("Damper - Friction Spring Properties")
            End Get
        End Property

        Public ReadOnly Property txtGapProperties As String
            Get
                Return GetTranslation("Gap Properties")
            End Get
        End Property

        Public ReadOnly Property txtHookProperties As String
            Get
                Return GetTranslation("Hook Properties")
            End Get
        End Property

        Public ReadOnly Property txtPlasticWenProperties As String
            Get
                Return GetTranslation("Plastic (Wen) Properties")
            End Get
        End Property

        Public ReadOnly Property txtRubberIsolatorProperties As String
            Get
                Return GetTranslation("Rubber Isolator Properties")
            End Get
        End Property

        Public ReadOnly Property txtFrictionIsolatorProperties As String
            Get
                Return GetTranslation("Friction Isolator Properties")
            End Get
        End Property

        Public ReadOnly Property txtTCFrictionIsolatorProperties As String
            Get
                Return GetTranslation("T/C Friction Isolator Properties")
            End Get
        End Property

        Public ReadOnly Property txtTriplePendulumIsolatorProperties As String
            Get
                Return GetTranslation("Triple Pendulum Isolator Properties")
            End Get
        End Property

        Public ReadOnly Property txtHighDampingRubberIsolatorProperties As String
            Get
                Return GetTranslation("High Damping Rubber Isolator Properties")
            End Get
        End Property

        Public ReadOnly Property txtNoneProperties As String
            Get
                Return GetTranslation("None Properties")
            End Get
        End Property

        Public ReadOnly Property txtSingleJointLinkProperties As String
            Get
                Return GetTranslation("Single Joint Link Properties")
            End Get
        End Property

        Public ReadOnly Property txtTwoJointLinkProperties As String
            Get
                Return GetTranslation("Two Joint Link Properties")
            End Get
        End Property

        Public ReadOnly Property txtLocalAxes As String
            Get
                Return GetTranslation("Local Axes")
            End Get
        End Property

        Public ReadOnly Property txtVehicleResponseComponentOverwrites As String
            Get
                Return GetTranslation("Vehicle Response Component Overwrites")
            End Get
        End Property

#End Region 'Public Properties

#Region "Public Properties"

        ''' <summary>
        ''' The two help topic overrides point the base class at this dialog's entries in each help
        ''' enumeration.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.DisplayMiscAssignsLinkElements
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.DisplayMiscAssignsLinkElements
            End Get
        End Property

#End Region 'Public Properties

#Region "Private Methods"

        ''' <summary>
        ''' The order matters. The saved type is copied in first so that the refresh calls can reset
        ''' it when its assignments are gone. The view is created before View.Activated can be
        ''' hooked. FormActivated is called directly at the end because no Activated event has fired
        ''' yet to load LinkObjectsExist and enable the commands.
        ''' </summary>
        Private Sub DoNewActions()
            _AssignmentType = SavedAssignmentType
            CreateView(ViewEnum.DisplayMiscAssignsLinkElements, Nothing)
            ' Only the property group and the vehicle response group subscribe to model events;
            ' the single and two joint flags rely on construction and activation.
            AddHandler Events.LinkPropertyAssignsChanged, AddressOf LinkPropertyAssignsChanged
            AddHandler Events.LinkVehicleResponseComponentOverwritesAssignsChanged, AddressOf LinkVehRespCompAssignsChanged
            ' These three refreshes run once more inside the FormActivated call below; here
            ' _LinkObjectsExist is still False.
            LinkPropertyAssignsChanged()
            LinkSingleAndTwoJointAssignsChanged()
            LinkVehRespCompAssignsChanged()
            ' View can be Nothing after CreateView, in which case only the direct call below
            ' refreshes the state.
            If View IsNot Nothing Then
                AddHandler View.Activated, AddressOf FormActivated
            End If
            FormActivated(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Runs on each activation of the view, so the flags reflect model edits made while the
        ''' dialog was in the background. LinkObjectsExist is read first, so the commands rebuilt at
        ''' the end capture the new value.
        ''' </summary>
        Private Sub FormActivated(ByVal sender As Object, ByVal e As EventArgs)
            _LinkObjectsExist = GetLinkObjectsExist.Invoke()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.LinkObjectsExist))
            LinkPropertyAssignsChanged()
            LinkSingleAndTwoJointAssignsChanged()
            LinkVehRespCompAssignsChanged()
            ' RaiseCanExecuteChanged fires on a freshly built instance; the PropertyChanged that
            ' follows makes the view fetch the command again with the current flag.
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
        End Sub

        ''' <summary>
        ''' Runs only when there is no view to validate or the view validates, and then only if
        ''' OKToDisplayElementModelItem(False) agrees. SaveSharedData must come first because the
        ''' callback receives the shared SavedAssignmentType, not the instance field. For example,
        ''' with Gap saved and Hook selected, the callback receives Hook; with the two steps swapped
        ''' it would receive Gap.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
            If _View Is Nothing OrElse ValidateView(_View) Then
                If OKToDisplayElementModelItem(False) Then
                    SaveSharedData()
                    DisplayMiscellaneousAssignsLinkElements.Invoke(SavedAssignmentType)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies the instance choice into the shared field that Apply passes on and that the next
        ''' instance's constructor reads.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedAssignmentType = _AssignmentType
        End Sub

        ''' <summary>
        ''' No value in this dialog depends on units, so nothing is refreshed.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
        End Sub

        ''' <summary>
        ''' Re-announces Apply enablement through the rebuilt-command pattern described at
        ''' ApplyCommand; OK is not re-announced here.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Reads every property-type flag first, then notifies the view, then resets the selection
        ''' if its type has lost all assignments, so the view sees the new availability before any
        ''' reset. Example: with GapProperties selected and GetLinkGapPropertyAssignsExist returning
        ''' False, the Gap check calls ResetToDefaultAssignmentType and the selection becomes
        ''' AllLinkProperties. At most one check can match, since each compares against a different
        ''' enum value.
        ''' </summary>
        Private Sub LinkPropertyAssignsChanged()
            _LinearPropertyAssignsExist = GetLinkLinearPropertyAssignsExist.Invoke()
            _MultilinearElasticPropertyAssignsExist = GetLinkMultilinearElasticPropertyAssignsExist.Invoke()
            _MultilinearPlasticPropertyAssignsExist = GetLinkMultilinearPlasticPropertyAssignsExist.Invoke()
            _DamperExponentialPropertyAssignsExist = GetLinkDamperExponentialPropertyAssignsExist.Invoke()
            _DamperBilinearPropertyAssignsExist = GetLinkDamperBilinearPropertyAssignsExist.Invoke()
            _DamperFrictionSpringPropertyAssignsExist = GetLinkDamperFrictionSpringPropertyAssignsExist.Invoke()
            _GapPropertyAssignsExist = GetLinkGapPropertyAssignsExist.Invoke()
            _HookPropertyAssignsExist = GetLinkHookPropertyAssignsExist.Invoke()
            _PlasticWenPropertyAssignsExist = GetLinkPlasticWenPropertyAssignsExist.Invoke()
            _RubberIsolatorPropertyAssignsExist = GetLinkRubberIsolatorPropertyAssignsExist.Invoke()
            _FrictionIsolatorPropertyAssignsExist = GetLinkFrictionIsolatorPropertyAssignsExist.Invoke()
            _TCFrictionIsolatorPropertyAssignsExist = GetLinkTCFrictionIsolatorPropertyAssignsExist.Invoke()
            _TriplePendulumIsolatorPropertyAssignsExist = GetLinkTriplePendulumIsolatorPropertyAssignsExist.Invoke()
            _HighDampingRubberIsolatorPropertyAssignsExist = GetLinkHighDampingRubberIsolatorPropertyAssignsExist.Invoke()
            _NonePropertyAssignsExist = GetLinkNonePropertyAssignsExist.Invoke()
            ' LinkObjectsExist is announced here even though this method does not re-read it; its
            ' value is still the one from the last FormActivated.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.LinkObjectsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.LinearPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.MultilinearElasticPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.MultilinearPlasticPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.DamperExponentialPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.DamperBilinearPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.DamperFrictionSpringPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.GapPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.HookPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.PlasticWenPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.RubberIsolatorPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.FrictionIsolatorPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.TCFrictionIsolatorPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.TriplePendulumIsolatorPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.HighDampingRubberIsolatorPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.NonePropertyAssignsExist))

            ' Each check pairs one flag with its own enum member; a selection of another group's
            ' type passes every check here unchanged.
            If Not _LinearPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.LinearProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _MultilinearElasticPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.MultilinearElasticProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _MultilinearPlasticPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.MultilinearPlasticProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _DamperExponentialPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.DamperExponentialProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _DamperBilinearPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.DamperBilinearProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _DamperFrictionSpringPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.DamperFrictionSpringProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _GapPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.GapProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _HookPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.HookProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _PlasticWenPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.PlasticWenProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _RubberIsolatorPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.RubberIsolatorProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _FrictionIsolatorPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.FrictionIsolatorProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _TCFrictionIsolatorPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.TCFrictionIsolatorProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _TriplePendulumIsolatorPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.TriplePendulumIsolatorProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _HighDampingRubberIsolatorPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.HighDampingRubberIsolatorProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _NonePropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.NoneProperties Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Called at construction, on activation and whenever the vehicle response component
        ''' overwrites event fires; it resets the selection only when that type is selected and has
        ''' no assignments.
        ''' </summary>
        Private Sub LinkVehRespCompAssignsChanged()
            _VehRespCompAssignsExist = GetLinkVehRespCompAssignsExist.Invoke()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

            If Not _VehRespCompAssignsExist AndAlso
                _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Called only from DoNewActions and FormActivated, since no event handler is attached for
        ''' these two flags.
        ''' </summary>
        Private Sub LinkSingleAndTwoJointAssignsChanged()
            _SingleJointPropertyAssignsExist = GetLinkSingleJointPropertyAssignsExist.Invoke()
            _TwoJointPropertyAssignsExist = GetLinkTwoJointPropertyAssignsExist.Invoke()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.SingleJointPropertyAssignsExist))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, Boolean)(Function(obj) obj.TwoJointPropertyAssignsExist))

            If Not _SingleJointPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.SingleJointLinkProperties Then
                ResetToDefaultAssignmentType()
            End If

            If Not _TwoJointPropertyAssignsExist AndAlso
                _AssignmentType = eAssignmentType.TwoJointLinkProperties Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Sets the field directly rather than through AssignmentType, raising the same
        ''' notification. SavedAssignmentType keeps its old value until the next Apply, so a dialog
        ''' reopened without applying starts from the old saved type and is reset again if that type
        ''' is still unavailable.
        ''' </summary>
        Private Sub ResetToDefaultAssignmentType()
            _AssignmentType = eAssignmentType.AllLinkProperties
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsLinkElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
        End Sub


#End Region 'Private Methods

#Region "Delegated Commands"
        ''' <summary>
        ''' Command whose enablement is fixed at construction: CanExecute ignores its parameter and
        ''' returns the flag passed in, so a new instance is needed whenever the flag changes.
        ''' </summary>
        Public Class ApplyCommandDelegate : Inherits DelegateCommand

            Private _objectExists As Boolean

            Public Sub New(ByVal action As Action,
               ByVal objectExists As Boolean)
                MyBase.New(action)
                _objectExists = objectExists
            End Sub

            ''' <summary>
            ''' Returns the captured flag, so calling RaiseCanExecuteChanged on the same instance
            ''' cannot change the answer.
            ''' </summary>
            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return _objectExists
            End Function
        End Class

        ''' <summary>
        ''' Same fixed-enablement design as ApplyCommandDelegate, kept as a separate type for the OK
        ''' command.
        ''' </summary>
        Public Class OKCommandDelegate : Inherits DelegateCommand

            Private _objectExists As Boolean

            Public Sub New(ByVal action As Action,
               ByVal objectExists As Boolean)
                MyBase.New(action)
                _objectExists = objectExists
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return _objectExists
            End Function
        End Class
#End Region

    End Class
End Namespace
