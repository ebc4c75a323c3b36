' Backs a dialog that edits minimum and maximum X, Y and Z limits and previews them on a flat view
' of the model's live points. On activation and on coordinate-system changes it reloads point
' coordinates through CallBackDefinitions. DrawBackgroundNow then scales the chosen plane onto the
' background canvas, draws the points (thinned above 700 of them) and a red rectangle for the
' current limits, and records whether the limits are in order. Mouse drags on the foreground
' canvas are converted back into model coordinates and written into the limit values. Apply and OK
' refuse out-of-order limits, copy the form into shared saved fields and pass those fields to
' CallBackDefinitions.SetLimits.
Option Explicit On
Option Strict On
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls


Namespace SAP2000UI
    Public Class SetLimitsViewModel
        Inherits ViewModelBaseDisplay

#Region " Saved Properties "
        ''' <summary>
        ''' Shared fields outlive each dialog instance, so the last saved values carry over to the
        ''' next dialog in the same process. SaveSharedData is the only code that writes them;
        ''' Apply, SetTextBox and DoNewActions read them.
        ''' </summary>
        Private Shared SavedMinX As Double = 0
        Private Shared SavedMaxX As Double = 0
        Private Shared SavedMinY As Double = 0
        Private Shared SavedMaxY As Double = 0
        Private Shared SavedMinZ As Double = 0
        Private Shared SavedMaxZ As Double = 0
        Private Shared SavedIgnoreLimitSettings As Boolean = False
        Private Shared SavedPlane As ePlane = ePlane.XY
#End Region

#Region " Displayed Properties "
        ''' <summary>
        ''' Each limit is held as a cValueDouble object rather than a plain Double. DoNewActions
        ''' subscribes to the PropertyChanged of whichever objects are present when it runs, so an
        ''' object assigned later through this setter does not get the redraw handler.
        ''' </summary>
        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MinX As cValueDouble
            Get
                Return _MinX
            End Get
            Set(value As cValueDouble)
                _MinX = value
                ' Taking the name from a lambda keeps the notification in step if the property is
                ' renamed.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinX))
            End Set
        End Property
        Private _MinX As cValueDouble

        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MaxX As cValueDouble
            Get
                Return _MaxX
            End Get
            Set(value As cValueDouble)
                _MaxX = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxX))
            End Set
        End Property
        Private _MaxX As cValueDouble

        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MinY As cValueDouble
            Get
                Return _MinY
            End Get
            Set(value As cValueDouble)
                _MinY = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinY))
            End Set
        End Property
        Private _MinY As cValueDouble

        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MaxY As cValueDouble
            Get
                Return _MaxY
            End Get
            Set(value As cValueDouble)
                _MaxY = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxY))
            End Set
        End Property
        Private _MaxY As cValueDouble

        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MinZ As cValueDouble
            Get
                Return _MinZ
            End Get
            Set(value As cValueDouble)
                _MinZ = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinZ))
            End Set
        End Property
        Private _MinZ As cValueDouble

        <UnitType(cDisplayUnit.eType.Length), MultiValueConverter(GetType(TextBoxUnitConverter)),
            Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
        Public Property MaxZ As cValueDouble
            Get
                Return _MaxZ
            End Get
            Set(value As cValueDouble)
                _MaxZ = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxZ))
            End Set
        End Property
        Private _MaxZ As cValueDouble

        ''' <summary>
        ''' Changing this flag switches the preview rectangle between the form limits and the
        ''' structure extents, so the setter redraws at once.
        ''' </summary>
        Public Property IgnoreLimitSettings As Boolean
            Get
                Return _IgnoreLimitSettings
            End Get
            Set(value As Boolean)
                _IgnoreLimitSettings = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.IgnoreLimitSettings))
                DrawBackgroundNow()
            End Set
        End Property
        Private _IgnoreLimitSettings As Boolean

        ''' <summary>
        ''' The plane decides which two axes are plotted and which limit pair forms the rectangle,
        ''' so every change redraws.
        ''' </summary>
        Public Property Plane As ePlane
            Get
                Return _Plane
            End Get
            Set(value As ePlane)
                _Plane = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, ePlane)(Function(obj As SetLimitsViewModel) obj.Plane))
                DrawBackgroundNow()
            End Set
        End Property
        Private _Plane As ePlane

        ''' <summary>
        ''' Returns a new copy on each read, so callers cannot change the internal list. The items
        ''' are in the order N0 to N10, matching the enum's integer values.
        ''' </summary>
        Public ReadOnly Property PlottedPointsRatioNameList As List(Of String)
            Get
                Dim DeepCopy As New List(Of String)
                For k As Integer = 0 To _PlottedPointsRatioNameList.Count - 1
                    DeepCopy.Add(_PlottedPointsRatioNameList.Item(k))
                Next k
                Return DeepCopy
            End Get
        End Property
        Private _PlottedPointsRatioNameList As New List(Of String)

        ''' <summary>
        ''' A different ratio changes the thinning step computed in GetPlottedPointsNStep, so the
        ''' preview is redrawn as soon as it is set.
        ''' </summary>
        Public Property SelectedPlottedPointsRatioName As String
            Get
                Return _SelectedPlottedPointsRatioName
            End Get
            Set(value As String)
                _SelectedPlottedPointsRatioName = value
                DrawBackgroundNow()
            End Set
        End Property
        Private _SelectedPlottedPointsRatioName As String

        Public ReadOnly Property IsPlottedPointsControlVisible() As Boolean
            Get
                ' True only when the live point count exceeds maxPoints, which is the same test
                ' DrawBackgroundNow uses before thinning. GetPointCoordinatesInCurrentCsys raises
                ' the change notification after each recount.
                Return numberPoints > maxPoints
            End Get
        End Property

        ''' <summary>
        ''' This is a one-shot option: Apply passes it to SetLimits and then clears it, so it must
        ''' be ticked again for the next apply.
        ''' </summary>
        Public Property ApplyToAllWindows As Boolean
            Get
                Return _ApplyToAllWindows
            End Get
            Set(value As Boolean)
                _ApplyToAllWindows = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.ApplyToAllWindows))
            End Set
        End Property
        Private _ApplyToAllWindows As Boolean

        ''' <summary>
        ''' Filled by the mouse handlers with model coordinates under the pointer, and cleared to an
        ''' empty string when the pointer leaves the canvas.
        ''' </summary>
        Public ReadOnly Property CoordinatesLabelText() As String
            Get
                Return _CoordinatesLabelText
            End Get
        End Property
        Private _CoordinatesLabelText As String = ""
#End Region

