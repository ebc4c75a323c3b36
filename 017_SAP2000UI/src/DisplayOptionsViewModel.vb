Imports System.Windows
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports System.ComponentModel

Namespace SAP2000UI
''' <summary>
''' View model for the display options dialog. Each option lives in a backing field, a bound
''' property and a shared Saved field. Adding an option means updating the shared constructor,
''' DoNewActions, SaveSharedData, Apply, both reset routines and DoOnPropertyChangedForFormUpdate.
''' CheckObjectsExist also needs updating when the option belongs to one kind of object.
''' </summary>
Public Class DisplayOptionsViewModel
    Inherits ViewModelBaseDisplay

#Region "Shared Variables"

    ''' <summary>
    ''' Runs once, before the first instance is created, and seeds the shared values from whatever
    ''' window is current then. Later dialogs start from the last values saved by Apply, not from
    ''' the current window.
    ''' </summary>
    Shared Sub New()

        'Get starting values for shared data
        Dim JointLabels As Boolean
        ' One local per option, declared in the same order as the callback arguments and the Saved
        ' fields. The Booleans start False and the two enums start at zero. A Saved field would
        ' keep that starting value if the callback left its argument untouched.
        Dim JointRestraints As Boolean
        Dim JointSprings As Boolean
        Dim JointLocalAxes As Boolean
        Dim JointInvisible As Boolean
        Dim JointNotInView As Boolean
        Dim FrameLabels As Boolean
        Dim FrameSections As Boolean
        Dim FrameReleases As Boolean
        Dim FrameLocalAxes As Boolean
        Dim FrameNotInView As Boolean
        Dim CableLabels As Boolean
        Dim CableSections As Boolean
        Dim CableNotInView As Boolean
        Dim TendonLabels As Boolean
        Dim TendonSections As Boolean
        Dim TendonLocalAxes As Boolean
        Dim TendonNotInView As Boolean
        Dim AreaLabels As Boolean
        Dim AreaSections As Boolean
        Dim AreaLocalAxes As Boolean
        Dim AreaNotInView As Boolean
        Dim SolidLabels As Boolean
        Dim SolidSections As Boolean
        Dim SolidLocalAxes As Boolean
        Dim SolidNotInView As Boolean
        Dim LinkLabels As Boolean
        Dim LinkSections As Boolean
        Dim LinkLocalAxes As Boolean
        Dim LinkNotInView As Boolean
        Dim ShrinkObjects As Boolean
        Dim FillObjects As Boolean
        Dim ShowEdges As Boolean
        Dim ShowReferenceLines As Boolean
        Dim ShowBoundingBoxes As Boolean
        Dim ExtrudeThickness As Boolean
        Dim ShowAnalysisModel As Boolean
        Dim ShowJointsOnlyForObjectsInView As Boolean
        Dim ShowGuideStructure As Boolean
        ' ViewByColorsOf and ViewType use the nested enum types declared near the end of this
        ' class. The callback therefore fills them with eViewByColorsOf and eViewType values,
        ' which are then copied into the matching Saved fields.
        Dim ViewByColorsOf As eViewByColorsOf
        Dim ViewType As eViewType
        ' Fills the locals by reference. Arguments are positional, so their order must match the
        ' callback exactly. The same holds for the calls in Apply and
        ' ResetFormToCurrentWindowSettings.
        CallBackDefinitions.GetViewMenuDisplayOptionsFromCurrentWindow(JointLabels, JointRestraints, JointSprings, JointLocalAxes, JointInvisible, JointNotInView,
        FrameLabels, FrameSections, FrameReleases, FrameLocalAxes, FrameNotInView,
        CableLabels, CableSections, CableNotInView,
        TendonLabels, TendonSections, TendonLocalAxes, TendonNotInView,
        AreaLabels, AreaSections, AreaLocalAxes, AreaNotInView,
        SolidLabels, SolidSections, SolidLocalAxes, SolidNotInView,
        LinkLabels, LinkSections, LinkLocalAxes, LinkNotInView,
        ShrinkObjects, FillObjects, ShowEdges, ShowReferenceLines, ShowBoundingBoxes,
        ExtrudeThickness, ShowAnalysisModel, ShowJointsOnlyForObjectsInView, ShowGuideStructure,
        ViewByColorsOf, ViewType)

        ' From here each local is copied into its Shared counterpart. These fields are the only
        ' state kept between dialog instances. DoNewActions reads them into each new instance, and
        ' SaveSharedData overwrites them when Apply passes validation.
        SavedJointLabels = JointLabels
        SavedJointRestraints = JointRestraints
        SavedJointSprings = JointSprings
        SavedJointLocalAxes = JointLocalAxes
        SavedJointInvisible = JointInvisible
        SavedJointNotInView = JointNotInView

        ' The other kinds of object follow the same pattern with smaller sets. Frames are the only
        ' kind with a releases option. Cables have just labels, sections and not in view. Tendons,
        ' areas, solids and links each have labels, sections, local axes and not in view. The same
        ' sets appear in every routine that lists the options.
        SavedFrameLabels = FrameLabels
        SavedFrameSections = FrameSections
        SavedFrameReleases = FrameReleases
        SavedFrameLocalAxes = FrameLocalAxes
        SavedFrameNotInView = FrameNotInView

        SavedCableLabels = CableLabels
        SavedCableSections = CableSections
        SavedCableNotInView = CableNotInView

        SavedTendonLabels = TendonLabels
        SavedTendonSections = TendonSections
        SavedTendonLocalAxes = TendonLocalAxes
        SavedTendonNotInView = TendonNotInView

        SavedAreaLabels = AreaLabels
        SavedAreaSections = AreaSections
        SavedAreaLocalAxes = AreaLocalAxes
        SavedAreaNotInView = AreaNotInView

        SavedSolidLabels = SolidLabels
        SavedSolidSections = SolidSections
        SavedSolidLocalAxes = SolidLocalAxes
        SavedSolidNotInView = SolidNotInView

        SavedLinkLabels = LinkLabels
        SavedLinkSections = LinkSections
        SavedLinkLocalAxes = LinkLocalAxes
        SavedLinkNotInView = LinkNotInView

        ' General options that belong to no kind of object. No existence or assignment check
        ' touches their instance fields, so what is saved here is exactly what the next dialog
        ' shows.
        SavedShrinkObjects = ShrinkObjects
        SavedFillObjects = FillObjects
        SavedShowEdges = ShowEdges
        SavedShowReferenceLines = ShowReferenceLines
        SavedShowBoundingBoxes = ShowBoundingBoxes
        SavedExtrudeThickness = ExtrudeThickness
        SavedShowAnalysisModel = ShowAnalysisModel
        SavedShowJointsOnlyForObjectsInView = ShowJointsOnlyForObjectsInView
        SavedShowGuideStructure = ShowGuideStructure
        SavedViewByColorsOf = ViewByColorsOf
        SavedViewType = ViewType
    End Sub

#End Region

    ''' <summary>
    ''' Used when no action is specified, so the base receives eViewAction.NotSpecified. By the time
    ''' either constructor body runs, the shared constructor has already filled the Saved fields, so
    ''' DoNewActions always has values to copy.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Forwards the caller's eViewAction to the base unchanged and then runs the same DoNewActions.
    ''' Both constructors therefore produce an identically initialised dialog apart from that
    ''' action.
    ''' </summary>
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Shared by both constructors. Fields are assigned directly rather than through the
    ''' properties, so no change notifications go out before the view exists.
    ''' </summary>
    Private Sub DoNewActions()
        'Set form controls to shared data
        _JointLabels = SavedJointLabels
        ' The saved restraint and spring values are provisional. The assignment checks further
        ' down, and again in FormActivated, clear them when the model has no restraint or spring
        ' assignments.
        _JointRestraints = SavedJointRestraints
        _JointSprings = SavedJointSprings
        _JointLocalAxes = SavedJointLocalAxes
        _JointInvisible = SavedJointInvisible
        _JointNotInView = SavedJointNotInView
        _FrameLabels = SavedFrameLabels
        _FrameSections = SavedFrameSections
        _FrameReleases = SavedFrameReleases
        _FrameLocalAxes = SavedFrameLocalAxes
        _FrameNotInView = SavedFrameNotInView
        _CableLabels = SavedCableLabels
        _CableSections = SavedCableSections
        _CableNotInView = SavedCableNotInView
        _TendonLabels = SavedTendonLabels
        _TendonSections = SavedTendonSections
        _TendonLocalAxes = SavedTendonLocalAxes
        _TendonNotInView = SavedTendonNotInView
        _AreaLabels = SavedAreaLabels
        _AreaSections = SavedAreaSections
        _AreaLocalAxes = SavedAreaLocalAxes
        _AreaNotInView = SavedAreaNotInView
        _SolidLabels = SavedSolidLabels
        _SolidSections = SavedSolidSections
        _SolidLocalAxes = SavedSolidLocalAxes
        _SolidNotInView = SavedSolidNotInView
        _LinkLabels = SavedLinkLabels
        _LinkSections = SavedLinkSections
        _LinkLocalAxes = SavedLinkLocalAxes
        _LinkNotInView = SavedLinkNotInView
        ' General options are copied without any later adjustment in this method or in
        ' FormActivated.
        _ShrinkObjects = SavedShrinkObjects
        _FillObjects = SavedFillObjects
        _ShowEdges = SavedShowEdges
        _ShowReferenceLines = SavedShowReferenceLines
        _ShowBoundingBoxes = SavedShowBoundingBoxes
        _ExtrudeThickness = SavedExtrudeThickness
        _ShowAnalysisModel = SavedShowAnalysisModel
        _ShowJointsOnlyForObjectsInView = SavedShowJointsOnlyForObjectsInView
        _ShowGuideStructure = SavedShowGuideStructure
        ' Writing _ViewByColorsOf directly skips the property setter and its Select Groups update.
        ' That update happens later through FormActivated, which calls
        ' DoOnPropertyChangedForFormUpdate.
        _ViewByColorsOf = SavedViewByColorsOf
        _ViewType = SavedViewType

        ' Always starts unticked, whatever was used last time; it is not part of the shared saved
        ' state.
        _ApplyToAllWindows = False

        ' The view must exist before the Activated handler is attached below. If View is still
        ' Nothing, the dialog gets no refresh on activation but still runs FormActivated once.
        CreateView(ViewEnum.DisplayOptions, Nothing)

        ' Each event re-runs the matching check while the dialog is open. Removing the last
        ' restraint, spring or release assignment therefore clears that option and notifies its
        ' binding without waiting for the next activation.
        AddHandler Events.JointRestraintAssignsChanged, AddressOf JointRestraintAssignsChanged
        AddHandler Events.JointSpringAssignsChanged, AddressOf JointSpringAssignsChanged
        AddHandler Events.FrameReleasesPartialFixityAssignsChanged,
            AddressOf FrameReleaseAssignsChanged
        ' Run once now so the assignment flags and the options that depend on them are right
        ' before the first activation.
        JointRestraintAssignsChanged()
        JointSpringAssignsChanged()
        FrameReleaseAssignsChanged()

        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If

        ' FormActivated ignores both of its arguments, so Nothing is passed for sender and e. This
        ' first run reads the existence flags, clears the options of absent kinds of object and
        ' raises every option notification.
        FormActivated(Nothing, Nothing)

        ' Cleared last so that the CheckObjectsExist run from FormActivated above still sees
        ' formLoading as True. Moving this earlier would turn joint restraints and springs on each
        ' time the dialog opens on a model with joints.
        formLoading = False
    End Sub

