' Backs the dialog that picks which miscellaneous area-element assignment to display, and then
' asks the host to draw it through CallBackDefinitions. Construction restores the last applied
' choice from a shared field, creates the view, subscribes to seven model events and runs each
' refresh handler at once. It then refreshes again whenever the view is activated. Each handler
' rereads whether its kind of assignment exists, notifies the binding, and falls back to Section
' Properties if the current choice has nothing to show. Apply and OK are enabled only while area
' objects exist, a flag copied into a new command object each time a command property is read.
' Apply stores the current choice in the shared field before handing that field to the host.
Namespace SAP2000UI
    Public Class DisplayMiscAssignsAreaElementsViewModel
        Inherits ViewModelBaseDisplayMiscElementAssigns

#Region " Enumerations "
        ''' <summary>
        ''' Values 1 to 11 follow the order of the txt properties below. Labels, Section Properties
        ''' and Local Axes have no existence flag, so the refresh handlers never reset a selection
        ''' of one of them.
        ''' </summary>
        Public Enum eAssignmentType
            <cDescriptionAttribute("Labels")>
            Labels = 1
            <cDescriptionAttribute("Section Properties")>
            SectionProperties = 2
            <cDescriptionAttribute("Stiffness Modifiers")>
            StiffnessModifiers = 3
            <cDescriptionAttribute("Material Overwrites")>
            MaterialOverwrites = 4
            <cDescriptionAttribute("Local Axes")>
            LocalAxes = 5
            <cDescriptionAttribute("Automatic Area Edge Constraint")>
            AutomaticAreaEdgeConstraint = 6
            <cDescriptionAttribute("Thickness Overwrites")>
            ThicknessOverwrites = 7
            <cDescriptionAttribute("Joint Offset Overwrites")>
            JointOffsetOverwrites = 8
            <cDescriptionAttribute("Material Temperature Contours")>
            MaterialTemperatureContours = 9
            <cDescriptionAttribute("Material Temperature Values")>
            MaterialTemperatureValues = 10
            <cDescriptionAttribute("Vehicle Response Component Overwrites")>
            VehicleResponseComponentOverwrites = 11
        End Enum

#End Region

#Region " Fields "
        ''' <summary>
        ''' The current selection bound to the view. It can differ from SavedAssignmentType until
        ''' Apply runs.
        ''' </summary>
        Private _AssignmentType As eAssignmentType
        ''' <summary>
        ''' Shared by all instances, so a newly opened dialog starts from the last applied choice.
        ''' It changes only in SaveSharedData, and its starting value SectionProperties is the same
        ''' one ResetToDefaultAssignmentType uses.
        ''' </summary>
        Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties
        ''' <summary>
        ''' Each ...Exist flag caches the host's answer from the last refresh. Its read-only
        ''' property returns that answer unchanged until the matching handler runs again.
        ''' </summary>
        Private _StiffnessModifierAssignsExist As Boolean
        Private _MaterialOverwriteAssignsExist As Boolean
        ''' <summary>
        ''' This one flag covers both Material Temperature Contours and Material Temperature Values.
        ''' </summary>
        Private _MaterialTemperatureAssignsExist As Boolean
        Private _AutomaticAreaEdgeConstraintAssignsExist As Boolean
        Private _ThicknessOverwriteAssignsExist As Boolean
        Private _JointOffsetOverwriteAssignsExist As Boolean
        Private _VehRespCompAssignsExist As Boolean
        ''' <summary>
        ''' Set only in FormActivated. It decides whether both commands are enabled.
        ''' </summary>
        Private _AreaObjectsExist As Boolean

#End Region