#Region " Required Commands "
        ''' <summary>
        ''' Each read builds a new command around a private method. The three axis resets end in
        ''' SetToStructureLimits for a single axis.
        ''' </summary>
        Public ReadOnly Property ResetXAxisLimitsCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ShowAllX)
            End Get
        End Property

        Public ReadOnly Property ResetYAxisLimitsCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ShowAllY)
            End Get
        End Property

        Public ReadOnly Property ResetZAxisLimitsCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ShowAllZ)
            End Get
        End Property

        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

        ''' <summary>
        ''' Wrapped in a subclass whose CanExecute always returns True, so the bound control is
        ''' never disabled.
        ''' </summary>
        Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
            Get
                Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
            End Get
        End Property

        ''' <summary>
        ''' Apply(False) marks the call as not coming from OK. The button stays enabled because
        ''' ApplyCommandDelegate.CanExecute returns True, and the value checks happen inside Apply
        ''' itself.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
            Get
                Return New ApplyCommandDelegate(Sub() Apply(False))
            End Get
        End Property

        Public ReadOnly Property OKCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf OK)
            End Get
        End Property
#End Region
#Region " Initialization "
        ''' <summary>
        ''' Both constructors pass the view action to the base class and then share DoNewActions.
        ''' The parameterless constructor uses NoAction.
        ''' </summary>
        Public Sub New()
            MyBase.New(ZENLELIX.Core.UI.eViewAction.NoAction)
            DoNewActions()
        End Sub

        Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' The order of steps matters here. The view and canvases must exist before the points are
        ''' loaded, the limits must be read before the limit handlers are attached, and drawing
        ''' stays suppressed until the limits are in place.
        ''' </summary>
        Private Sub DoNewActions()
            ' Seeded from the shared saved values, but ResetFormToCurrentWindowSettings further
            ' down overwrites both from the current window.
            _IgnoreLimitSettings = SavedIgnoreLimitSettings
            _Plane = SavedPlane
            ' Starts at ratio 0, which gives GetPlottedPointsNStep its largest step and so the
            ' fewest drawn points.
            _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)
            _ApplyToAllWindows = False

            'do not internationalize the following
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N1, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N2, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N3, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N4, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N5, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N6, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N7, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N8, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N9, False))
            _PlottedPointsRatioNameList.Add(cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N10, False))

            ' View may still be Nothing after this call; the null checks below and in Apply and OK
            ' allow for that.
            CreateView(ViewEnum.SetLimits, Nothing)

            ' Finds the two canvases by name inside the view. Either may stay Nothing, and then
            ' drawing or mouse handling is skipped.
            EnumVisualForCanvas(View, "MyBackgroundCanvas", myBackgroundCanvas)
            EnumVisualForCanvas(View, "MyForegroundCanvas", myForegroundCanvas)

            ' RemoveEventHandlers detaches this subscription again.
            AddHandler PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged

            If Not View Is Nothing Then
                ' Reactivating the window reloads the points and redraws, so model edits made
                ' while the dialog was inactive show up in the preview.
                AddHandler View.Activated, AddressOf FormActivated
            End If

            ' FormActivated runs once here to load point coordinates and extents. The flag stops
            ' it from drawing, because the limit values have not yet been read from the window.
            skipDrawBackground = True
            FormActivated(Nothing, Nothing)

            skipDrawBackground = False

            ' Fills the six limits, the ignore flag and the plane from the current window, then
            ' raises notifications and draws the first preview now that the flag is cleared.
            ResetFormToCurrentWindowSettings()

            ' Attached only after the limits are loaded, so loading does not cause six redraws.
            ' From here on, any change to a limit object's properties redraws the preview.
            AddHandler MaxX.PropertyChanged, AddressOf LimitValueChanged
            AddHandler MaxY.PropertyChanged, AddressOf LimitValueChanged
            AddHandler MaxZ.PropertyChanged, AddressOf LimitValueChanged
            AddHandler MinX.PropertyChanged, AddressOf LimitValueChanged
            AddHandler MinY.PropertyChanged, AddressOf LimitValueChanged
            AddHandler MinZ.PropertyChanged, AddressOf LimitValueChanged

            ' The drag rectangle lives on the foreground canvas, so drawing and clearing it never
            ' disturbs the preview on the background canvas.
            If Not myForegroundCanvas Is Nothing Then
                AddHandler myForegroundCanvas.MouseDown, AddressOf ForegroundMouseDown
                AddHandler myForegroundCanvas.MouseUp, AddressOf ForegroundMouseUp
                AddHandler myForegroundCanvas.MouseMove, AddressOf ForegroundMouseMove
                AddHandler myForegroundCanvas.MouseEnter, AddressOf ForegroundMouseEnter
                AddHandler myForegroundCanvas.MouseLeave, AddressOf ForegroundMouseLeave
            End If

        End Sub

        Public Overrides Sub RemoveEventHandlers()
            ' Runs the base cleanup first and then detaches the coordinate-system subscription
            ' made in DoNewActions.
            MyBase.RemoveEventHandlers()
            RemoveHandler PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged
        End Sub
        ''' <summary>
        ''' Command whose CanExecute returns True for any parameter, so controls bound to it stay
        ''' enabled.
        ''' </summary>
        Public Class ApplyCommandDelegate
            Inherits DelegateCommand
            Public Sub New(action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As System.Object) As Boolean
                Return True
            End Function
        End Class

        Public Class ResetFormToCurrentWindowSettingsCommandDelegate
            Inherits DelegateCommand
            Public Sub New(action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As System.Object) As Boolean
                Return True
            End Function
        End Class
#End Region
#Region " Main Subs "
        ''' <summary>
        ''' Refreshes every bound field and both command states, then reloads the points and
        ''' redraws, because the model may have changed while the dialog was inactive.
        ''' </summary>
        Private Sub FormActivated(sender As Object, e As EventArgs)
            DoOnPropertyChangedForFormUpdate()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, ApplyCommandDelegate)(Function(obj As SetLimitsViewModel) obj.ApplyCommand))
            OKCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, DelegateCommand)(Function(obj As SetLimitsViewModel) obj.OKCommand))
            GetPointCoordinatesInCurrentCsys()
            DrawBackgroundNow()
        End Sub

        ''' <summary>
        ''' Runs only when there is no view or the view passes validation. The in-order test reads
        ''' illegalValuesExist, which only DrawBackgroundNow sets, so it reflects the most recent
        ''' draw; a draw that was skipped or had no canvas leaves the earlier result in place.
        ''' </summary>
        Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

            If _View Is Nothing OrElse ValidateView(_View) Then
                If illegalValuesExist Then
                    cPgmMsgBox.Display(GetTranslation("Illegal values exist!  Check that the maximum values exceed the minimum values."), MsgBoxStyle.Exclamation, "", False)
                    Exit Sub
                End If

                ' The limits go into the shared fields first, so SetLimits receives exactly the
                ' values that the next dialog will start from.
                SaveSharedData()

                Call CallBackDefinitions.SetLimits(SavedMaxX, SavedMaxY, SavedMaxZ, SavedMinX, SavedMinY, SavedMinZ, SavedIgnoreLimitSettings, SavedPlane, _ApplyToAllWindows)
                ' Cleared after each call and announced, so the checkbox unticks in the view.
                _ApplyToAllWindows = False
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.ApplyToAllWindows))
            End If

        End Sub

        ''' <summary>
        ''' Repeats the validation and in-order checks, calls Apply(True), saves again, marks the
        ''' view as not cancelled and closes it if one exists. When illegal values are found the
        ''' dialog stays open.
        ''' </summary>
        Protected Overrides Sub OK()

            If _View Is Nothing OrElse ValidateView(_View) Then
                If illegalValuesExist Then
                    cPgmMsgBox.Display(GetTranslation("Illegal values exist!  Check that the maximum values exceed the minimum values."), vbExclamation, "", False)
                    Exit Sub
                End If
                Apply(True)
                SaveSharedData()
                ViewCancelled = False
                If _View IsNot Nothing Then
                    _View.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies the current form into the shared fields. The plotted-points ratio and the
        ''' apply-to-all flag are not saved.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedMinX = _MinX.Value
            SavedMaxX = _MaxX.Value
            SavedMinY = _MinY.Value
            SavedMaxY = _MaxY.Value
            SavedMinZ = _MinZ.Value
            SavedMaxZ = _MaxZ.Value
            SavedIgnoreLimitSettings = _IgnoreLimitSettings
            SavedPlane = _Plane
        End Sub

        ''' <summary>
        ''' Raises notifications for the six length values so their unit-aware text boxes show them
        ''' again in the new display units.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(MinX)
            OnPropertyChanged(MaxX)
            OnPropertyChanged(MinY)
            OnPropertyChanged(MaxY)
            OnPropertyChanged(MinZ)
            OnPropertyChanged(MaxZ)
        End Sub

        ''' <summary>
        ''' Reloads the points in the new coordinate system, then asks the callback which axes
        ''' should show everything. Each flagged axis has its limits replaced by the structure
        ''' extents, with redraws held back until all values are written, and one redraw runs at the
        ''' end in every case.
        ''' </summary>
        Private Sub PresentCoordSystemWasChanged()
            GetPointCoordinatesInCurrentCsys()
            Dim getLimitsX As Boolean = False
            Dim getLimitsY As Boolean = False
            Dim getLimitsZ As Boolean = False
            ' The three flags are filled ByRef by the callback; if none is set, the current limits
            ' are kept as they are.
            Call CallBackDefinitions.GetLimitsXAllYAllZAll(getLimitsX, getLimitsY, getLimitsZ)
            If getLimitsX OrElse getLimitsY OrElse getLimitsZ Then
                Dim structMaxX As Double
                Dim structMaxY As Double
                Dim structMaxZ As Double
                Dim structMinX As Double
                Dim structMinY As Double
                Dim structMinZ As Double
                Call CallBackDefinitions.GetStructureLimits(structMaxX, structMaxY, structMaxZ, structMinX, structMinY, structMinZ)
                skipDrawBackground = True
                If getLimitsX Then
                    _MaxX.Value = structMaxX
                    _MinX.Value = structMinX
                End If
                If getLimitsY Then
                    _MaxY.Value = structMaxY
                    _MinY.Value = structMinY
                End If
                If getLimitsZ Then
                    _MaxZ.Value = structMaxZ
                    _MinZ.Value = structMinZ
                End If
                skipDrawBackground = False
                DoOnPropertyChangedForFormUpdate()
            End If
            DrawBackgroundNow()
        End Sub

        ''' <summary>
        ''' Re-evaluates the Apply command's enabled state and raises a notification for its
        ''' binding.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, ApplyCommandDelegate)(Function(obj As SetLimitsViewModel) obj.ApplyCommand))
        End Sub

        Private Sub ShowAllX()
            SetToStructureLimits(eSetToStructureLimits.X)
        End Sub

        Private Sub ShowAllY()
            SetToStructureLimits(eSetToStructureLimits.Y)
        End Sub

        Private Sub ShowAllZ()
            SetToStructureLimits(eSetToStructureLimits.Z)
        End Sub

        ''' <summary>
        ''' Reads all six structure extents, then copies only the pair or pairs chosen by
        ''' limitsToSet into the limits. Redraws are held back while writing so the preview is drawn
        ''' once, with both ends updated. All is used by ResetFormToDefaultValues.
        ''' </summary>
        Private Sub SetToStructureLimits(ByVal limitsToSet As eSetToStructureLimits)
            Dim structMaxX, structMaxY, structMaxZ, structMinX, structMinY, structMinZ As Double
            Call CallBackDefinitions.GetStructureLimits(structMaxX, structMaxY, structMaxZ, structMinX, structMinY, structMinZ)
            skipDrawBackground = True
            Select Case limitsToSet
                Case eSetToStructureLimits.X
                    MinX.Value = structMinX
                    MaxX.Value = structMaxX
                Case eSetToStructureLimits.Y
                    MinY.Value = structMinY
                    MaxY.Value = structMaxY
                Case eSetToStructureLimits.Z
                    MinZ.Value = structMinZ
                    MaxZ.Value = structMaxZ
                Case eSetToStructureLimits.All
                    MinX.Value = structMinX
                    MaxX.Value = structMaxX
                    MinY.Value = structMinY
                    MaxY.Value = structMaxY
                    MinZ.Value = structMinZ
                    MaxZ.Value = structMaxZ
            End Select
            skipDrawBackground = False
            DrawBackgroundNow()
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly so the setters do not redraw part way through. The
        ''' plane is left unchanged. Notifications are raised afterwards so the view picks up every
        ''' field.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _IgnoreLimitSettings = False
            _ApplyToAllWindows = False
            SetToStructureLimits(eSetToStructureLimits.All)
            _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)
            DoOnPropertyChangedForFormUpdate()
            DrawBackgroundNow()
        End Sub

        Private Sub ResetFormToCurrentWindowSettings()
            ' The arguments are ByRef. Visual Basic copies the value back into a property passed
            ' ByRef after the call, so the callback fills the six limits, the ignore flag and the
            ' plane directly.
            Call CallBackDefinitions.GetCurrentWindowLimitsSettings(_MaxX.Value, _MaxY.Value, _MaxZ.Value, _MinX.Value, _MinY.Value, _MinZ.Value, _IgnoreLimitSettings, _Plane)
            DoOnPropertyChangedForFormUpdate()
            DrawBackgroundNow()
        End Sub

        ''' <summary>
        ''' Raises change notifications for every editable field at once. It is used after code has
        ''' written backing fields or limit values directly.
        ''' </summary>
        Private Sub DoOnPropertyChangedForFormUpdate()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinX))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxX))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinY))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxY))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinZ))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxZ))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.IgnoreLimitSettings))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, ePlane)(Function(obj As SetLimitsViewModel) obj.Plane))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, String)(Function(obj As SetLimitsViewModel) obj.SelectedPlottedPointsRatioName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.ApplyToAllWindows))
        End Sub

        ''' <summary>
        ''' Handler attached to each limit object. It redraws unless skipDrawBackground is set.
        ''' </summary>
        Private Sub LimitValueChanged(sender As Object, e As PropertyChangedEventArgs)
            DrawBackgroundNow()
        End Sub

        ''' <summary>
        ''' Maps the chosen plane onto the background canvas and redraws the points and the limit
        ''' rectangle. It is the only place that sets illegalValuesExist and the draw fields, which
        ''' the mouse code uses to turn pixels back into model coordinates.
        ''' </summary>
        Private Sub DrawBackgroundNow()

            If myBackgroundCanvas Is Nothing Then Exit Sub

            If skipDrawBackground Then
                Exit Sub
            End If

            ' horizBorder is the pixel margin kept clear around the points. vertBorder is the dot
            ' radius and the padding around the rectangle.
            Dim horizBorder As Integer = 10
            Dim vertBorder As Integer = 3
            Dim thisEllipse As Ellipse
            Dim thisRectangle As Rectangle
            Dim myBrush As Brush = Brushes.Black
            Dim ix As Double
            Dim iy As Double
            Dim uPos As Double
            Dim vPos As Double

            Dim hMax As Double
            Dim vMax As Double
            Dim hMin As Double
            Dim vMin As Double

            Dim hLimitMax As Double
            Dim vLimitMax As Double
            Dim hLimitMin As Double
            Dim vLimitMin As Double

            Dim structMaxX, structMaxY, structMaxZ, structMinX, structMinY, structMinZ As Double

            Dim uScaleFactor As Double
            Dim vScaleFactor As Double

            Dim m As Double
            Dim plottedNStep As Integer

            ' For each plane, h is the horizontal axis and v the vertical one: XY plots X against
            ' Y, XZ plots X against Z, and YZ plots Y against Z. The arrays are cloned so hValue
            ' and vValue are separate copies of the point coordinates.
            Select Case _Plane
                Case ePlane.XY
                    hValue = DirectCast(pointX.Clone, Double())
                    vValue = DirectCast(pointY.Clone, Double())
                    hMax = xMax
                    vMax = yMax
                    hMin = xMin
                    vMin = yMin
                    hLimitMax = _MaxX.Value
                    vLimitMax = _MaxY.Value
                    hLimitMin = _MinX.Value
                    vLimitMin = _MinY.Value
                Case ePlane.XZ
                    hValue = DirectCast(pointX.Clone, Double())
                    vValue = DirectCast(pointZ.Clone, Double())
                    hMax = xMax
                    vMax = zMax
                    hMin = xMin
                    vMin = zMin
                    hLimitMax = _MaxX.Value
                    vLimitMax = _MaxZ.Value
                    hLimitMin = _MinX.Value
                    vLimitMin = _MinZ.Value
                Case ePlane.YZ
                    hValue = DirectCast(pointY.Clone, Double())
                    vValue = DirectCast(pointZ.Clone, Double())
                    hMax = yMax
                    vMax = zMax
                    hMin = yMin
                    vMin = zMin
                    hLimitMax = _MaxY.Value
                    vLimitMax = _MaxZ.Value
                    hLimitMin = _MinY.Value
                    vLimitMin = _MinZ.Value
            End Select

            ' When limits are ignored, the rectangle shows the full structure extents instead. Max
            ' and Min put each pair in order even if a reported minimum is larger than its
            ' maximum.
            If _IgnoreLimitSettings Then
                Call CallBackDefinitions.GetStructureLimits(structMaxX, structMaxY, structMaxZ, structMinX, structMinY, structMinZ)
                Select Case _Plane
                    Case ePlane.XY
                        hLimitMax = Math.Max(structMaxX, structMinX)
                        vLimitMax = Math.Max(structMaxY, structMinY)
                        hLimitMin = Math.Min(structMaxX, structMinX)
                        vLimitMin = Math.Min(structMaxY, structMinY)
                    Case ePlane.XZ
                        hLimitMax = Math.Max(structMaxX, structMinX)
                        vLimitMax = Math.Max(structMaxZ, structMinZ)
                        hLimitMin = Math.Min(structMaxX, structMinX)
                        vLimitMin = Math.Min(structMaxZ, structMinZ)
                    Case ePlane.YZ
                        hLimitMax = Math.Max(structMaxY, structMinY)
                        vLimitMax = Math.Max(structMaxZ, structMinZ)
                        hLimitMin = Math.Min(structMaxY, structMinY)
                        vLimitMin = Math.Min(structMaxZ, structMinZ)
                End Select
            End If
            ' The plotted extents are widened to take in the limit rectangle, so it stays on the
            ' canvas even when the limits lie beyond the points.
            If hLimitMax > hMax Then
                hMax = hLimitMax
            End If
            If vLimitMax > vMax Then
                vMax = vLimitMax
            End If
            If hLimitMin < hMin Then
                hMin = hLimitMin
            End If
            If vLimitMin < vMin Then
                vMin = vLimitMin
            End If

            ' Model units per pixel on each axis. The larger one is used for both axes, so the
            ' aspect ratio is kept and both directions fit. Example: a 420 by 300 canvas with h
            ' from 0 to 100 and v from 0 to 50 gives 100/400 = 0.25 and 50/280 ≈ 0.179, so
            ' drawScalefactor = 0.25.
            uScaleFactor = (hMax - hMin) / (myBackgroundCanvas.ActualWidth - 2 * horizBorder)
            vScaleFactor = (vMax - vMin) / (myBackgroundCanvas.ActualHeight - 2 * horizBorder)

            drawScalefactor = uScaleFactor
            If vScaleFactor > drawScalefactor Then
                drawScalefactor = vScaleFactor
            End If
            ' The factor is zero when every extent collapses to a single value. Setting it to 1
            ' avoids dividing by zero in the pixel conversions.
            If drawScalefactor = 0 Then
                drawScalefactor = 1
            End If

            ' Centres the model on the canvas: drawLeft and drawTop are the model coordinates of
            ' the canvas's top-left corner. In the example, drawLeft = 50 − 0.5·420·0.25 = −2.5
            ' and drawTop = 25 + 0.5·300·0.25 = 62.5, with drawWidth = 105 and drawHeight = 75.
            m = 0.5 * (hMax + hMin)
            drawLeft = m - 0.5 * myBackgroundCanvas.ActualWidth * drawScalefactor

            m = 0.5 * (vMax + vMin)
            drawTop = m + 0.5 * myBackgroundCanvas.ActualHeight * drawScalefactor

            drawWidth = myBackgroundCanvas.ActualWidth * drawScalefactor
            drawHeight = myBackgroundCanvas.ActualHeight * drawScalefactor

            ' The whole canvas is rebuilt on every call, so only the latest state is shown.
            myBackgroundCanvas.Children.Clear()
            myBackgroundCanvas.Background = Brushes.White

            'draw the grid points for the plane
            plottedNStep = 1
            ' Above maxPoints only every plottedNStep-th point is drawn. The step from
            ' GetPlottedPointsNStep is clamped to at least 1.
            If numberPoints > maxPoints Then
                plottedNStep = GetPlottedPointsNStep(maxPoints)
                If plottedNStep < 1 Then
                    plottedNStep = 1
                End If

                'need to get the points that are the farthest out
                Dim highestLowest(0 To 3) As Double
                Dim indexHighestLowest(0 To 3) As Integer

                ' The start values lie beyond any expected coordinate, so the first point replaces
                ' each of them. The index array records which point holds minimum h, maximum h,
                ' minimum v and maximum v; on a tie the earliest point is kept.
                highestLowest(0) = 1.0E+30   'h min
                highestLowest(1) = -1.0E+30  'h max
                highestLowest(2) = 1.0E+30   'v min
                highestLowest(3) = -1.0E+30  'v max

                For k As Integer = 1 To numberPoints
                    If hValue(k) < highestLowest(0) Then
                        highestLowest(0) = hValue(k)
                        indexHighestLowest(0) = k
                    End If
                    If hValue(k) > highestLowest(1) Then
                        highestLowest(1) = hValue(k)
                        indexHighestLowest(1) = k
                    End If
                    If vValue(k) < highestLowest(2) Then
                        highestLowest(2) = vValue(k)
                        indexHighestLowest(2) = k
                    End If
                    If vValue(k) > highestLowest(3) Then
                        highestLowest(3) = vValue(k)
                        indexHighestLowest(3) = k
                    End If
                Next

                'draw the extreme points here
                For i As Integer = 0 To 3
                    ' The four outermost points are drawn as unfilled rings even when thinning
                    ' would skip them, so the edges of the model stay visible.
                    thisEllipse = New Ellipse
                    thisEllipse.Stroke = myBrush
                    thisEllipse.Width = 2 * vertBorder
                    thisEllipse.Height = 2 * vertBorder

                    ' Converts model to pixels: the fraction across drawWidth from drawLeft, and
                    ' vertically the fraction down from drawTop, because canvas y grows downward.
                    ' In the example, h = 100 gives (100 + 2.5)/105·420 = 410, which is 10 pixels
                    ' from the right edge.
                    ix = (hValue(indexHighestLowest(i)) - drawLeft) / drawWidth
                    iy = (drawTop - vValue(indexHighestLowest(i))) / drawHeight

                    uPos = ix * myBackgroundCanvas.ActualWidth
                    vPos = iy * myBackgroundCanvas.ActualHeight

                    ' Offsetting by the radius centres the 6-pixel dot on the point.
                    Canvas.SetLeft(thisEllipse, uPos - vertBorder)
                    Canvas.SetTop(thisEllipse, vPos - vertBorder)

                    myBackgroundCanvas.Children.Add(thisEllipse)

                Next
            End If

            ' The point arrays are 1-based. With no live points this loop does not run.
            For k As Integer = 1 To numberPoints Step plottedNStep
                thisEllipse = New Ellipse
                thisEllipse.Stroke = myBrush
                thisEllipse.Fill = myBrush
                thisEllipse.Width = 2 * vertBorder
                thisEllipse.Height = 2 * vertBorder

                ix = (hValue(k) - drawLeft) / drawWidth
                iy = (drawTop - vValue(k)) / drawHeight

                uPos = ix * myBackgroundCanvas.ActualWidth
                vPos = iy * myBackgroundCanvas.ActualHeight

                Canvas.SetLeft(thisEllipse, uPos - vertBorder)
                Canvas.SetTop(thisEllipse, vPos - vertBorder)

                myBackgroundCanvas.Children.Add(thisEllipse)
            Next k

            'now draw the current selection outline
            If hLimitMax > hLimitMin AndAlso vLimitMax > vLimitMin AndAlso (_IgnoreLimitSettings OrElse ThirdAxisLimitsInOrder()) Then
                ' Reached only when both plotted ranges are strictly increasing and, unless limits
                ' are ignored, the third axis is in order. Otherwise no rectangle is drawn and the
                ' flag is set, which makes Apply and OK reject the values.
                illegalValuesExist = False
                thisRectangle = New Rectangle
                thisRectangle.Stroke = Brushes.Red
                thisRectangle.StrokeThickness = 1.0
                ' The rectangle is padded by one dot diameter so points lying exactly on a limit
                ' sit inside the outline. Its top-left corner uses hLimitMin and vLimitMax,
                ' because larger v values are drawn higher up.
                thisRectangle.Width = (hLimitMax - hLimitMin) / drawScalefactor + 2 * vertBorder
                thisRectangle.Height = (vLimitMax - vLimitMin) / drawScalefactor + 2 * vertBorder

                ix = (hLimitMin - drawLeft) / drawWidth
                iy = (drawTop - vLimitMax) / drawHeight

                uPos = ix * myBackgroundCanvas.ActualWidth
                vPos = iy * myBackgroundCanvas.ActualHeight

                Canvas.SetLeft(thisRectangle, uPos - vertBorder)
                Canvas.SetTop(thisRectangle, vPos - vertBorder)

                myBackgroundCanvas.Children.Add(thisRectangle)
            Else
                illegalValuesExist = True
            End If

        End Sub

        ''' <summary>
        ''' Checks the one axis that the current plane does not plot. Equal values pass here, unlike
        ''' the strict test on the plotted axes. Any other plane value returns True.
        ''' </summary>
        Private Function ThirdAxisLimitsInOrder() As Boolean
            Select Case _Plane
                Case ePlane.XY
                    Return _MaxZ.Value >= _MinZ.Value
                Case ePlane.XZ
                    Return _MaxY.Value >= _MinY.Value
                Case ePlane.YZ
                    Return _MaxX.Value >= _MinX.Value
            End Select
            Return True
        End Function
        ''' <summary>
        ''' The ratio is the enum integer of the selected description, from 0 to 10, treated as
        ''' tenths. The step is numberPoints/maxPoints·(1 − ratio/10), truncated, with a minimum of
        ''' 1. Example with 2100 points and a limit of 700: ratio 0 gives 3 (every third point),
        ''' ratio 5 gives 1.5, which truncates to 1, and ratio 10 gives 0, which is raised to 1.
        ''' </summary>
        Private Function GetPlottedPointsNStep(ByVal maxPoints As Double) As Integer
            Dim ratio As Integer = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(ePlottedPointsRatio), _SelectedPlottedPointsRatioName, False)
            Dim test As Double = CDbl(numberPoints) / CDbl(maxPoints) * (1 - ratio / 10)
            If test < 1 Then
                test = 1
            End If
            Return CType(Fix(test), Integer)

        End Function

        Private Sub GetPointCoordinatesInCurrentCsys()
            ' Loads the point objects into SAPData through the callback, keeps only the alive ones
            ' in 1-based arrays, and tracks the minimum and maximum on each axis.
            Call CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
            xMax = -1.0E+30
            yMax = -1.0E+30
            zMax = -1.0E+30
            xMin = 1.0E+30
            yMin = 1.0E+30
            zMin = 1.0E+30
            numberPoints = 0
            ' Sized for every object first, with slot 0 unused, and trimmed once the live count is
            ' known. Example: 5 objects of which 2 are not alive give numberPoints = 3 and arrays
            ' resized to 0..3.
            ReDim pointX(0 To SAPData.NumberPointObjects)
            ReDim pointY(0 To SAPData.NumberPointObjects)
            ReDim pointZ(0 To SAPData.NumberPointObjects)
            For i As Integer = 1 To SAPData.NumberPointObjects
                If SAPData.PointObjects(i).alive Then
                    numberPoints = numberPoints + 1
                    pointX(numberPoints) = SAPData.PointObjects(i).x
                    pointY(numberPoints) = SAPData.PointObjects(i).y
                    pointZ(numberPoints) = SAPData.PointObjects(i).z
                    If pointX(numberPoints) > xMax Then
                        xMax = pointX(numberPoints)
                    End If
                    If pointY(numberPoints) > yMax Then
                        yMax = pointY(numberPoints)
                    End If
                    If pointZ(numberPoints) > zMax Then
                        zMax = pointZ(numberPoints)
                    End If
                    If pointX(numberPoints) < xMin Then
                        xMin = pointX(numberPoints)
                    End If
                    If pointY(numberPoints) < yMin Then
                        yMin = pointY(numberPoints)
                    End If
                    If pointZ(numberPoints) < zMin Then
                        zMin = pointZ(numberPoints)
                    End If
                End If
            Next i
            If numberPoints <> SAPData.NumberPointObjects Then
                ReDim Preserve pointX(0 To numberPoints)
                ReDim Preserve pointY(0 To numberPoints)
                ReDim Preserve pointZ(0 To numberPoints)
            End If
            ' With no live points, each axis defaults to the range 0 to 1 so the scale stays
            ' finite.
            If numberPoints = 0 Then
                xMax = 1
                yMax = 1
                zMax = 1
                xMin = 0
                yMin = 0
                zMin = 0
            End If
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, Boolean)(Function(obj As SetLimitsViewModel) obj.IsPlottedPointsControlVisible))
            ' When thinning does not apply, the ratio goes back to 0 so the hidden control does
            ' not keep an old setting.
            If numberPoints <= maxPoints Then
                _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, String)(Function(obj As SetLimitsViewModel) obj.SelectedPlottedPointsRatioName))
            End If
        End Sub
#End Region
#Region " Mouse Functions "
        Private Sub ForegroundMouseDown(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs)
            ' The left button starts a drag. Start and current are both set to the press point, so
            ' a click without moving gives a selection of zero size.
            If e.LeftButton = Input.MouseButtonState.Pressed Then
                GetMouseCoordinates(e, selectionStartHoriz, selectionStartVert)
                selectionCurrentHoriz = selectionStartHoriz
                selectionCurrentVert = selectionStartVert
                drawSelection = True
            End If
        End Sub

        Private Sub ForegroundMouseUp(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs)
            ' A release with no drag started on this canvas is ignored. Otherwise it takes the
            ' final position, removes the dashed rectangle and converts the drag into limits.
            If drawSelection Then
                drawSelection = False
                GetMouseCoordinates(e, selectionCurrentHoriz, selectionCurrentVert)
                myForegroundCanvas.Children.Clear()
                SetSelectionFromDrawing()
            End If
        End Sub

        ''' <summary>
        ''' Every move updates the coordinate label. While dragging, the dashed rectangle is redrawn
        ''' from the smaller corner with absolute sizes, so a drag in any direction works.
        ''' </summary>
        Private Sub ForegroundMouseMove(ByVal sender As Object, ByVal e As Input.MouseEventArgs)
            Dim currentHoriz As Double
            Dim currentVert As Double

            GetMouseCoordinates(e, currentHoriz, currentVert)
            SetCoordinatesLabelText(currentHoriz, currentVert)
            If drawSelection Then
                selectionCurrentHoriz = currentHoriz
                selectionCurrentVert = currentVert
                Dim upperLeftCornerHoriz As Double = Math.Min(selectionStartHoriz, selectionCurrentHoriz)
                Dim upperLeftCornerVert As Double = Math.Min(selectionStartVert, selectionCurrentVert)

                myForegroundCanvas.Children.Clear()

                Dim thisRectangle As New Rectangle
                thisRectangle.Stroke = Brushes.Black
                thisRectangle.StrokeThickness = 1.0
                Dim dashCollection As DoubleCollection = New DoubleCollection()
                dashCollection.Add(2)
                dashCollection.Add(4)
                thisRectangle.StrokeDashArray = dashCollection
                thisRectangle.Width = Math.Abs(selectionCurrentHoriz - selectionStartHoriz)
                thisRectangle.Height = Math.Abs(selectionCurrentVert - selectionStartVert)
                Canvas.SetLeft(thisRectangle, upperLeftCornerHoriz)
                Canvas.SetTop(thisRectangle, upperLeftCornerVert)

                myForegroundCanvas.Children.Add(thisRectangle)
            End If
        End Sub

        Private Sub ForegroundMouseEnter(ByVal sender As Object, ByVal e As Input.MouseEventArgs)
            Dim currentHoriz As Double
            Dim currentVert As Double
            GetMouseCoordinates(e, currentHoriz, currentVert)
            SetCoordinatesLabelText(currentHoriz, currentVert)
        End Sub

        Private Sub ForegroundMouseLeave(ByVal sender As Object, ByVal e As Input.MouseEventArgs)
            _CoordinatesLabelText = ""
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, String)(Function(obj As SetLimitsViewModel) obj.CoordinatesLabelText))
        End Sub

        Private Sub GetMouseCoordinates(ByVal e As Input.MouseEventArgs, ByRef horiz As Double, ByRef vert As Double)
            Dim cp As Windows.Point
            ' Position in foreground-canvas pixels, with the origin at the top left and y growing
            ' downward.
            cp = e.GetPosition(myForegroundCanvas)
            horiz = cp.X
            vert = cp.Y
        End Sub

        ''' <summary>
        ''' Reverses DrawBackgroundNow's mapping using the draw fields from the last draw. In the
        ''' earlier example, pixel (410, 150) on a 420 by 300 canvas gives h = −2.5 + (410/420)·105
        ''' = 100 and v = 62.5 − (150/300)·75 = 25.
        ''' </summary>
        Private Sub SetCoordinatesLabelText(ByVal horiz As Double, ByVal vert As Double)
            Dim h As String = Nothing
            Dim v As String = Nothing
            Dim x As Double
            Dim y As Double
            Dim ix As Double
            Dim iy As Double
            Dim s As System.Text.StringBuilder
            x = horiz / myForegroundCanvas.ActualWidth
            y = vert / myForegroundCanvas.ActualHeight

            ix = drawLeft + x * drawWidth
            iy = drawTop - y * drawHeight
            Select Case Plane
                Case ePlane.XY
                    h = "X"
                    v = "Y"
                Case ePlane.XZ
                    h = "X"
                    v = "Z"
                Case ePlane.YZ
                    h = "Y"
                    v = "Z"
            End Select
            s = New System.Text.StringBuilder
            s.Append(h)
            s.Append("=")
            s.Append(cDisplayUnit.GetDisplayValue(ix, cDisplayUnit.eType.Length))
            s.Append(Space(3))
            s.Append(v)
            s.Append("=")
            s.Append(cDisplayUnit.GetDisplayValue(iy, cDisplayUnit.eType.Length, True))
            _CoordinatesLabelText = s.ToString
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, String)(Function(obj As SetLimitsViewModel) obj.CoordinatesLabelText))
        End Sub

        ''' <summary>
        ''' Converts the dragged corners to model coordinates. The smaller pixel x gives the
        ''' horizontal minimum, and the smaller pixel y gives the vertical maximum because the
        ''' canvas y axis is inverted. The results go into the limit pair for the current plane, and
        ''' the third axis is left unchanged. Redraws are held back while writing, and one redraw
        ''' follows.
        ''' </summary>
        Private Sub SetSelectionFromDrawing()
            Dim ix As Double
            Dim iy As Double
            Dim uMax As Double
            Dim vMin As Double
            Dim x As Double
            Dim y As Double
            Dim temp As Double
            skipDrawBackground = True

            ' Pixels are divided by the foreground canvas size but mapped with the draw fields
            ' computed from the background canvas, so the two canvases are expected to cover the
            ' same area.
            x = Math.Min(selectionStartHoriz, selectionCurrentHoriz) / myForegroundCanvas.ActualWidth  'this is x position as fraction of width
            ix = drawLeft + x * drawWidth  'this is x coordinate of current selection
            x = Math.Max(selectionStartHoriz, selectionCurrentHoriz) / myForegroundCanvas.ActualWidth  'this is x position as fraction of width
            uMax = drawLeft + x * drawWidth  'this is x coordinate of current selection

            y = Math.Min(selectionStartVert, selectionCurrentVert) / myForegroundCanvas.ActualHeight  'this is y position as fraction of height
            iy = drawTop - y * drawHeight  'this is y coordinate of current selection
            y = Math.Max(selectionStartVert, selectionCurrentVert) / myForegroundCanvas.ActualHeight  'this is y position as fraction of height
            vMin = drawTop - y * drawHeight  'this is y coordinate of current selection

            If ix > uMax Then
                'swap to keep order
                temp = ix
                ix = uMax
                uMax = temp
            End If

            If vMin > iy Then
                'swap to keep order
                temp = vMin
                vMin = iy
                iy = temp
            End If

            Select Case Plane
                Case ePlane.XY
                    _MinX.Value = ix
                    _MaxX.Value = uMax
                    _MinY.Value = vMin
                    _MaxY.Value = iy
                Case ePlane.XZ
                    _MinX.Value = ix
                    _MaxX.Value = uMax
                    _MinZ.Value = vMin
                    _MaxZ.Value = iy
                Case ePlane.YZ
                    _MinY.Value = ix
                    _MaxY.Value = uMax
                    _MinZ.Value = vMin
                    _MaxZ.Value = iy
            End Select
            DoOnPropertyChangedForFormUpdate()

            skipDrawBackground = False
            DrawBackgroundNow()
        End Sub
#End Region
#Region " Others "

        ''' <summary>
        ''' For the six limit names, passes the matching saved shared value and backing field to the
        ''' base helper SetTextBoxDouble and returns True. It returns False when the text box is
        ''' Nothing or for any other name.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then
                Return False
            End If
            Dim viewModelType As Type = GetType(SetLimitsViewModel)
            Select Case propertyName
                Case "MinX"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinX), SavedMinX, _MinX)
                    Return True
                Case "MaxX"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxX), SavedMaxX, _MaxX)
                    Return True
                Case "MinY"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinY), SavedMinY, _MinY)
                    Return True
                Case "MaxY"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxY), SavedMaxY, _MaxY)
                    Return True
                Case "MinZ"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MinZ), SavedMinZ, _MinZ)
                    Return True
                Case "MaxZ"
                    SetTextBoxDouble(oneTextBox, propertyName, viewModelType, cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, cValueDouble)(Function(obj As SetLimitsViewModel) obj.MaxZ), SavedMaxZ, _MaxZ)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides ReadOnly Property IsDisabledWhenPickingPointsOnScreen() As Boolean
            Get
                Return False
            End Get
        End Property
#End Region

#Region " Variables "
        ''' <summary>
        ''' Canvases found in the view by name. When one is Nothing, drawing or mouse handling is
        ''' skipped.
        ''' </summary>
        Private myBackgroundCanvas As Canvas = Nothing
        Private myForegroundCanvas As Canvas = Nothing
        ''' <summary>
        ''' 1-based coordinates of the live points in the current coordinate system, filled by
        ''' GetPointCoordinatesInCurrentCsys. numberPoints is their count, and slot 0 is unused.
        ''' </summary>
        Private pointX() As Double
        Private pointY() As Double
        Private pointZ() As Double
        Private numberPoints As Integer

        ''' <summary>
        ''' Extents of the live points, set to 0 to 1 on each axis when there are none.
        ''' </summary>
        Private xMax As Double
        Private yMax As Double
        Private zMax As Double
        Private xMin As Double
        Private yMin As Double
        Private zMin As Double

        ''' <summary>
        ''' Copies of the two plotted axes for the current plane, rebuilt on every draw.
        ''' </summary>
        Private hValue() As Double = Nothing
        Private vValue() As Double = Nothing

        ''' <summary>
        ''' Mapping from the last draw: model units per pixel, model coordinates of the canvas's
        ''' top-left corner, and the canvas size in model units. The mouse code depends on these
        ''' values.
        ''' </summary>
        Private drawScalefactor As Double
        Private drawLeft As Double
        Private drawTop As Double
        Private drawWidth As Double
        Private drawHeight As Double
        Private drawSelection As Boolean

        ''' <summary>
        ''' Foreground-canvas pixel coordinates of the drag's start point and current point.
        ''' </summary>
        Private selectionStartHoriz As Double
        Private selectionStartVert As Double
        Private selectionCurrentHoriz As Double
        Private selectionCurrentVert As Double
        ''' <summary>
        ''' Set while several limits are being written, so handler-driven redraws are skipped until
        ''' the single final draw.
        ''' </summary>
        Private skipDrawBackground As Boolean = False
        ''' <summary>
        ''' Set only by DrawBackgroundNow and read by Apply and OK.
        ''' </summary>
        Private illegalValuesExist As Boolean = False
        ''' <summary>
        ''' Point count above which the preview is thinned and the ratio control is shown.
        ''' </summary>
        Private maxPoints As Integer = 700

#End Region


#Region "Translation"
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "SetLimits"
            End Get

        End Property
        Public ReadOnly Property txtSetLimits As String
            Get
                Return GetTranslation("Set Limits")
            End Get
        End Property
        Public ReadOnly Property txtSetAxisLimits As String
            Get
                Return GetTranslation("Set Axis Limits")
            End Get
        End Property
        Public ReadOnly Property txtXAxis As String
            Get
                Return GetTranslation("X-Axis")
            End Get
        End Property
        Public ReadOnly Property txtYAxis As String
            Get
                Return GetTranslation("Y-Axis")
            End Get
        End Property
        Public ReadOnly Property txtZAxis As String
            Get
                Return GetTranslation("Z-Axis")
            End Get
        End Property
        Public ReadOnly Property txtMin As String
            Get
                Return GetTranslation("Min")
            End Get
        End Property
        Public ReadOnly Property txtMax As String
            Get
                Return GetTranslation("Max")
            End Get
        End Property
        Public ReadOnly Property txtShowAllX As String
            Get
                Return GetTranslation("Show All X")
            End Get
        End Property
        Public ReadOnly Property txtShowAllY As String
            Get
                Return GetTranslation("Show All Y")
            End Get
        End Property
        Public ReadOnly Property txtShowAllZ As String
            Get
                Return GetTranslation("Show All Z")
            End Get
        End Property
        Public ReadOnly Property txtSetYAxisLimits As String
            Get
                Return GetTranslation("Set Y-Axis Limits")
            End Get
        End Property
        Public ReadOnly Property txtSetZAxisLimits As String
            Get
                Return GetTranslation("Set Z-Axis Limits")
            End Get
        End Property
        Public ReadOnly Property txtDrawLimitsonPlane As String
            Get
                Return GetTranslation("Draw Limits on Plane")
            End Get
        End Property
        Public ReadOnly Property txtChoosePlane As String
            Get
                Return GetTranslation("Choose Plane")
            End Get
        End Property
        Public ReadOnly Property txtXY As String
            Get
                Return GetTranslation("X-Y")
            End Get
        End Property
        Public ReadOnly Property txtYZ As String
            Get
                Return GetTranslation("Y-Z")
            End Get
        End Property
        Public ReadOnly Property txtXZ As String
            Get
                Return GetTranslation("X-Z")
            End Get
        End Property
        Public ReadOnly Property txtLargeModelPlottedPointsControlforthisForm As String
            Get
                Return GetTranslation("Large Model Plotted Points Control for this Form")
            End Get
        End Property

        Public ReadOnly Property txtPlottedPointsRatio As String
            Get
                Return GetTranslation("Plotted Points Ratio")
            End Get
        End Property
        Public ReadOnly Property txtIgnoreLimitSettings As String
            Get
                Return GetTranslation("Ignore Limit Settings")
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

        Public Enum ePlane
            <cDescription("X-Y")> XY = 1
            <cDescription("Y-Z")> YZ = 2
            <cDescription("X-Z")> XZ = 3
        End Enum
        ''' <summary>
        ''' The integer value counts tenths for GetPlottedPointsNStep. The descriptions are the list
        ''' items and are mapped back to the integer when a selection is read, so the list text must
        ''' match these descriptions exactly.
        ''' </summary>
        Public Enum ePlottedPointsRatio
            <cDescription("0 (Minimum:  Recommended)")> N0 = 0
            <cDescription("0.1")> N1 = 1
            <cDescription("0.2")> N2 = 2
            <cDescription("0.3")> N3 = 3
            <cDescription("0.4")> N4 = 4
            <cDescription("0.5")> N5 = 5
            <cDescription("0.6")> N6 = 6
            <cDescription("0.7")> N7 = 7
            <cDescription("0.8")> N8 = 8
            <cDescription("0.9")> N9 = 9
            <cDescription("1 (All Points)")> N10 = 10
        End Enum

        ''' <summary>
        ''' Attribute subclass used on the enums above; it reports SetLimitsViewModel to the base
        ''' class as its type.
        ''' </summary>
        Public Class cDescriptionAttribute : Inherits cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)
            End Sub

            Protected Overrides ReadOnly Property MyType() As System.Type
                Get
                    Return GetType(SetLimitsViewModel)
                End Get
            End Property

        End Class

        ''' <summary>
        ''' Selects which axis pairs SetToStructureLimits overwrites. All is used when the form is
        ''' reset to default values.
        ''' </summary>
        Private Enum eSetToStructureLimits
            X = 1
            Y = 2
            Z = 3
            All = 4
        End Enum

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.SetLimits
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.FileExportPLOTFile
            End Get
        End Property
    End Class


End Namespace