#Region "Display Option Variables and Properties"

    Private _JointLabels As Boolean
    ''' <summary>
    ''' Bound to the joint labels option. Like every option setter below, it only stores the value
    ''' and notifies. Nothing reaches the model until Apply copies the fields to the Saved values
    ''' and passes those to the callback.
    ''' </summary>
    Public Property JointLabels As Boolean
        Get
            Return _JointLabels
        End Get
        Set(ByVal value As Boolean)
            _JointLabels = value
            ' The property name comes from a lambda rather than a string, so a rename keeps the
            ' notification correct. Every setter raises the notification even when the value is
            ' unchanged.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointLabels))
        End Set
    End Property

    ''' <summary>
    ''' Written by the user through this property. It is also written directly, without this setter,
    ''' by CheckObjectsExist, JointRestraintAssignsChanged, DoNewActions and both reset routines.
    ''' </summary>
    Private _JointRestraints As Boolean
    Public Property JointRestraints As Boolean
        Get
            Return _JointRestraints
        End Get
        Set(ByVal value As Boolean)
            _JointRestraints = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointRestraints))
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rules as JointRestraints. Here JointSpringAssignsChanged does the clearing
    ''' when the model has no spring assignments.
    ''' </summary>
    Private _JointSprings As Boolean
    Public Property JointSprings As Boolean
        Get
            Return _JointSprings
        End Get
        Set(ByVal value As Boolean)
            _JointSprings = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointSprings))
        End Set
    End Property

    Private _JointLocalAxes As Boolean
    Public Property JointLocalAxes As Boolean
        Get
            Return _JointLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _JointLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointLocalAxes))
        End Set
    End Property

    ''' <summary>
    ''' ResetFormToDefaultValues sets this True, along with JointRestraints and JointSprings. Every
    ''' other joint option defaults to False.
    ''' </summary>
    Private _JointInvisible As Boolean
    Public Property JointInvisible As Boolean
        Get
            Return _JointInvisible
        End Get
        Set(ByVal value As Boolean)
            _JointInvisible = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointInvisible))
        End Set
    End Property

    Private _JointNotInView As Boolean
    Public Property JointNotInView As Boolean
        Get
            Return _JointNotInView
        End Get
        Set(ByVal value As Boolean)
            _JointNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointNotInView))
        End Set
    End Property

    Private _FrameLabels As Boolean
    Public Property FrameLabels As Boolean
        Get
            Return _FrameLabels
        End Get
        Set(ByVal value As Boolean)
            _FrameLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameLabels))
        End Set
    End Property

    Private _FrameSections As Boolean
    Public Property FrameSections As Boolean
        Get
            Return _FrameSections
        End Get
        Set(ByVal value As Boolean)
            _FrameSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameSections))
        End Set
    End Property

    ''' <summary>
    ''' Cleared directly by FrameReleaseAssignsChanged when the model has no release or partial
    ''' fixity assignments. CheckObjectsExist also clears it when no frames exist.
    ''' </summary>
    Private _FrameReleases As Boolean
    Public Property FrameReleases As Boolean
        Get
            Return _FrameReleases
        End Get
        Set(ByVal value As Boolean)
            _FrameReleases = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameReleases))
        End Set
    End Property

    Private _FrameLocalAxes As Boolean
    Public Property FrameLocalAxes As Boolean
        Get
            Return _FrameLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _FrameLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameLocalAxes))
        End Set
    End Property

    Private _FrameNotInView As Boolean
    Public Property FrameNotInView As Boolean
        Get
            Return _FrameNotInView
        End Get
        Set(ByVal value As Boolean)
            _FrameNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameNotInView))
        End Set
    End Property

    Private _CableLabels As Boolean
    Public Property CableLabels As Boolean
        Get
            Return _CableLabels
        End Get
        Set(ByVal value As Boolean)
            _CableLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableLabels))
        End Set
    End Property

    Private _CableSections As Boolean
    Public Property CableSections As Boolean
        Get
            Return _CableSections
        End Get
        Set(ByVal value As Boolean)
            _CableSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableSections))
        End Set
    End Property

    Private _CableNotInView As Boolean
    Public Property CableNotInView As Boolean
        Get
            Return _CableNotInView
        End Get
        Set(ByVal value As Boolean)
            _CableNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableNotInView))
        End Set
    End Property

    Private _TendonLabels As Boolean
    Public Property TendonLabels As Boolean
        Get
            Return _TendonLabels
        End Get
        Set(ByVal value As Boolean)
            _TendonLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonLabels))
        End Set
    End Property

    Private _TendonSections As Boolean
    Public Property TendonSections As Boolean
        Get
            Return _TendonSections
        End Get
        Set(ByVal value As Boolean)
            _TendonSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonSections))
        End Set
    End Property

    Private _TendonLocalAxes As Boolean
    Public Property TendonLocalAxes As Boolean
        Get
            Return _TendonLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _TendonLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonLocalAxes))
        End Set
    End Property

    Private _TendonNotInView As Boolean
    Public Property TendonNotInView As Boolean
        Get
            Return _TendonNotInView
        End Get
        Set(ByVal value As Boolean)
            _TendonNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonNotInView))
        End Set
    End Property

    Private _AreaLabels As Boolean
    Public Property AreaLabels As Boolean
        Get
            Return _AreaLabels
        End Get
        Set(ByVal value As Boolean)
            _AreaLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaLabels))
        End Set
    End Property

    Private _AreaSections As Boolean
    Public Property AreaSections As Boolean
        Get
            Return _AreaSections
        End Get
        Set(ByVal value As Boolean)
            _AreaSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaSections))
        End Set
    End Property

    Private _AreaLocalAxes As Boolean
    Public Property AreaLocalAxes As Boolean
        Get
            Return _AreaLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _AreaLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaLocalAxes))
        End Set
    End Property

    Private _AreaNotInView As Boolean
    Public Property AreaNotInView As Boolean
        Get
            Return _AreaNotInView
        End Get
        Set(ByVal value As Boolean)
            _AreaNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaNotInView))
        End Set
    End Property

    Private _SolidLabels As Boolean
    Public Property SolidLabels As Boolean
        Get
            Return _SolidLabels
        End Get
        Set(ByVal value As Boolean)
            _SolidLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidLabels))
        End Set
    End Property

    Private _SolidSections As Boolean
    Public Property SolidSections As Boolean
        Get
            Return _SolidSections
        End Get
        Set(ByVal value As Boolean)
            _SolidSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidSections))
        End Set
    End Property

    Private _SolidLocalAxes As Boolean
    Public Property SolidLocalAxes As Boolean
        Get
            Return _SolidLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _SolidLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidLocalAxes))
        End Set
    End Property

    Private _SolidNotInView As Boolean
    Public Property SolidNotInView As Boolean
        Get
            Return _SolidNotInView
        End Get
        Set(ByVal value As Boolean)
            _SolidNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidNotInView))
        End Set
    End Property

    Private _LinkLabels As Boolean
    Public Property LinkLabels As Boolean
        Get
            Return _LinkLabels
        End Get
        Set(ByVal value As Boolean)
            _LinkLabels = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkLabels))
        End Set
    End Property

    Private _LinkSections As Boolean
    Public Property LinkSections As Boolean
        Get
            Return _LinkSections
        End Get
        Set(ByVal value As Boolean)
            _LinkSections = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkSections))
        End Set
    End Property

    Private _LinkLocalAxes As Boolean
    Public Property LinkLocalAxes As Boolean
        Get
            Return _LinkLocalAxes
        End Get
        Set(ByVal value As Boolean)
            _LinkLocalAxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkLocalAxes))
        End Set
    End Property

    Private _LinkNotInView As Boolean
    Public Property LinkNotInView As Boolean
        Get
            Return _LinkNotInView
        End Get
        Set(ByVal value As Boolean)
            _LinkNotInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkNotInView))
        End Set
    End Property

    ''' <summary>
    ''' The options from here to ShowGuideStructure are general. No existence or assignment check
    ''' changes them, so they change only through the user, the two reset routines or DoNewActions.
    ''' </summary>
    Private _ShrinkObjects As Boolean
    Public Property ShrinkObjects As Boolean
        Get
            Return _ShrinkObjects
        End Get
        Set(ByVal value As Boolean)
            _ShrinkObjects = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShrinkObjects))
        End Set
    End Property

    Private _FillObjects As Boolean
    Public Property FillObjects As Boolean
        Get
            Return _FillObjects
        End Get
        Set(ByVal value As Boolean)
            _FillObjects = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FillObjects))
        End Set
    End Property

    Private _ShowEdges As Boolean
    Public Property ShowEdges As Boolean
        Get
            Return _ShowEdges
        End Get
        Set(ByVal value As Boolean)
            _ShowEdges = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowEdges))
        End Set
    End Property

    Private _ShowReferenceLines As Boolean
    Public Property ShowReferenceLines As Boolean
        Get
            Return _ShowReferenceLines
        End Get
        Set(ByVal value As Boolean)
            _ShowReferenceLines = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowReferenceLines))
        End Set
    End Property

    Private _ShowBoundingBoxes As Boolean
    Public Property ShowBoundingBoxes As Boolean
        Get
            Return _ShowBoundingBoxes
        End Get
        Set(ByVal value As Boolean)
            _ShowBoundingBoxes = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowBoundingBoxes))
        End Set
    End Property

    ''' <summary>
    ''' Stored, saved and applied like the others. Nothing in this class ties it to ViewType, so it
    ''' keeps its value whichever view type is selected.
    ''' </summary>
    Private _ExtrudeThickness As Boolean
    Public Property ExtrudeThickness As Boolean
        Get
            Return _ExtrudeThickness
        End Get
        Set(ByVal value As Boolean)
            _ExtrudeThickness = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ExtrudeThickness))
        End Set
    End Property

    Private _ShowAnalysisModel As Boolean
    Public Property ShowAnalysisModel As Boolean
        Get
            Return _ShowAnalysisModel
        End Get
        Set(ByVal value As Boolean)
            _ShowAnalysisModel = value
            OnPropertyChanged(
        cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowAnalysisModel))
        End Set
    End Property

    Private _ShowJointsOnlyForObjectsInView As Boolean
    Public Property ShowJointsOnlyForObjectsInView As Boolean
        Get
            Return _ShowJointsOnlyForObjectsInView
        End Get
        Set(ByVal value As Boolean)
            _ShowJointsOnlyForObjectsInView = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowJointsOnlyForObjectsInView))
        End Set
    End Property

    Private _ShowGuideStructure As Boolean
    Public Property ShowGuideStructure As Boolean
        Get
            Return _ShowGuideStructure
        End Get
        Set(ByVal value As Boolean)
            _ShowGuideStructure = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowGuideStructure))
        End Set
    End Property

    ''' <summary>
    ''' The colouring choice. Of all the option setters, only this one does more than store the
    ''' value and notify.
    ''' </summary>
    Private _ViewByColorsOf As eViewByColorsOf
    Public Property ViewByColorsOf As eViewByColorsOf
        Get
            Return _ViewByColorsOf
        End Get
        Set(ByVal value As eViewByColorsOf)
            _ViewByColorsOf = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, eViewByColorsOf)(Function(obj) obj.ViewByColorsOf))
            ' Keeps the Select Groups command in step with the chosen colouring.
            SetSelectedGroupsOptionSelected()
        End Set
    End Property

    ''' <summary>
    ''' The view type choice. ResetFormToDefaultValues selects Standard; otherwise the value comes
    ''' from the Saved field or from the current window.
    ''' </summary>
    Private _ViewType As eViewType
    Public Property ViewType As eViewType
        Get
            Return _ViewType
        End Get
        Set(ByVal value As eViewType)
            _ViewType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, eViewType)(Function(obj) obj.ViewType))
        End Set
    End Property

    ''' <summary>
    ''' Per instance only. It has no Saved counterpart, and DoNewActions starts it False. Apply
    ''' passes this field itself, not a Saved copy, as the final callback argument and then clears
    ''' it.
    ''' </summary>
    Private _ApplyToAllWindows As Boolean
    Public Property ApplyToAllWindows As Boolean
        Get
            Return _ApplyToAllWindows
        End Get
        Set(ByVal value As Boolean)
            _ApplyToAllWindows = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ApplyToAllWindows))
        End Set
    End Property

    ''' <summary>
    ''' Private Shared, so every instance reads and writes this same set. Only the shared
    ''' constructor and SaveSharedData write them. Because SaveSharedData runs inside Apply's
    ''' validation check, a failed validation leaves the set untouched.
    ''' </summary>
    Private Shared SavedJointLabels As Boolean
    Private Shared SavedJointRestraints As Boolean
    Private Shared SavedJointSprings As Boolean
    Private Shared SavedJointLocalAxes As Boolean
    Private Shared SavedJointInvisible As Boolean
    Private Shared SavedJointNotInView As Boolean

    Private Shared SavedFrameLabels As Boolean
    Private Shared SavedFrameSections As Boolean
    Private Shared SavedFrameReleases As Boolean
    Private Shared SavedFrameLocalAxes As Boolean
    Private Shared SavedFrameNotInView As Boolean

    Private Shared SavedCableLabels As Boolean
    Private Shared SavedCableSections As Boolean
    Private Shared SavedCableNotInView As Boolean

    Private Shared SavedTendonLabels As Boolean
    Private Shared SavedTendonSections As Boolean
    Private Shared SavedTendonLocalAxes As Boolean
    Private Shared SavedTendonNotInView As Boolean

    Private Shared SavedAreaLabels As Boolean
    Private Shared SavedAreaSections As Boolean
    Private Shared SavedAreaLocalAxes As Boolean
    Private Shared SavedAreaNotInView As Boolean

    Private Shared SavedSolidLabels As Boolean
    Private Shared SavedSolidSections As Boolean
    Private Shared SavedSolidLocalAxes As Boolean
    Private Shared SavedSolidNotInView As Boolean

    Private Shared SavedLinkLabels As Boolean
    Private Shared SavedLinkSections As Boolean
    Private Shared SavedLinkLocalAxes As Boolean
    Private Shared SavedLinkNotInView As Boolean

    Private Shared SavedShrinkObjects As Boolean
    Private Shared SavedFillObjects As Boolean
    Private Shared SavedShowEdges As Boolean
    Private Shared SavedShowReferenceLines As Boolean
    Private Shared SavedShowBoundingBoxes As Boolean
    Private Shared SavedExtrudeThickness As Boolean
    Private Shared SavedShowAnalysisModel As Boolean
    Private Shared SavedShowJointsOnlyForObjectsInView As Boolean
    Private Shared SavedShowGuideStructure As Boolean
    Private Shared SavedViewByColorsOf As eViewByColorsOf
    ''' <summary>
    ''' Both enum values are saved as chosen. DoNewActions copies them back without checking them
    ''' against the declared members.
    ''' </summary>
    Private Shared SavedViewType As eViewType


#End Region

#Region "Object Exist Variables and Properties"

    ''' <summary>
    ''' The existence flags have getters only, so bindings can read them but never set them.
    ''' CheckObjectsExist is their only writer and refreshes all seven on each call.
    ''' </summary>
    Private _JointObjectsExist As Boolean
    Public ReadOnly Property JointObjectsExist As Boolean
        Get
            Return _JointObjectsExist
        End Get
    End Property

    Private _FrameObjectsExist As Boolean
    Public ReadOnly Property FrameObjectsExist As Boolean
        Get
            Return _FrameObjectsExist
        End Get
    End Property

    Private _CableObjectsExist As Boolean
    Public ReadOnly Property CableObjectsExist As Boolean
        Get
            Return _CableObjectsExist
        End Get
    End Property

    Private _TendonObjectsExist As Boolean
    Public ReadOnly Property TendonObjectsExist As Boolean
        Get
            Return _TendonObjectsExist
        End Get
    End Property

    Private _AreaObjectsExist As Boolean
    Public ReadOnly Property AreaObjectsExist As Boolean
        Get
            Return _AreaObjectsExist
        End Get
    End Property

    Private _SolidObjectsExist As Boolean
    Public ReadOnly Property SolidObjectsExist As Boolean
        Get
            Return _SolidObjectsExist
        End Get
    End Property

    ''' <summary>
    ''' The field and the property order their words differently. Notifications must use the
    ''' property name LinkObjectsOrLinkElementsExist, which CheckObjectsExist takes from the lambda.
    ''' </summary>
    Private _LinkOrLinkElementsObjectsExist As Boolean
    Public ReadOnly Property LinkObjectsOrLinkElementsExist As Boolean
        Get
            Return _LinkOrLinkElementsObjectsExist
        End Get
    End Property

    ''' <summary>
    ''' Each assignment flag is written only by its own ...AssignsChanged routine. That routine
    ''' notifies the flag every time it runs, whether or not the value changed.
    ''' </summary>
    Private _JointRestraintAssignsExist As Boolean
    Public ReadOnly Property JointRestraintAssignsExist As Boolean
        Get
            Return _JointRestraintAssignsExist
        End Get
    End Property

    Private _JointSpringAssignsExist As Boolean
    Public ReadOnly Property JointSpringAssignsExist As Boolean
        Get
            Return _JointSpringAssignsExist
        End Get
    End Property

    Private _FrameReleaseAssignsExist As Boolean
    Public ReadOnly Property FrameReleaseAssignsExist As Boolean
        Get
            Return _FrameReleaseAssignsExist
        End Get
    End Property

#End Region

#Region "Command Properties and Variables"

    ''' <summary>
    ''' Written only by SetSelectedGroupsOptionSelected, which the ViewByColorsOf setter and
    ''' DoOnPropertyChangedForFormUpdate call.
    ''' </summary>
    Private _SelectedGroupsOptionSelected As Boolean
    ''' <summary>
    ''' A new command is built on every read and captures _SelectedGroupsOptionSelected at that
    ''' moment, so its CanExecute never changes afterwards. The button is enabled or disabled again
    ''' only when OnPropertyChanged for SelectGroupsCommand makes the binding read this property
    ''' again.
    ''' </summary>
    Public ReadOnly Property SelectGroupsCommand As SelectGroupsCommandDelegate
        Get
            ' AddressOf SelectGroups binds the command to this instance. Executing it runs
            ' SelectGroups, which hands the group choice to the callback.
            Return New SelectGroupsCommandDelegate(AddressOf SelectGroups, _SelectedGroupsOptionSelected)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            ' A plain DelegateCommand built again on each read. Executing it runs
            ' ResetFormToDefaultValues, which ends by raising every option notification.
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            ' Uses the nested command type whose CanExecute always returns True, so this reset is
            ' available whatever state the form is in.
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property

#End Region

#Region "Display Options and Uniform Load Properties Specific to Command Properties"

    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' The lambda calls Apply with no argument, so fromOK keeps its default value of False
            ' on this path.
            Return New ApplyCommandDelegate(Sub()
                                                Apply()
                                            End Sub)
        End Get
    End Property

    Public ReadOnly Property OKCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf OK)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The dialog stays usable while points are being picked on screen.
    ''' </summary>
    Public Overrides ReadOnly Property IsDisabledWhenPickingPointsOnScreen As Boolean
        Get
            Return False
        End Get
    End Property

