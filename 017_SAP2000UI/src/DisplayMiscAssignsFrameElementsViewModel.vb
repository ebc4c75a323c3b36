' Backs a dialog where the user picks one category of frame element assignments to display and
' then applies that choice. Construction restores the last applied category from a shared field,
' creates the view, subscribes to nine model change events and refreshes one existence flag per
' category through callbacks. Whenever the selected category loses its last assignment, the
' selection falls back to Local Axes. Activating the view rechecks whether any frame objects
' exist, which drives whether Apply and OK can run. Apply stores the selection in the shared field
' before passing it to the display callback, and RemoveEventHandlers must be called to undo the
' event subscriptions.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    Public Class DisplayMiscAssignsFrameElementsViewModel
        Inherits ViewModelBaseDisplayMiscElementAssigns

#Region " ViewModelBaseDelegateCommand overrides "

        ''' <summary>
        ''' Command whose enabled state is fixed when it is created: CanExecute ignores its
        ''' parameter and returns the flag given to the constructor. To change enablement, a new
        ''' instance has to be built, which is what the ApplyCommand property does on every read.
        ''' </summary>
        Public Class ApplyCommandDelegate
            Inherits DelegateCommand

            ''' <summary>
            ''' Assigned only in the constructor, so it is a snapshot of whether frame objects
            ''' existed when this command was built.
            ''' </summary>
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
        ''' Same fixed-flag behaviour as ApplyCommandDelegate, kept as a separate type so the OK
        ''' button binds to its own command.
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

#End Region '/ ViewModelBaseDelegateCommand overrides

#Region " DescriptionAttribute code "

        ''' <summary>
        ''' Numbering starts at 1, so the implicit values run in order from Labels = 1 to
        ''' VehicleResponseComponentOverwrites = 16. For example, SectionProperties = 2 and
        ''' LocalAxes = 6. The cDescription text on each member matches the string passed to
        ''' GetTranslation by the matching txt property.
        ''' </summary>
        Public Enum eAssignmentType
            <cDescription("Labels")> Labels = 1
            <cDescription("Section Properties")> SectionProperties
            <cDescription("Property Modifiers")> PropertyModifiers
            <cDescription("Material Overwrites")> MaterialOverwrites
            <cDescription("Releases/Partial Fixity")> ReleasesPartialFixity
            <cDescription("Local Axes")> LocalAxes
            <cDescription("End (Length) Offsets")> EndLengthOffsets
            <cDescription("Insertion Point")> InsertionPoint
            <cDescription("Output Stations")> OutputStations
            <cDescription("P-Delta Force")> PDeltaForce
            <cDescription("Tension/Compression Limits")> TensionCompressionLimits
            <cDescription("Hinges")> Hinges
            <cDescription("Hinge Overwrites")> HingeOverwrites
            <cDescription("Material Temperature Contours")> MaterialTemperatureContours
            <cDescription("Material Temperature Values")> MaterialTemperatureValues
            <cDescription("Vehicle Response Component Overwrites")> VehicleResponseComponentOverwrites
        End Enum

        ''' <summary>
        ''' Carries the display text of an enum member into cDescriptionAttributeBase and reports
        ''' this view model's type through MyType.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType As Type
                Get
                    Return GetType(DisplayMiscAssignsFrameElementsViewModel)
                End Get
            End Property
        End Class