#Region " Constructors and Initialization "
        ''' <summary>
        ''' The parameterless form opens the view as a New action.
        ''' </summary>
        Public Sub New()
            MyBase.New(ZENLELIX.Core.UI.eViewAction.New)

            DoNewActions()
        End Sub
        Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
            MyBase.New(viewAction)

            DoNewActions()
        End Sub
        ''' <summary>
        ''' Setup shared by both constructors. The refresh handlers must run after _AssignmentType
        ''' is restored, so that a saved choice with nothing left to show gets corrected.
        ''' </summary>
        Private Sub DoNewActions()
            ' Example: the last Apply chose ThicknessOverwrites and the current model has none.
            ' The call to AreaThicknessOverwriteAssignsChanged below resets the selection to
            ' SectionProperties, while SavedAssignmentType keeps ThicknessOverwrites until the
            ' next Apply.
            _AssignmentType = SavedAssignmentType

            ' The view is created before the Activated subscription below, and that subscription
            ' is skipped when no view results.
            CreateView(ViewEnum.DisplayMiscAssignsAreaElements, Nothing)

            ' RemoveEventHandlers undoes these seven subscriptions one for one.
            AddHandler Events.AreaStiffnessModifierAssignsChanged, AddressOf AreaStiffnessModifierAssignsChanged
            AddHandler Events.AreaMaterialOverwriteAssignsChanged, AddressOf AreaMaterialOverwriteAssignsChanged
            AddHandler Events.AreaMaterialTemperatureAssignsChanged, AddressOf AreaMaterialTemperatureAssignsChanged
            AddHandler Events.AreaAutomaticAreaEdgeConstraintAssignsChanged, AddressOf AreaAutomaticAreaEdgeConstraintAssignsChanged
            AddHandler Events.AreaThicknessOverwriteAssignsChanged, AddressOf AreaThicknessOverwriteAssignsChanged
            AddHandler Events.AreaJointOffsetOverwriteAssignsChanged, AddressOf AreaJointOffsetOverwriteAssignsChanged
            AddHandler Events.AreaVehicleResponseComponentOverwritesAssignsChanged, AddressOf AreaVehRespCompAssignsChanged

            ' An initial pass so the flags and the selection are valid before the first
            ' activation. FormActivated repeats it.
            AreaStiffnessModifierAssignsChanged()
            AreaMaterialOverwriteAssignsChanged()
            AreaMaterialTemperatureAssignsChanged()
            AreaAutomaticAreaEdgeConstraintAssignsChanged()
            AreaThicknessOverwriteAssignsChanged()
            AreaJointOffsetOverwriteAssignsChanged()
            AreaVehRespCompAssignsChanged()

            If View IsNot Nothing Then
                AddHandler View.Activated, AddressOf FormActivated
            End If

            ' Called directly with no sender or arguments, neither of which FormActivated reads.
            ' This sets AreaObjectsExist and the command states right away.
            FormActivated(Nothing, Nothing)
        End Sub
#End Region

#Region " Binding Properties "
        ''' <summary>
        ''' The setter raises change notification even when the value is unchanged. It does not
        ''' touch SavedAssignmentType; only Apply does.
        ''' </summary>
        Public Property AssignmentType As eAssignmentType
            Get
                Return _AssignmentType
            End Get
            Set(value As eAssignmentType)
                _AssignmentType = value

                OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
            End Set
        End Property
        Public ReadOnly Property AreaObjectsExist As Boolean
            Get
                Return _AreaObjectsExist
            End Get
        End Property
        Public ReadOnly Property StiffnessModifierAssignsExist As Boolean
            Get
                Return _StiffnessModifierAssignsExist
            End Get
        End Property
        Public ReadOnly Property MaterialOverwriteAssignsExist As Boolean
            Get
                Return _MaterialOverwriteAssignsExist
            End Get
        End Property
        Public ReadOnly Property MaterialTemperatureAssignsExist As Boolean
            Get
                Return _MaterialTemperatureAssignsExist
            End Get
        End Property
        Public ReadOnly Property AutomaticAreaEdgeConstraintAssignsExist As Boolean
            Get
                Return _AutomaticAreaEdgeConstraintAssignsExist
            End Get
        End Property
        Public ReadOnly Property ThicknessOverwriteAssignsExist As Boolean
            Get
                Return _ThicknessOverwriteAssignsExist
            End Get
        End Property
        Public ReadOnly Property JointOffsetOverwriteAssignsExist As Boolean
            Get
                Return _JointOffsetOverwriteAssignsExist
            End Get
        End Property
        Public ReadOnly Property VehRespCompAssignsExist As Boolean
            Get
                Return _VehRespCompAssignsExist
            End Get
        End Property
        ''' <summary>
        ''' A new command is built on every read, with CanExecute fixed to the value of
        ''' _AreaObjectsExist at that moment. A later change to the flag reaches the view only after
        ''' a property change for ApplyCommand makes the binding read it again. The lambda passes
        ''' False, which Apply does not read.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub()
                                                    Apply(False)
                                                End Sub, _AreaObjectsExist)
            End Get
        End Property
        ''' <summary>
        ''' Follows the same snapshot rule as ApplyCommand, with the command wired to OK.
        ''' </summary>
        Public ReadOnly Property OKCommand As OKCommandDelegate
            Get
                Return New OKCommandDelegate(AddressOf OK, _AreaObjectsExist)
            End Get
        End Property
#End Region

#Region " Form Text "
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "DisplayMiscAssignsAreaElements"
            End Get
        End Property
        ''' <summary>
        ''' Each txt property passes its English text to GetTranslation on every read. No result is
        ''' stored in this class.
        ''' </summary>
        Public ReadOnly Property txtDisplayMiscellaneousAssignsAreaElements As String
            Get
                Return GetTranslation("Display Miscellaneous Assigns - Area Elements")
            End Get
        End Property
#End Region

#Region " Form Labels "
        Public ReadOnly Property txtAssignmentType As String
            Get
                Return GetTranslation("Assignment Type")
            End Get
        End Property
#End Region

#Region " Enums For Binding "
        ''' <summary>
        ''' Each label text matches the cDescriptionAttribute text of the eAssignmentType member
        ''' with the same name.
        ''' </summary>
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
        Public ReadOnly Property txtStiffnessModifiers As String
            Get
                Return GetTranslation("Stiffness Modifiers")
            End Get
        End Property
        Public ReadOnly Property txtMaterialOverwrites As String
            Get
                Return GetTranslation("Material Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtLocalAxes As String
            Get
                Return GetTranslation("Local Axes")
            End Get
        End Property
        Public ReadOnly Property txtAutomaticAreaEdgeConstraint As String
            Get
                Return GetTranslation("Automatic Area Edge Constraint")
            End Get
        End Property
        Public ReadOnly Property txtThicknessOverwrites As String
            Get
                Return GetTranslation("Thickness Overwrites")
            End Get
        End Property
        Public ReadOnly Property txtJointOffsetOverwrites As String
            Get
                Return GetTranslation("Joint Offset Overwrites")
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

#Region " Help Topics "
        Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
            Get
                Return ZENLELIX.Core.UI.eSAP2000HelpTopic.DisplayAreaMiscAssignAreaElements
            End Get
        End Property
        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
            Get
                Return ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.display_area_misc_assign_area_element
            End Get
        End Property
#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Runs on every activation of the view. It rereads AreaObjectsExist first, then all seven
        ''' assignment flags, then republishes both commands so they are rebuilt with the new
        ''' AreaObjectsExist.
        ''' </summary>
        Private Sub FormActivated(sender As Object, e As EventArgs)
            _AreaObjectsExist = CallBackDefinitions.GetAreaObjectsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.AreaObjectsExist))

            AreaStiffnessModifierAssignsChanged()
            AreaMaterialOverwriteAssignsChanged()
            AreaMaterialTemperatureAssignsChanged()
            AreaAutomaticAreaEdgeConstraintAssignsChanged()
            AreaThicknessOverwriteAssignsChanged()
            AreaJointOffsetOverwriteAssignsChanged()
            AreaVehRespCompAssignsChanged()

            ' RaiseCanExecuteChanged is called on a freshly built command. The property change
            ' that follows is what makes the view fetch a command holding the current flag.
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
        End Sub
        ''' <summary>
        ''' This method never reads fromOK.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            ' With no view there is nothing to validate, so the check passes.
            If _View Is Nothing OrElse ValidateView(_View) Then
                If OKToDisplayElementModelItem(False) Then
                    ' This must run before the host call below, because that call reads
                    ' SavedAssignmentType rather than _AssignmentType. A failed check above leaves
                    ' the shared choice unchanged.
                    SaveSharedData()

                    CallBackDefinitions.DisplayMiscellaneousAssignsAreaElements(SavedAssignmentType)
                End If
            End If
        End Sub
        Protected Overrides Sub SaveSharedData()
            SavedAssignmentType = _AssignmentType
        End Sub
        Protected Overrides Sub UnitsWereChanged()
            ' Nothing to do.
        End Sub
        ''' <summary>
        ''' Refreshes only the Apply command. OK is republished in FormActivated.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub
        ''' <summary>
        ''' All seven handlers follow one pattern. Each rereads its flag from the host, notifies the
        ''' binding, then resets the selection if it points at a kind with no assignments. No reset
        ''' happens when the flag is True or a different type is selected.
        ''' </summary>
        Private Sub AreaStiffnessModifierAssignsChanged()
            _StiffnessModifierAssignsExist = CallBackDefinitions.GetAreaStiffnessModifierAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.StiffnessModifierAssignsExist))

            If Not _StiffnessModifierAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.StiffnessModifiers Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaMaterialOverwriteAssignsChanged()
            _MaterialOverwriteAssignsExist = CallBackDefinitions.GetAreaMaterialOverwriteAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.MaterialOverwriteAssignsExist))

            If Not _MaterialOverwriteAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.MaterialOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaMaterialTemperatureAssignsChanged()
            _MaterialTemperatureAssignsExist = CallBackDefinitions.GetAreaMaterialTemperatureAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.MaterialTemperatureAssignsExist))

            ' Both temperature choices depend on the one flag, so whichever is selected gets reset
            ' when the flag is False. After the first reset the selection is SectionProperties, so
            ' the second check cannot match.
            If Not _MaterialTemperatureAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.MaterialTemperatureContours Then
                ResetToDefaultAssignmentType()
            End If
            If Not _MaterialTemperatureAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.MaterialTemperatureValues Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaAutomaticAreaEdgeConstraintAssignsChanged()
            _AutomaticAreaEdgeConstraintAssignsExist = CallBackDefinitions.GetAreaAutomaticAreaEdgeConstraintAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.AutomaticAreaEdgeConstraintAssignsExist))

            If Not _AutomaticAreaEdgeConstraintAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.AutomaticAreaEdgeConstraint Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaThicknessOverwriteAssignsChanged()
            _ThicknessOverwriteAssignsExist = CallBackDefinitions.GetAreaThicknessOverwriteAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.ThicknessOverwriteAssignsExist))

            If Not _ThicknessOverwriteAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.ThicknessOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaJointOffsetOverwriteAssignsChanged()
            _JointOffsetOverwriteAssignsExist = CallBackDefinitions.GetAreaJointOffsetOverwriteAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.JointOffsetOverwriteAssignsExist))

            If Not _JointOffsetOverwriteAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.JointOffsetOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        Private Sub AreaVehRespCompAssignsChanged()
            _VehRespCompAssignsExist = CallBackDefinitions.GetAreaVehRespCompAssignsExist()

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))

            If Not _VehRespCompAssignsExist AndAlso
                    _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub
        ''' <summary>
        ''' The default is SectionProperties (2), not the first member Labels (1). This bypasses the
        ''' AssignmentType setter but raises the same notification, and leaves SavedAssignmentType
        ''' as it was.
        ''' </summary>
        Private Sub ResetToDefaultAssignmentType()
            _AssignmentType = eAssignmentType.SectionProperties

            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsAreaElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
        End Sub

        ''' <summary>
        ''' Calls the base first, then removes the seven model-event handlers added in DoNewActions.
        ''' </summary>
        Public Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()

            RemoveHandler Events.AreaStiffnessModifierAssignsChanged, AddressOf AreaStiffnessModifierAssignsChanged
            RemoveHandler Events.AreaMaterialOverwriteAssignsChanged, AddressOf AreaMaterialOverwriteAssignsChanged
            RemoveHandler Events.AreaMaterialTemperatureAssignsChanged, AddressOf AreaMaterialTemperatureAssignsChanged
            RemoveHandler Events.AreaAutomaticAreaEdgeConstraintAssignsChanged, AddressOf AreaAutomaticAreaEdgeConstraintAssignsChanged
            RemoveHandler Events.AreaThicknessOverwriteAssignsChanged, AddressOf AreaThicknessOverwriteAssignsChanged
            RemoveHandler Events.AreaJointOffsetOverwriteAssignsChanged, AddressOf AreaJointOffsetOverwriteAssignsChanged
            RemoveHandler Events.AreaVehicleResponseComponentOverwritesAssignsChanged, AddressOf AreaVehRespCompAssignsChanged
        End Sub
#End Region

        ''' <summary>
        ''' CanExecute ignores its parameter and returns the flag given at construction, so an
        ''' instance's enabled state never changes during its life. The view model builds a new
        ''' instance instead.
        ''' </summary>
        Public Class ApplyCommandDelegate
            Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
            Public Sub New(action As System.Action, objectExists As Boolean)
                MyBase.New(action)
                _objectExists = objectExists
            End Sub
            Private _objectExists As Boolean
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return _objectExists
            End Function
        End Class
        ''' <summary>
        ''' The same as ApplyCommandDelegate apart from its type, which gives OKCommand a type of
        ''' its own.
        ''' </summary>
        Public Class OKCommandDelegate
            Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
            Public Sub New(action As System.Action, objectExists As Boolean)
                MyBase.New(action)
                _objectExists = objectExists
            End Sub
            Private _objectExists As Boolean
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return _objectExists
            End Function
        End Class

        ''' <summary>
        ''' The description attribute applied to eAssignmentType members. The text goes to the base
        ''' unchanged, and MyType ties it to this view model type.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub
            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(DisplayMiscAssignsAreaElementsViewModel)
                End Get
            End Property
        End Class

    End Class
End Namespace