#Region "Translation"

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            ' Key that scopes this dialog's lookups. Each txt property below calls GetTranslation
            ' with its English text on every read, so this class caches no translated text.
            Return "DisplayOptions"
        End Get
    End Property

    Public ReadOnly Property txtDisplayOptions As String
        Get
            Return GetTranslation("Display Options")
        End Get
    End Property

    Public ReadOnly Property txtObjectOptions As String
        Get
            Return GetTranslation("Object Options")
        End Get
    End Property

    Public ReadOnly Property txtGeneralOptions As String
        Get
            Return GetTranslation("General Options")
        End Get
    End Property

    Public ReadOnly Property txtJoints As String
        Get
            Return GetTranslation("Joints")
        End Get
    End Property

    Public ReadOnly Property txtFrames As String
        Get
            Return GetTranslation("Frames")
        End Get
    End Property

    Public ReadOnly Property txtCables As String
        Get
            Return GetTranslation("Cables")
        End Get
    End Property

    Public ReadOnly Property txtTendons As String
        Get
            Return GetTranslation("Tendons")
        End Get
    End Property

    Public ReadOnly Property txtAreas As String
        Get
            Return GetTranslation("Areas")
        End Get
    End Property

    Public ReadOnly Property txtSolids As String
        Get
            Return GetTranslation("Solids")
        End Get
    End Property

    Public ReadOnly Property txtLinks As String
        Get
            Return GetTranslation("Links")
        End Get
    End Property

    Public ReadOnly Property txtGeneral As String
        Get
            Return GetTranslation("General")
        End Get
    End Property

    Public ReadOnly Property txtViewbyColorsof As String
        Get
            Return GetTranslation("View by Colors of")
        End Get
    End Property

    Public ReadOnly Property txtMiscellaneous As String
        Get
            Return GetTranslation("Miscellaneous")
        End Get
    End Property

    Public ReadOnly Property txtViewType As String
        Get
            Return GetTranslation("View Type")
        End Get
    End Property

    Public ReadOnly Property txtLabels As String
        Get
            Return GetTranslation("Labels")
        End Get
    End Property

    Public ReadOnly Property txtRestraints As String
        Get
            Return GetTranslation("Restraints")
        End Get
    End Property

    Public ReadOnly Property txtSprings As String
        Get
            Return GetTranslation("Springs")
        End Get
    End Property

    Public ReadOnly Property txtLocalAxes As String
        Get
            Return GetTranslation("Local Axes")
        End Get
    End Property

    Public ReadOnly Property txtInvisible As String
        Get
            Return GetTranslation("Invisible")
        End Get
    End Property

    Public ReadOnly Property txtNotinView As String
        Get
            Return GetTranslation("Not in View")
        End Get
    End Property

    Public ReadOnly Property txtSections As String
        Get
            Return GetTranslation("Sections")
        End Get
    End Property

    Public ReadOnly Property txtReleases As String
        Get
            Return GetTranslation("Releases")
        End Get
    End Property

    Public ReadOnly Property txtShrinkObjects As String
        Get
            Return GetTranslation("Shrink Objects")
        End Get
    End Property

    Public ReadOnly Property txtFillObjects As String
        Get
            Return GetTranslation("Fill Objects")
        End Get
    End Property

    Public ReadOnly Property txtShowEdges As String
        Get
            Return GetTranslation("Show Edges")
        End Get
    End Property

    Public ReadOnly Property txtShowReferenceLines As String
        Get
            Return GetTranslation("Show Reference Lines")
        End Get
    End Property

    Public ReadOnly Property txtShowBoundingBoxes As String
        Get
            Return GetTranslation("Show Bounding Boxes")
        End Get
    End Property

    Public ReadOnly Property txtExtrudeThickness As String
        Get
            ' The property name is shorter than its text. GetTranslation receives the full phrase,
            ' not the property name.
            Return GetTranslation("Show Frame Section Thickness in Extruded View")
        End Get
    End Property

    Public ReadOnly Property txtObjects As String
        Get
            Return GetTranslation("Objects")
        End Get
    End Property

    Public ReadOnly Property txtMaterials As String
        Get
            Return GetTranslation("Materials")
        End Get
    End Property

    Public ReadOnly Property txtColorPrinter As String
        Get
            Return GetTranslation("Color Printer")
        End Get
    End Property

    Public ReadOnly Property txtWhiteBackgroundBlackObjects As String
        Get
            Return GetTranslation("White Background, Black Objects")
        End Get
    End Property

    Public ReadOnly Property txtSelectedGroups As String
        Get
            Return GetTranslation("Selected Groups")
        End Get
    End Property

    Public ReadOnly Property txtSelectGroups As String
        Get
            Return GetTranslation("Select Groups...")
        End Get
    End Property

    Public ReadOnly Property txtShowAnalysisModelIfAvailable As String
        Get
            Return GetTranslation("Show Analysis Model (If Available)")
        End Get
    End Property

    Public ReadOnly Property txtShowJointsOnlyforObjectsinView As String
        Get
            Return GetTranslation("Show Joints Only for Objects in View")
        End Get
    End Property

    Public ReadOnly Property txtShowGuideStructure As String
        Get
            Return GetTranslation("Show Guide Structure")
        End Get
    End Property

    Public ReadOnly Property txtStandard As String
        Get
            Return GetTranslation("Standard")
        End Get
    End Property

    Public ReadOnly Property txtOffset As String
        Get
            Return GetTranslation("Offset")
        End Get
    End Property

    Public ReadOnly Property txtExtrude As String
        Get
            Return GetTranslation("Extrude")
        End Get
    End Property

    Public ReadOnly Property txtApplytoAllWindows As String
        Get
            Return GetTranslation("Apply to All Windows")
        End Get
    End Property

    Public ReadOnly Property txtResetFormtoCurrentWindowSettings As String
        Get
            Return GetTranslation("Reset Form to Current Window Settings")
        End Get
    End Property