#End Region '/ DescriptionAttribute code

        ''' <summary>
        ''' Current selection in this dialog instance; it reaches the shared SavedAssignmentType
        ''' only when SaveSharedData runs.
        ''' </summary>
        Private _AssignmentType As eAssignmentType
        ''' <summary>
        ''' Shared by every instance of this view model, so a newly opened dialog starts on the last
        ''' applied category. Before any Apply it is SectionProperties, while
        ''' ResetToDefaultAssignmentType falls back to LocalAxes instead.
        ''' </summary>
        Private Shared SavedAssignmentType As eAssignmentType = eAssignmentType.SectionProperties
        Private _PropertyModifierAssignsExist As Boolean
        Private _MaterialOverwriteAssignsExist As Boolean
        Private _ReleasesPartialFixityAssignsExist As Boolean
        Private _PDeltaForceAssignsExist As Boolean
        Private _TensionCompressionLimitAssignsExist As Boolean
        Private _HingeAssignsExist As Boolean
        Private _HingeOverwriteAssignsExist As Boolean
        Private _MaterialTemperatureAssignsExist As Boolean
        Private _VehRespCompAssignsExist As Boolean
        ''' <summary>
        ''' Refreshed only in FormActivated; the command properties copy it into each new command
        ''' they build.
        ''' </summary>
        Private _FrameObjectsExist As Boolean

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor that passes eViewAction.NotSpecified to the base and then runs
        ''' the shared setup.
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
        ''' The order matters here. The selection is restored before the flag refreshes so that each
        ''' refresh tests the restored value. For example, if the saved type is PropertyModifiers
        ''' and the callback reports no property modifier assigns, the dialog opens on LocalAxes.
        ''' </summary>
        Private Sub DoNewActions()

            _AssignmentType = SavedAssignmentType

            Me.CreateView(ViewEnum.DisplayMiscAssignsFrameElements, Nothing)

            ' The dimension change event is routed to a handler that simply reruns the hinge
            ' refresh.
            AddHandler Events.FrameHingeAssignDimedChanged, AddressOf FrameHingeAssignDimedChanged
            AddHandler Events.FramePropertyModifierAssignsChanged, AddressOf FramePropertyModifierAssignsChanged
            AddHandler Events.FrameMaterialOverwriteAssignsChanged, AddressOf FrameMaterialOverwriteAssignsChanged
            AddHandler Events.FrameReleasesPartialFixityAssignsChanged, AddressOf FrameReleasesPartialFixityAssignsChanged
            AddHandler Events.FramePDeltaForceAssignsChanged, AddressOf FramePDeltaForceAssignsChanged
            AddHandler Events.FrameTensionCompressionLimitAssignsChanged, AddressOf FrameTensionCompressionLimitAssignsChanged
            AddHandler Events.FrameHingeAssignsChanged, AddressOf FrameHingeAssignsChanged
            AddHandler Events.FrameMaterialTemperatureAssignsChanged, AddressOf FrameMaterialTemperatureAssignsChanged
            AddHandler Events.FrameVehicleResponseComponentOverwritesAssignsChanged, AddressOf FrameVehRespCompAssignsChanged

            ' Sets every existence flag once now, because the subscribed events fire only on later
            ' model changes.
            Call FramePropertyModifierAssignsChanged()
            Call FrameMaterialOverwriteAssignsChanged()
            Call FrameReleasesPartialFixityAssignsChanged()
            Call FramePDeltaForceAssignsChanged()
            Call FrameTensionCompressionLimitAssignsChanged()
            Call FrameHingeAssignsChanged()
            Call FrameMaterialTemperatureAssignsChanged()
            Call FrameVehRespCompAssignsChanged()

            ' The view can be Nothing, so the Activated handler is attached only when a view was
            ' created.
            If Not Me.View Is Nothing Then
                AddHandler Me.View.Activated, AddressOf FormActivated
            End If

            ' Runs the activation logic once up front so that FrameObjectsExist and both commands
            ' are correct before the view is ever activated.
            Call FormActivated(Nothing, Nothing)

        End Sub

#End Region '/ Constructors