#End Region

#Region "Help"

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            ' Each help override returns one fixed member, so the topic shown never depends on the
            ' form's state.
            Return eSAP2000HelpTopic.HID_DIALOG_DISPLAY_OPTIONS_DISPLAY_OPTIONS
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayOptions
        End Get
    End Property

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' The numeric values, not the declaration order, are what the callbacks receive and what the
    ''' shared fields hold. Keep each value as it is when reordering the members.
    ''' </summary>
    Public Enum eViewByColorsOf
        ''' <summary>
        ''' Each cDescription text is the member's English display text. It is attached through the
        ''' nested cDescriptionAttribute class below.
        ''' </summary>
        <cDescription("Objects")> Objects = 1
        <cDescription("Sections")> Sections = 2
        <cDescription("Materials")> Materials = 3
        <cDescription("Color Printer")> ColorPrinter = 6
        <cDescription("White Background, Black Objects")> WhiteBackgroundBlackObjects = 5
        <cDescription("Selected Groups")> SelectedGroups = 4
    End Enum

    Public Enum eViewType
        ''' <summary>
        ''' Standard is the value ResetFormToDefaultValues selects. This enum starts at zero,
        ''' whereas eViewByColorsOf starts at one.
        ''' </summary>
        <cDescription("Objects")> Standard = 0
        <cDescription("Sections")> Offset = 1
        <cDescription("Materials")> Extrude = 2
    End Enum