#Region " Properties "

        ''' <summary>
        ''' The setter raises PropertyChanged on every assignment without comparing to the old
        ''' value, and it leaves SavedAssignmentType untouched until Apply.
        ''' </summary>
        Public Property AssignmentType() As eAssignmentType
            Get
                Return _AssignmentType
            End Get
            Set(value As eAssignmentType)
                _AssignmentType = value
                ' The property name is taken from a lambda rather than a string literal, so
                ' renaming the property keeps the notification in step with it.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
            End Set
        End Property

        ''' <summary>
        ''' Read by the view and copied into new command instances; it changes only inside
        ''' FormActivated.
        ''' </summary>
        Public ReadOnly Property FrameObjectsExist As Boolean
            Get
                Return Me._FrameObjectsExist
            End Get
        End Property

        ''' <summary>
        ''' This and the other AssignsExist properties expose flags written by the matching refresh
        ''' handlers, so the view can react to whether each category currently has any assignments.
        ''' </summary>
        Public ReadOnly Property PropertyModifierAssignsExist() As Boolean
            Get
                Return _PropertyModifierAssignsExist
            End Get
        End Property

        Public ReadOnly Property MaterialOverwriteAssignsExist() As Boolean
            Get
                Return _MaterialOverwriteAssignsExist
            End Get
        End Property

        Public ReadOnly Property ReleasesPartialFixityAssignsExist() As Boolean
            Get
                Return _ReleasesPartialFixityAssignsExist
            End Get
        End Property

        Public ReadOnly Property PDeltaForceAssignsExist() As Boolean
            Get
                Return _PDeltaForceAssignsExist
            End Get
        End Property

        Public ReadOnly Property TensionCompressionLimitAssignsExist() As Boolean
            Get
                Return _TensionCompressionLimitAssignsExist
            End Get
        End Property

        Public ReadOnly Property HingeAssignsExist() As Boolean
            Get
                Return _HingeAssignsExist
            End Get
        End Property

        Public ReadOnly Property MaterialTemperatureAssignsExist() As Boolean
            Get
                Return _MaterialTemperatureAssignsExist
            End Get
        End Property

        Public ReadOnly Property VehRespCompAssignsExist() As Boolean
            Get
                Return Me._VehRespCompAssignsExist
            End Get
        End Property

        ''' <summary>
        ''' Builds a new command on every read, carrying the value of _FrameObjectsExist at that
        ''' moment. Raising PropertyChanged for this property is therefore what lets a binding pick
        ''' up a changed enabled state.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
            Get
                ' Apply is called with False because this command is the plain Apply button and
                ' not part of OK.
                Return New ApplyCommandDelegate(Sub() Apply(False), _FrameObjectsExist)
            End Get
        End Property

        Public ReadOnly Property OKCommand As OKCommandDelegate
            Get
                ' OK is bound by address and is provided by the base class; it shares the same
                ' frame-object enablement as Apply.
                Return New OKCommandDelegate(AddressOf OK, _FrameObjectsExist)
            End Get
        End Property

#End Region '/ Properties

#Region " Text Properties "

        ''' <summary>
        ''' Translate "DisplayMiscAssignsFrameElements"
        ''' </summary>
        ''' <remarks>Used to translate the form name</remarks>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                ' Fixed key under which the form name is translated, kept independent of the
                ' displayed caption text.
                Return "DisplayMiscAssignsFrameElements"
            End Get
        End Property

        Public ReadOnly Property txtDisplayMiscellaneousAssignsFrameElements() As String
            Get
                ' Each txt property passes English text to GetTranslation, so the view can bind
                ' labels without knowing about translation.
                Return GetTranslation("Display Miscellaneous Assigns - Frame Elements")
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

        Public ReadOnly Property txtPropertyModifiers() As String
            Get
                Return GetTranslation("Property Modifiers")
            End Get
        End Property

        Public ReadOnly Property txtMaterialOverwrites() As String
            Get
                Return GetTranslation("Material Overwrites")
            End Get
        End Property

        Public ReadOnly Property txtReleasesPartialFixity() As String
            Get
                Return GetTranslation("Releases/Partial Fixity")
            End Get
        End Property

        Public ReadOnly Property txtLocalAxes() As String
            Get
                Return GetTranslation("Local Axes")
            End Get
        End Property

        Public ReadOnly Property txtEndLengthOffsets() As String
            Get
                Return GetTranslation("End (Length) Offsets")
            End Get
        End Property

        Public ReadOnly Property txtInsertionPoint() As String
            Get
                Return GetTranslation("Insertion Point")
            End Get
        End Property

        Public ReadOnly Property txtOutputStations() As String
            Get
                Return GetTranslation("Output Stations")
            End Get
        End Property

        Public ReadOnly Property txtPDeltaForce() As String
            Get
                Return GetTranslation("P-Delta Force")
            End Get
        End Property

        Public ReadOnly Property txtTensionCompressionLimits() As String
            Get
                Return GetTranslation("Tension/Compression Limits")
            End Get
        End Property

        Public ReadOnly Property txtHinges() As String
            Get
                Return GetTranslation("Hinges")
            End Get
        End Property

        Public ReadOnly Property txtHingeOverwrites() As String
            Get
                Return GetTranslation("Hinge Overwrites")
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

#End Region '/ Text Properties

#Region " ViewModelBase overrides "

#Region " GetHelpTopic override "

        ''' <summary>
        ''' Provide help topic for this form
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
            Get
                ' Help topic for the SAP2000 help system; the bridge topic below uses a value with
                ' the same name from a separate enumeration.
                Return eSAP2000HelpTopic.ShowMiscellaneousAssignsFrameElements
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.ShowMiscellaneousAssignsFrameElements
            End Get
        End Property