#End Region

#Region "Private Routines Specific to Display Options Form"

    ''' <summary>
    ''' True from construction until the last step of DoNewActions and never set True again. Only
    ''' the CheckObjectsExist call made during construction sees it as True.
    ''' </summary>
    Private formLoading As Boolean = True

    ''' <summary>
    ''' Handler for the window's Activated event, also called once from DoNewActions. Re-reads which
    ''' kinds of object and which assignments exist, since the model may have changed while the
    ''' dialog was inactive.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As EventArgs)
        CheckObjectsExist()
        ' These must follow CheckObjectsExist. It may set _JointRestraints and _JointSprings to
        ' True, and these checks turn them back off when no restraint or spring assignments exist.
        JointRestraintAssignsChanged()
        JointSpringAssignsChanged()
        FrameReleaseAssignsChanged()
        ' CheckObjectsExist and the assignment checks write the backing fields directly. This
        ' raises change notifications for every option so the bound controls match the fields.
        DoOnPropertyChangedForFormUpdate()
        ' Raises on a new ApplyCommand instance. The OnPropertyChanged that follows is what
        ' refreshes the binding; the same holds for OKCommand below.
        Me.ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        Me.OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, DelegateCommand)(Function(obj) obj.OKCommand))
    End Sub

    ''' <summary>
    ''' Refreshes the existence flags and overwrites the options of any kind of object that is
    ''' absent. Writes fields only; callers raise the option notifications afterwards.
    ''' </summary>
    Private Sub CheckObjectsExist()
        ' Example: the dialog opens on a model with joints, so the first call goes from False to
        ' True, but formLoading blocks any change. If every joint is then deleted, the next call
        ' clears all six joint options. If joints are added back, the following call goes from
        ' False to True again, and because formLoading is now False it turns restraints and
        ' springs on.
        Dim prevJointObjectsExist As Boolean = _JointObjectsExist
        ' Each query runs on every call. The callbacks decide what exists; this class only stores
        ' their answers.
        _JointObjectsExist = CallBackDefinitions.GetPointObjectsExist()
        _FrameObjectsExist = CallBackDefinitions.GetFrameObjectsExist()
        _CableObjectsExist = CallBackDefinitions.GetCableObjectsExist()
        _TendonObjectsExist = CallBackDefinitions.GetTendonObjectsExist()
        _AreaObjectsExist = CallBackDefinitions.GetAreaObjectsExist()
        _SolidObjectsExist = CallBackDefinitions.GetSolidObjectsExist()
        _LinkOrLinkElementsObjectsExist = CallBackDefinitions.GetLinkObjectsOrLinkElementsExist()
        ' All seven existence flags are notified on every call, even when unchanged, and before
        ' any option field below is adjusted.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidObjectsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkObjectsOrLinkElementsExist))
        ' prevJointObjectsExist starts False on the first call. During construction, joints that
        ' already exist therefore look like a False-to-True change. The formLoading check keeps
        ' that first pass from forcing restraints and springs on.
        If prevJointObjectsExist = False AndAlso _JointObjectsExist = True Then
            If formLoading = False Then
                ' Both are set on the fields only. When this runs from a reset routine, no
                ' assignment check follows, so both stay True until the next activation or
                ' assignment event.
                _JointRestraints = True
                _JointSprings = True
            End If
        ElseIf _JointObjectsExist = False Then
            _JointLabels = False
            _JointRestraints = False
            _JointSprings = False
            _JointLocalAxes = False
            _JointInvisible = False
            _JointNotInView = False
        End If
        ' The other kinds of object have only this clearing branch. When they reappear, their
        ' options stay False until the user ticks them again. Example: with no frames, all five
        ' frame options become False.
        If _FrameObjectsExist = False Then
            _FrameLabels = False
            _FrameSections = False
            _FrameReleases = False
            _FrameLocalAxes = False
            _FrameNotInView = False
        End If
        If _CableObjectsExist = False Then
            _CableLabels = False
            _CableSections = False
            _CableNotInView = False
        End If
        If _TendonObjectsExist = False Then
            _TendonLabels = False
            _TendonSections = False
            _TendonLocalAxes = False
            _TendonNotInView = False
        End If
        If _AreaObjectsExist = False Then
            _AreaLabels = False
            _AreaSections = False
            _AreaLocalAxes = False
            _AreaNotInView = False
        End If
        If _SolidObjectsExist = False Then
            _SolidLabels = False
            _SolidSections = False
            _SolidLocalAxes = False
            _SolidNotInView = False
        End If
        ' Link options depend on the single flag returned by GetLinkObjectsOrLinkElementsExist.
        If _LinkOrLinkElementsObjectsExist = False Then
            _LinkLabels = False
            _LinkSections = False
            _LinkLocalAxes = False
            _LinkNotInView = False
        End If
    End Sub

    'Apply is defined in ViewModelBaseDisplay.vb

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, the options are applied without validation. With a view, ValidateView must
        ' pass or nothing is saved or applied.
        If (_View Is Nothing) OrElse ValidateView(_View) = True Then
            ' Must come before the callback, which is passed the Saved values, not the backing
            ' fields. It also makes these values the starting point for the next dialog.
            SaveSharedData()
            ' The callback receives the Saved values in the same positional order as
            ' GetViewMenuDisplayOptionsFromCurrentWindow, with _ApplyToAllWindows added as one
            ' extra final argument.
            CallBackDefinitions.SetViewMenuDisplayOptions(SavedJointLabels, SavedJointRestraints, SavedJointSprings,
                                                          SavedJointLocalAxes, SavedJointInvisible, SavedJointNotInView,
                                                          SavedFrameLabels, SavedFrameSections, SavedFrameReleases,
                                                          SavedFrameLocalAxes, SavedFrameNotInView,
                                                          SavedCableLabels, SavedCableSections, SavedCableNotInView,
                                                          SavedTendonLabels, SavedTendonSections, SavedTendonLocalAxes,
                                                          SavedTendonNotInView,
                                                          SavedAreaLabels, SavedAreaSections, SavedAreaLocalAxes,
                                                          SavedAreaNotInView,
                                                          SavedSolidLabels, SavedSolidSections, SavedSolidLocalAxes,
                                                          SavedSolidNotInView, SavedLinkLabels, SavedLinkSections,
                                                          SavedLinkLocalAxes, SavedLinkNotInView, SavedShrinkObjects,
                                                          SavedFillObjects, SavedShowEdges, SavedShowReferenceLines,
                                                          SavedShowBoundingBoxes, SavedExtrudeThickness,
                                                          SavedShowAnalysisModel, SavedShowJointsOnlyForObjectsInView,
                                                          SavedShowGuideStructure, SavedViewByColorsOf, SavedViewType,
                                                          _ApplyToAllWindows)
            ' Apply to all windows is one-shot. It is cleared after every apply, so the next apply
            ' affects only the current window unless the box is ticked again.
            _ApplyToAllWindows = False
            ' Notified so the check box in the view unticks too. Changing the field alone would
            ' not reach the binding.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ApplyToAllWindows))
        End If
    End Sub

    'SaveSharedData is defined in ViewModelBaseDisplay.vb

    Protected Overrides Sub SaveSharedData()
        ' Copies each option field to its Saved field and nothing else. ApplyToAllWindows, the
        ' existence and assignment flags and the Select Groups flag are never saved.
        SavedJointLabels = _JointLabels
        SavedJointRestraints = _JointRestraints
        SavedJointSprings = _JointSprings
        SavedJointLocalAxes = _JointLocalAxes
        SavedJointInvisible = _JointInvisible
        SavedJointNotInView = _JointNotInView
        SavedFrameLabels = _FrameLabels
        SavedFrameSections = _FrameSections
        SavedFrameReleases = _FrameReleases
        SavedFrameLocalAxes = _FrameLocalAxes
        SavedFrameNotInView = _FrameNotInView
        SavedCableLabels = _CableLabels
        SavedCableSections = _CableSections
        SavedCableNotInView = _CableNotInView
        SavedTendonLabels = _TendonLabels
        SavedTendonSections = _TendonSections
        SavedTendonLocalAxes = _TendonLocalAxes
        SavedTendonNotInView = _TendonNotInView
        SavedAreaLabels = _AreaLabels
        SavedAreaSections = _AreaSections
        SavedAreaLocalAxes = _AreaLocalAxes
        SavedAreaNotInView = _AreaNotInView
        SavedSolidLabels = _SolidLabels
        SavedSolidSections = _SolidSections
        SavedSolidLocalAxes = _SolidLocalAxes
        SavedSolidNotInView = _SolidNotInView
        SavedLinkLabels = _LinkLabels
        SavedLinkSections = _LinkSections
        SavedLinkLocalAxes = _LinkLocalAxes
        SavedLinkNotInView = _LinkNotInView
        SavedShrinkObjects = _ShrinkObjects
        SavedFillObjects = _FillObjects
        SavedShowEdges = _ShowEdges
        SavedShowReferenceLines = _ShowReferenceLines
        SavedShowBoundingBoxes = _ShowBoundingBoxes
        SavedExtrudeThickness = _ExtrudeThickness
        SavedShowAnalysisModel = _ShowAnalysisModel
        SavedShowJointsOnlyForObjectsInView = _ShowJointsOnlyForObjectsInView
        SavedShowGuideStructure = _ShowGuideStructure
        SavedViewByColorsOf = _ViewByColorsOf
        SavedViewType = _ViewType
    End Sub

    ''' <summary>
    ''' Nothing here depends on units; all options are Booleans or enums.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' ApplyCommand is rebuilt on each read, so the notification is what makes the view pick up a
    ''' new instance.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ' Reached through the base class. It refreshes only ApplyCommand and leaves OKCommand as
        ' it is.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Built-in defaults. CheckObjectsExist then overrides the options of any kind of object absent
    ''' from the model, so the form may not show exactly these values.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        ' Example: on a model with joints but no spring assignments, this routine leaves
        ' JointSprings True, because only CheckObjectsExist runs here. JointSpringAssignsChanged
        ' clears it at the next activation or spring assignment event.
        _JointLabels = False
        _JointRestraints = True
        _JointSprings = True
        _JointLocalAxes = False
        _JointInvisible = True
        _JointNotInView = False
        _FrameLabels = False
        _FrameSections = False
        _FrameReleases = False
        _FrameLocalAxes = False
        _FrameNotInView = False
        _CableLabels = False
        _CableSections = False
        _CableNotInView = False
        _TendonLabels = False
        _TendonSections = False
        _TendonLocalAxes = False
        _TendonNotInView = False
        _AreaLabels = False
        _AreaSections = False
        _AreaLocalAxes = False
        _AreaNotInView = False
        _SolidLabels = False
        _SolidSections = False
        _SolidLocalAxes = False
        _SolidNotInView = False
        _LinkLabels = False
        _LinkSections = False
        _LinkLocalAxes = False
        _LinkNotInView = False
        _ShrinkObjects = False
        _FillObjects = False
        ' ShowEdges, ShowReferenceLines and ShowGuideStructure are the only general options that
        ' default to True; the rest default to False.
        _ShowEdges = True
        _ShowReferenceLines = True
        _ShowBoundingBoxes = False
        _ExtrudeThickness = False
        _ShowAnalysisModel = False
        _ShowJointsOnlyForObjectsInView = False
        _ShowGuideStructure = True
        ' With Objects as the colouring, DoOnPropertyChangedForFormUpdate recomputes the Select
        ' Groups flag as False, which disables that command.
        _ViewByColorsOf = eViewByColorsOf.Objects
        _ViewType = eViewType.Standard
        ' Also unticks ApplyToAllWindows, which ResetFormToCurrentWindowSettings leaves as it was.
        _ApplyToAllWindows = False
        ' Runs after the defaults so that kinds of object absent from the model override them.
        ' When joints exist both before and after, restraints and springs keep these default
        ' values.
        CheckObjectsExist()
        DoOnPropertyChangedForFormUpdate()
    End Sub

    ''' <summary>
    ''' Pulls the current window's options straight into the backing fields, bypassing the setters,
    ''' so the notifications are raised afterwards. The shared Saved values stay unchanged until
    ''' Apply.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()
        ' Both enum fields are filled as well, so the colouring and the view type follow the
        ' current window. ApplyToAllWindows is not among the arguments and keeps its value.
        CallBackDefinitions.GetViewMenuDisplayOptionsFromCurrentWindow(_JointLabels, _JointRestraints, _JointSprings,
                                                                       _JointLocalAxes, _JointInvisible, _JointNotInView,
                                                                       _FrameLabels, _FrameSections, _FrameReleases,
                                                                       _FrameLocalAxes, _FrameNotInView,
                                                                       _CableLabels, _CableSections, _CableNotInView,
                                                                       _TendonLabels, _TendonSections, _TendonLocalAxes,
                                                                       _TendonNotInView,
                                                                       _AreaLabels, _AreaSections, _AreaLocalAxes,
                                                                       _AreaNotInView,
                                                                       _SolidLabels, _SolidSections, _SolidLocalAxes,
                                                                       _SolidNotInView, _LinkLabels, _LinkSections,
                                                                       _LinkLocalAxes, _LinkNotInView, _ShrinkObjects,
                                                                       _FillObjects, _ShowEdges, _ShowReferenceLines,
                                                                       _ShowBoundingBoxes, _ExtrudeThickness,
                                                                       _ShowAnalysisModel, _ShowJointsOnlyForObjectsInView,
                                                                       _ShowGuideStructure, _ViewByColorsOf, _ViewType)
        ' Runs after loading so that options for absent kinds of object are cleared even when the
        ' window had them on.
        CheckObjectsExist()
        DoOnPropertyChangedForFormUpdate()
    End Sub

    Private Sub DoOnPropertyChangedForFormUpdate()
        ' Announces every option plus ApplyToAllWindows, in field order. It reads nothing from the
        ' model and only makes the bindings re-read the fields. The existence flags are left out
        ' because CheckObjectsExist announces them itself.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointRestraints))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointSprings))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointInvisible))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameReleases))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.CableNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.TendonNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.AreaNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.SolidNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkSections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkLocalAxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.LinkNotInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShrinkObjects))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FillObjects))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowEdges))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowReferenceLines))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowBoundingBoxes))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ExtrudeThickness))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowAnalysisModel))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowJointsOnlyForObjectsInView))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ShowGuideStructure))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, eViewByColorsOf)(Function(obj) obj.ViewByColorsOf))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, eViewType)(Function(obj) obj.ViewType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.ApplyToAllWindows))
        ' ViewByColorsOf is announced above, but its setter never runs, so the Select Groups flag
        ' is recomputed here explicitly.
        SetSelectedGroupsOptionSelected()
    End Sub

    Private Sub JointRestraintAssignsChanged()
        ' Queried fresh on every call, whether the call comes from construction, from activation
        ' or from the restraint assignment event.
        _JointRestraintAssignsExist = CallBackDefinitions.GetJointRestraintAssignsExist()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointRestraintAssignsExist))
        ' Only ever turns the option off, and raises a notification only when it actually changes.
        ' It never turns the option back on when restraints are assigned again.
        If _JointRestraintAssignsExist = False AndAlso _JointRestraints = True Then
            ' Set on the field and announced at once, so the bound check box follows even when
            ' this runs from an event rather than from FormActivated.
            _JointRestraints = False
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointRestraints))
        End If
    End Sub

    Private Sub JointSpringAssignsChanged()
        ' Same pattern as for restraints, using the spring assignment query and the
        ' JointSpringAssignsChanged event.
        _JointSpringAssignsExist = CallBackDefinitions.GetJointSpringAssignsExist()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointSpringAssignsExist))
        ' Same rule as for restraints: switched off when no spring assignments exist, never
        ' switched back on here.
        If _JointSpringAssignsExist = False AndAlso _JointSprings = True Then
            _JointSprings = False
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.JointSprings))
        End If
    End Sub

    Private Sub FrameReleaseAssignsChanged()
        ' The query covers release and partial fixity assignments together, matching the
        ' FrameReleasesPartialFixityAssignsChanged event this routine handles.
        _FrameReleaseAssignsExist = CallBackDefinitions.GetFrameReleasesPartialFixityAssignsExist()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameReleaseAssignsExist))
        ' Same rule for frame release and partial fixity assignments.
        If _FrameReleaseAssignsExist = False AndAlso _FrameReleases = True Then
            _FrameReleases = False
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, Boolean)(Function(obj) obj.FrameReleases))
        End If
    End Sub

    ''' <summary>
    ''' Enables Select Groups only while colouring by selected groups.
    ''' </summary>
    Private Sub SetSelectedGroupsOptionSelected()
        ' Example: with SelectedGroups chosen, the flag becomes True; any other member, such as
        ' Objects or Materials, makes it False.
        _SelectedGroupsOptionSelected = _ViewByColorsOf = eViewByColorsOf.SelectedGroups
        ' This raises on a fresh instance that nothing is bound to. The OnPropertyChanged below is
        ' what makes the view fetch a command carrying the new flag.
        SelectGroupsCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayOptionsViewModel, SelectGroupsCommandDelegate)(Function(obj) obj.SelectGroupsCommand))
    End Sub

    ''' <summary>
    ''' The group choice is made through the callback; this view model keeps no list of groups.
    ''' </summary>
    Private Sub SelectGroups()
        CallBackDefinitions.SelectGroupNamesForDisplayOptionColors()
    End Sub