#End Region '/ GetHelpTopic override

        ''' <summary>
        ''' Runs on each activation of the view and once from the constructor with Nothing
        ''' arguments, which the body never reads. The model may have changed while the dialog was
        ''' inactive, so it refreshes the frame object flag and every category flag, then reissues
        ''' both commands.
        ''' </summary>
        Private Sub FormActivated(sender As Object, e As EventArgs)
            Dim result As Boolean = CallBackDefinitions.GetFrameObjectsExist.Invoke()
            Me._FrameObjectsExist = result
            ' Raised before the commands are rebuilt so that anything bound to FrameObjectsExist
            ' sees the new value.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.FrameObjectsExist))

            Call FramePropertyModifierAssignsChanged()
            Call FrameMaterialOverwriteAssignsChanged()
            Call FrameReleasesPartialFixityAssignsChanged()
            Call FramePDeltaForceAssignsChanged()
            Call FrameTensionCompressionLimitAssignsChanged()
            Call FrameHingeAssignsChanged()
            Call FrameMaterialTemperatureAssignsChanged()
            Call FrameVehRespCompAssignsChanged()

            ' Each call to ApplyCommand creates a fresh instance. The PropertyChanged notice on
            ' the next line is what makes bindings fetch a command carrying the new flag.
            Me.ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))

            Me.OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, OKCommandDelegate)(Function(obj) obj.OKCommand))
        End Sub

        ''' <summary>
        ''' Process Apply button click
        ''' </summary>
        ''' <remarks>Process Apply button click </remarks>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
            ' Goes on when there is no view or when the view passes validation; OrElse keeps
            ' ValidateView from being called with Nothing. The fromOK parameter is not read here.
            If Me._View Is Nothing OrElse ValidateView(Me._View) Then
                ' A further check from the base class; when it returns False, nothing is saved and
                ' nothing is displayed.
                If OKToDisplayElementModelItem(False) Then
                    ' Must run before the callback, because the callback receives
                    ' SavedAssignmentType rather than _AssignmentType. If the two lines were
                    ' swapped, the previously applied category would be displayed.
                    SaveSharedData()
                    CallBackDefinitions.DisplayMiscellaneousAssignsFrameElements.Invoke(SavedAssignmentType)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies the instance selection into the shared field, so later dialog instances open on
        ''' it.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedAssignmentType = _AssignmentType
        End Sub

        ''' <summary>
        ''' Left empty on purpose because this dialog shows no unit-dependent values.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            'Do Nothing
        End Sub

        ''' <summary>
        ''' Same command refresh as in FormActivated: the PropertyChanged notice makes the binding
        ''' re-read ApplyCommand and get a new instance with the current flag.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            Me.ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Pattern shared by the refresh handlers: read the flag from the callback, announce it,
        ''' and if that category is selected but now empty, switch to LocalAxes. For example, with
        ''' PropertyModifiers selected and the callback returning False, the selection becomes
        ''' LocalAxes; with LocalAxes selected, nothing changes.
        ''' </summary>
        Private Sub FramePropertyModifierAssignsChanged()
            _PropertyModifierAssignsExist = CallBackDefinitions.GetFramePropertyFModifierEAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.PropertyModifierAssignsExist))
            If Not _PropertyModifierAssignsExist AndAlso _AssignmentType = eAssignmentType.PropertyModifiers Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        Private Sub FrameMaterialOverwriteAssignsChanged()
            _MaterialOverwriteAssignsExist = CallBackDefinitions.GetFrameMaterialOverwriteAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.MaterialOverwriteAssignsExist))
            If Not _MaterialOverwriteAssignsExist AndAlso _AssignmentType = eAssignmentType.MaterialOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        Private Sub FrameReleasesPartialFixityAssignsChanged()
            _ReleasesPartialFixityAssignsExist = CallBackDefinitions.GetFrameReleasesPartialFixityAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.ReleasesPartialFixityAssignsExist))
            If Not _ReleasesPartialFixityAssignsExist AndAlso _AssignmentType = eAssignmentType.ReleasesPartialFixity Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        Private Sub FramePDeltaForceAssignsChanged()
            _PDeltaForceAssignsExist = CallBackDefinitions.GetFramePDeltaForceAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.PDeltaForceAssignsExist))
            If Not _PDeltaForceAssignsExist AndAlso _AssignmentType = eAssignmentType.PDeltaForce Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        Private Sub FrameTensionCompressionLimitAssignsChanged()
            _TensionCompressionLimitAssignsExist = CallBackDefinitions.GetFrameTensionCompressionLimitAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.TensionCompressionLimitAssignsExist))
            If Not _TensionCompressionLimitAssignsExist AndAlso _AssignmentType = eAssignmentType.TensionCompressionLimits Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Both Hinges and HingeOverwrites depend on the single hinge flag. After the first check
        ''' resets to LocalAxes, the second check can no longer match, so at most one reset happens.
        ''' </summary>
        Private Sub FrameHingeAssignsChanged()
            _HingeAssignsExist = CallBackDefinitions.GetFrameHingeAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.HingeAssignsExist))
            If Not _HingeAssignsExist Then
                If _AssignmentType = eAssignmentType.Hinges Then ResetToDefaultAssignmentType()
                If _AssignmentType = eAssignmentType.HingeOverwrites Then ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Both temperature categories, Contours and Values, depend on the one material temperature
        ''' flag. As with hinges, at most one reset can happen in a single call.
        ''' </summary>
        Private Sub FrameMaterialTemperatureAssignsChanged()
            _MaterialTemperatureAssignsExist = CallBackDefinitions.GetFrameMaterialTemperatureAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.MaterialTemperatureAssignsExist))
            If Not _MaterialTemperatureAssignsExist Then
                If _AssignmentType = eAssignmentType.MaterialTemperatureContours Then ResetToDefaultAssignmentType()
                If _AssignmentType = eAssignmentType.MaterialTemperatureValues Then ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Unlike its siblings, this handler is subscribed to an event whose name differs from its
        ''' own: FrameVehicleResponseComponentOverwritesAssignsChanged.
        ''' </summary>
        Private Sub FrameVehRespCompAssignsChanged()
            _VehRespCompAssignsExist = CallBackDefinitions.GetFrameVehRespCompAssignsExist.Invoke
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, Boolean)(Function(obj) obj.VehRespCompAssignsExist))
            If Not _VehRespCompAssignsExist AndAlso _AssignmentType = eAssignmentType.VehicleResponseComponentOverwrites Then
                ResetToDefaultAssignmentType()
            End If
        End Sub

        ''' <summary>
        ''' Falls back to LocalAxes, which no existence flag can disable. It does not touch
        ''' SavedAssignmentType, so if the category is still empty the next dialog resets again on
        ''' opening.
        ''' </summary>
        Private Sub ResetToDefaultAssignmentType()
            _AssignmentType = eAssignmentType.LocalAxes
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayMiscAssignsFrameElementsViewModel, eAssignmentType)(Function(obj) obj.AssignmentType))
        End Sub

        ''' <summary>
        ''' The hinge assign dimension change event is handled by a full hinge refresh, so its
        ''' effect on the selection is the same as FrameHingeAssignsChanged.
        ''' </summary>
        Private Sub FrameHingeAssignDimedChanged()
            Call FrameHingeAssignsChanged()
        End Sub

        ''' <summary>
        ''' Detaches, after the base handlers, the same nine Events subscriptions that DoNewActions
        ''' attached, each paired with the same handler. If one is left attached, the shared event
        ''' keeps calling back into a closed dialog.
        ''' </summary>
        Public Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()
            RemoveHandler Events.FrameHingeAssignDimedChanged, AddressOf FrameHingeAssignDimedChanged
            RemoveHandler Events.FramePropertyModifierAssignsChanged, AddressOf FramePropertyModifierAssignsChanged
            RemoveHandler Events.FrameMaterialOverwriteAssignsChanged, AddressOf FrameMaterialOverwriteAssignsChanged
            RemoveHandler Events.FrameReleasesPartialFixityAssignsChanged, AddressOf FrameReleasesPartialFixityAssignsChanged
            RemoveHandler Events.FramePDeltaForceAssignsChanged, AddressOf FramePDeltaForceAssignsChanged
            RemoveHandler Events.FrameTensionCompressionLimitAssignsChanged, AddressOf FrameTensionCompressionLimitAssignsChanged
            RemoveHandler Events.FrameHingeAssignsChanged, AddressOf FrameHingeAssignsChanged
            RemoveHandler Events.FrameMaterialTemperatureAssignsChanged, AddressOf FrameMaterialTemperatureAssignsChanged
            RemoveHandler Events.FrameVehicleResponseComponentOverwritesAssignsChanged, AddressOf FrameVehRespCompAssignsChanged
        End Sub

#End Region '/ ViewModelBase overrides

    End Class
End Namespace