#End Region

#Region "Commands"

    ''' <summary>
    ''' The nested command types pass their action straight to DelegateCommand and change only
    ''' CanExecute.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Apply is always enabled. Whether anything is applied is decided in Apply by
        ''' ValidateView.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class

    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Always enabled, like Apply. This class places no precondition on resetting to the
        ''' current window.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class

    Public Class SelectGroupsCommandDelegate
        Inherits DelegateCommand

        ''' <summary>
        ''' Copy of the view model's _SelectedGroupsOptionSelected taken when this command was
        ''' built.
        ''' </summary>
        Private _selectedGroupsOptionSelected As Boolean

        ''' <summary>
        ''' Stores the flag before the command is handed to the binding, so CanExecute gives the
        ''' same answer from its first query on.
        ''' </summary>
        Public Sub New(ByVal action As Action, selectedGroupsOptionSelected As Boolean)
            MyBase.New(action)
            _selectedGroupsOptionSelected = selectedGroupsOptionSelected
        End Sub

        ''' <summary>
        ''' Fixed at construction. See SelectGroupsCommand for how the enabled state is refreshed.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Example: a command built while colouring by Materials returns False here for its
            ' whole life. The next one built after SelectedGroups is chosen returns True.
            Return _selectedGroupsOptionSelected
        End Function
    End Class

#End Region

#Region "DescriptionAttribute Class"

    ''' <summary>
    ''' Attribute applied to the enum members above. It passes the description text to
    ''' cDescriptionAttributeBase and reports DisplayOptionsViewModel through MyType.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                ' Returns this view model's type on every read, whichever enum member carries the
                ' attribute.
                Return GetType(DisplayOptionsViewModel)
            End Get
        End Property

    End Class

#End Region

End Class
End Namespace
