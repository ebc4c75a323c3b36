' Backs a dialog that sets the plan, elevation and aperture angles of a 3D view and draws a live
' preview of them. The three angles live in cValueDouble objects seeded from shared fields, so a
' new dialog starts from the last applied values before construction invokes the current-window
' callback. Step buttons change an angle by one degree, and preset buttons jump to fixed views.
' Preset buttons and the angle objects' change events both lead to DrawNow, which asks
' InitializeSet3DViewDrawing for projected geometry and paints six filled faces plus an axis triad
' on two canvases. Apply validates the view, copies the angles into the shared fields, then hands
' them to the Set3DView callback.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia.xMath
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class Set3DViewViewModel
    Inherits ViewModelBaseDisplay


    ''' <summary>
    ''' Instance values start from the shared Saved fields, so each new dialog opens with the angles
    ''' last stored by SaveSharedData (225, 35 and 60 before any Apply). The constructor's
    ''' ResetFormToCurrentWindowSettings call runs after these initializers.
    ''' </summary>
    Private _PlanAngle As New cValueDouble(SavedPlanAngle, cDisplayUnit.eType.Angle)
    Private _ElevationAngle As New cValueDouble(SavedElevationAngle, cDisplayUnit.eType.Angle)
    Private _ApertureAngle As New cValueDouble(SavedApertureAngle, cDisplayUnit.eType.Angle)

    ''' <summary>
    ''' Shared by all instances for the life of the process. Only SaveSharedData writes them; the
    ''' field initializers above and SetTextBox read them.
    ''' </summary>
    Private Shared SavedPlanAngle As Double = 225.0#
    Private Shared SavedElevationAngle As Double = 35.0#
    Private Shared SavedApertureAngle As Double = 60.0#

    ''' <summary>
    ''' The parameterless form passes eViewAction.NotSpecified to the base, and both constructors
    ''' finish through DoNewActions.
    ''' </summary>
    Sub New()
        MyBase.New(eViewAction.NotSpecified)

        DoNewActions()

    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)

        DoNewActions()

    End Sub

    ''' <summary>
    ''' Order matters here. The view must exist before its visual tree is searched by name for the
    ''' two canvases, and AngleChanged is hooked before ResetFormToCurrentWindowSettings so the
    ''' first redraw can use both canvases. DrawNow returns at once while either canvas field is
    ''' still Nothing.
    ''' </summary>
    Private Sub DoNewActions()
        Me.CreateView(ViewEnum.Set3DView, Nothing)
        Me.EnumVisualForCanvas(DirectCast(Me.View, System.Windows.Media.Visual), NameOf(my3DViewCanvas), my3DViewCanvas)
        Me.EnumVisualForCanvas(DirectCast(Me.View, System.Windows.Media.Visual), NameOf(myAxesCanvas), myAxesCanvas)

        ' The handlers attach to the current cValueDouble objects. If a property setter later
        ' assigns a new object, that new object has no AngleChanged attached.
        AddHandler Me.PlanAngle.PropertyChanged, AddressOf AngleChanged
        AddHandler Me.ElevationAngle.PropertyChanged, AddressOf AngleChanged
        AddHandler Me.ApertureAngle.PropertyChanged, AddressOf AngleChanged

        ResetFormToCurrentWindowSettings()

    End Sub

    ''' <summary>
    ''' The validation rule names give -360 to 360 inclusive, the same band MovePlan and
    ''' MoveElevation wrap within. ApertureAngle's rule gives 0 to 180, matching MoveAperture.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                GetType(ValueMustPassCheckNum_ValidationRule),
                GetType(BetweenMinusThreeSixtyAndThreeSixtyInclusive_ValidationRule))>
    Public Property PlanAngle As cValueDouble
        Get
            Return _PlanAngle
        End Get
        Set(ByVal value As cValueDouble)
            _PlanAngle = value
            ' The property name is obtained from the lambda rather than typed as a string.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.PlanAngle))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                GetType(ValueMustPassCheckNum_ValidationRule),
                GetType(BetweenMinusThreeSixtyAndThreeSixtyInclusive_ValidationRule))>
    Public Property ElevationAngle As cValueDouble
        Get
            Return _ElevationAngle
        End Get
        Set(ByVal value As cValueDouble)
            _ElevationAngle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ElevationAngle))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule),
                GetType(ValueMustPassCheckNum_ValidationRule),
                GetType(BetweenZeroAndOneHundredEightyInclusive_ValidationRule))>
    Public Property ApertureAngle As cValueDouble
        Get
            Return _ApertureAngle
        End Get
        Set(ByVal value As cValueDouble)
            _ApertureAngle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ApertureAngle))
        End Set
    End Property

    ''' <summary>
    ''' Each command getter builds a new DelegateCommand on every read. A binding therefore holds
    ''' whichever instance it read last, and no command state survives between reads.
    ''' </summary>
    Public ReadOnly Property MoveUpPlanCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveUpPlan)
        End Get
    End Property

    Public ReadOnly Property MoveDownPlanCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveDownPlan)
        End Get
    End Property

    Public ReadOnly Property MoveUpElevationCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveUpElevation)
        End Get
    End Property

    Public ReadOnly Property MoveDownElevationCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveDownElevation)
        End Get
    End Property

    Public ReadOnly Property MoveUpApertureCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveUpAperture)
        End Get
    End Property

    Public ReadOnly Property MoveDownApertureCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveDownAperture)
        End Get
    End Property

    Public ReadOnly Property Set3DCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Set3D)
        End Get
    End Property

    Public ReadOnly Property SetXYCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetXY)
        End Get
    End Property

    Public ReadOnly Property SetXZCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetXZ)
        End Get
    End Property

    Public ReadOnly Property SetYZCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf SetYZ)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Uses the nested delegate type whose CanExecute is overridden to return True.
    ''' </summary>
    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf ResetFormToCurrentWindowSettings)
        End Get
    End Property

    Public ReadOnly Property ApplyCommand As ApplyCommandDelegate
        Get
            ' The lambda calls Apply with fromOK left at its default of False.
            Return New ApplyCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public ReadOnly Property OKCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf OK)
        End Get
    End Property

    Public Overrides ReadOnly Property IsDisabledWhenPickingPointsOnScreen As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "Set3DView"
        End Get
    End Property

    ''' <summary>
    ''' Each txt property passes its English caption to GetTranslation on every read; no result is
    ''' cached.
    ''' </summary>
    Public ReadOnly Property txtSet3DView As String
        Get
            Return MyBase.GetTranslation("Set 3D View")
        End Get
    End Property

    Public ReadOnly Property txtViewDirectionAngle As String
        Get
            Return MyBase.GetTranslation("View Direction Angle")
        End Get
    End Property

    Public ReadOnly Property txtPlan As String
        Get
            Return MyBase.GetTranslation("Plan")
        End Get
    End Property

    Public ReadOnly Property txtElevation As String
        Get
            Return MyBase.GetTranslation("Elevation")
        End Get
    End Property

    Public ReadOnly Property txtAperture As String
        Get
            Return MyBase.GetTranslation("Aperture")
        End Get
    End Property

    Public ReadOnly Property txtFastView As String
        Get
            Return MyBase.GetTranslation("Fast View")
        End Get
    End Property

    Public ReadOnly Property txt3d As String
        Get
            Return MyBase.GetTranslation("3-d")
        End Get
    End Property

    Public ReadOnly Property txtxy As String
        Get
            Return MyBase.GetTranslation("xy")
        End Get
    End Property

    Public ReadOnly Property txtxz As String
        Get
            Return MyBase.GetTranslation("xz")
        End Get
    End Property

    Public ReadOnly Property txtyz As String
        Get
            Return MyBase.GetTranslation("yz")
        End Get
    End Property

    Public ReadOnly Property txtResetFormtoCurrentWindowSettings As String
        Get
            Return MyBase.GetTranslation("Reset Form to Current Window Settings")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Set3DView
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Set3DView
        End Get
    End Property

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' A missing view skips validation entirely; otherwise ValidateView must pass. Saving
        ' before the invoke means the callback receives exactly the values the next dialog will
        ' open with. A failed validation leaves the shared fields unchanged and the Set3DView
        ' callback is not invoked.
        If _View Is Nothing OrElse ValidateView(_View) Then

            SaveSharedData()

            CallBackDefinitions.Set3DView.Invoke(SavedPlanAngle, SavedElevationAngle, SavedApertureAngle)

        End If
    End Sub

    Protected Overrides Sub SaveSharedData()

        ' Copies the working values into the shared fields, which nothing else in this class
        ' resets, so the last applied angles carry over to later dialog instances.
        SavedPlanAngle = _PlanAngle.Value
        SavedElevationAngle = _ElevationAngle.Value
        SavedApertureAngle = _ApertureAngle.Value

    End Sub

    Protected Overrides Sub UnitsWereChanged()

        ' Re-raises notifications for the three angle objects after a units switch; the stored
        ' values themselves are not converted here.
        OnPropertyChanged(PlanAngle)
        OnPropertyChanged(ElevationAngle)
        OnPropertyChanged(ApertureAngle)

    End Sub

    Protected Overrides Sub UpdateApply()

        ' ApplyCommand is read twice here, and each read creates a new command. The property
        ' notification prompts bindings to read it again.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, ApplyCommandDelegate)(Function(obj As Set3DViewViewModel) obj.ApplyCommand))

    End Sub

    Private Sub MoveUpPlan()
        MovePlan(1)
    End Sub

    Private Sub MoveDownPlan()
        MovePlan(-1)
    End Sub

    ''' <summary>
    ''' Steps by one degree and wraps past the ends of -360..360. For example, 360 plus 1 gives 361,
    ''' which becomes -360, and -360 minus 1 gives -361, which becomes 360. Values inside the band
    ''' are kept, so 359 plus 1 stays 360. This method notifies PlanAngle but does not call DrawNow;
    ''' the AngleChanged handler on the value object is the redraw path in this class.
    ''' </summary>
    Private Sub MovePlan(ByVal increment As Integer)

        _PlanAngle.Value = _PlanAngle.Value + increment

        If _PlanAngle.Value < -360.0# Then
            _PlanAngle.Value = 360.0#
        End If

        If _PlanAngle.Value > 360.0# Then
            _PlanAngle.Value = -360.0#
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.PlanAngle))

    End Sub

    Private Sub MoveUpElevation()
        MoveElevation(1)
    End Sub

    Private Sub MoveDownElevation()
        MoveElevation(-1)
    End Sub

    ''' <summary>
    ''' Same wrap as MovePlan over -360..360, so 360 stepped up becomes -360. Elevation is not
    ''' limited to -90..90 here.
    ''' </summary>
    Private Sub MoveElevation(ByVal increment As Integer)

        _ElevationAngle.Value = _ElevationAngle.Value + increment

        If _ElevationAngle.Value < -360.0# Then
            _ElevationAngle.Value = 360.0#
        End If

        If _ElevationAngle.Value > 360.0# Then
            _ElevationAngle.Value = -360.0#
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ElevationAngle))

    End Sub
    Private Sub MoveUpAperture()
        MoveAperture(1)
    End Sub

    Private Sub MoveDownAperture()
        MoveAperture(-1)
    End Sub

    ''' <summary>
    ''' Wraps inside 0..180: 180 stepped up gives 181, which becomes 0, and 0 stepped down gives -1,
    ''' which becomes 180.
    ''' </summary>
    Private Sub MoveAperture(ByVal increment As Integer)

        _ApertureAngle.Value = _ApertureAngle.Value + increment

        If _ApertureAngle.Value < 0.0# Then
            _ApertureAngle.Value = 180.0#
        End If

        If _ApertureAngle.Value > 180.0# Then
            _ApertureAngle.Value = 0.0#
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ApertureAngle))

    End Sub

    ''' <summary>
    ''' Writes 225, 35 and 60 into the existing value objects, then notifies and redraws. The shared
    ''' fields stay unchanged until Apply.
    ''' </summary>
    Private Sub Set3D()

        PlanAngle.Value = 225.0#
        ElevationAngle.Value = 35.0#
        ApertureAngle.Value = 60.0#
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    ''' <summary>
    ''' Preset with plan 270 and elevation 90. The aperture keeps its current value, as it does in
    ''' SetXZ and SetYZ.
    ''' </summary>
    Private Sub SetXY()

        PlanAngle.Value = 270.0#
        ElevationAngle.Value = 90.0#
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    ''' <summary>
    ''' Preset with plan 270 and elevation 0; the aperture is untouched.
    ''' </summary>
    Private Sub SetXZ()

        PlanAngle.Value = 270.0#
        ElevationAngle.Value = 0.0#
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    ''' <summary>
    ''' Preset with plan 0 and elevation 0; the aperture is untouched.
    ''' </summary>
    Private Sub SetYZ()

        PlanAngle.Value = 0.0#
        ElevationAngle.Value = 0.0#
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    ''' <summary>
    ''' Uses the same literals as the shared field initializers rather than the current shared
    ''' values, so anything saved by an earlier Apply is ignored.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()

        PlanAngle.Value = 225.0#
        ElevationAngle.Value = 35.0#
        ApertureAngle.Value = 60.0#
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    Private Sub ResetFormToCurrentWindowSettings()

        ' The three Value properties are passed as arguments. Where the callback's parameters are
        ' ByRef, Visual Basic copies the results back into each Value after the call. The
        ' notifications and redraw that follow make the form and preview show whatever the values
        ' now hold.
        CallBackDefinitions.GetCurrentWindow3DViewSettings.Invoke(_PlanAngle.Value, _ElevationAngle.Value, _ApertureAngle.Value)
        DoOnPropertyChangedForFormUpdate()
        DrawNow()

    End Sub

    Private Sub DoOnPropertyChangedForFormUpdate()

        ' Raises change notices for all three angles, for use after several values have been
        ' written directly.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.PlanAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ElevationAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ApertureAngle))

    End Sub


    ''' <summary>
    ''' EnumVisualForCanvas fills these during construction; DrawNow does nothing while either one
    ''' is Nothing.
    ''' </summary>
    Private my3DViewCanvas As System.Windows.Controls.Canvas = Nothing
    Private myAxesCanvas As System.Windows.Controls.Canvas = Nothing

    Private pointX() As Double
    Private pointY() As Double
    Private pointZ() As Double

    Private numberPoints As Integer

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so DrawNow's locals Xmin, Ymin, Xmax and Ymax hide
    ''' the fields xMin, yMin, xMax and yMax. DrawNow writes those locals, not these fields.
    ''' </summary>
    Private xMax As Double
    Private yMax As Double
    Private zMax As Double
    Private xMin As Double
    Private yMin As Double
    Private zMin As Double
    ''' <summary>
    ''' Model units per canvas pixel, plus the model rectangle mapped onto the 3D canvas. Partway
    ''' through DrawNow, drawLeft, drawTop, drawWidth and drawHeight are overwritten with the axes
    ''' canvas frame, so after a draw they describe that canvas.
    ''' </summary>
    Private drawScalefactor As Double
    Private drawLeft As Double
    Private drawTop As Double
    Private drawWidth As Double
    Private drawHeight As Double

    Private Sub AngleChanged(ByVal sender As Object, e As PropertyChangedEventArgs)

        ' Runs on any PropertyChanged from the three angle objects, whatever property name the
        ' event carries.
        DrawNow()

    End Sub

    Private Sub DrawNow()

        ' The InitializeSet3DViewDrawing callback must fill the extents and allocate every array.
        ' They start as Nothing and are indexed right after the call: face data at 1 to 6, axis
        ' vectors at 1 to 3.
        If Me.my3DViewCanvas Is Nothing OrElse Me.myAxesCanvas Is Nothing Then
            Exit Sub
        End If

        Dim Xmin As Double
        Dim Ymin As Double
        Dim Xmax As Double
        Dim Ymax As Double
        Dim X1Coord() As Integer
        Dim X2Coord() As Integer
        Dim Y1Coord() As Integer
        Dim Y2Coord() As Integer
        Dim ExtrudeColor() As String
        Dim TransformedX() As Double
        Dim TransformedY() As Double
        Dim Vector1X() As Double
        Dim Vector1Y() As Double

        CallBackDefinitions.InitializeSet3DViewDrawing.Invoke(_PlanAngle.Value, _ElevationAngle.Value, _ApertureAngle.Value, Xmin, Ymin, Xmax, Ymax,
                             X1Coord, X2Coord, Y1Coord, Y2Coord, ExtrudeColor, TransformedX, TransformedY, Vector1X, Vector1Y)


        Dim x0Margin As Integer = 10
        Dim tolerance As Double = 0.000001

        ' Gives model units per pixel along each direction, leaving a 10-pixel margin on each
        ' side; the larger one is kept so the whole extent fits both ways. Example: a 220 by 120
        ' canvas with x from 0 to 100 and y from 0 to 80 gives dX = 100/200 = 0.5 and dY = 80/100
        ' = 0.8, so the scale is 0.8.
        Dim dX As Double = (Xmax - Xmin) / (Me.my3DViewCanvas.ActualWidth - 2 * x0Margin)
        Dim dY As Double = (Ymax - Ymin) / (Me.my3DViewCanvas.ActualHeight - 2 * x0Margin)

        Me.drawScalefactor = dX
        If dY > Me.drawScalefactor Then
            Me.drawScalefactor = dY
        End If

        ' Flat extents, such as a single point, give a zero scale, which would make drawWidth and
        ' drawHeight zero; 1 is used instead.
        If Me.drawScalefactor = 0.0# Then
            Me.drawScalefactor = 1.0#
        End If

        ' Centres the extents in the canvas. Continuing the example, xMid = 50 and drawLeft = 50 -
        ' 0.5*220*0.8 = -38, with drawWidth 176. So x = 0 maps to pixel 47.5 and x = 100 to 172.5,
        ' centred on 110.
        Dim xMid As Double = 0.5 * (Xmax + Xmin)
        Me.drawLeft = xMid - 0.5 * Me.my3DViewCanvas.ActualWidth * Me.drawScalefactor
        Dim yMid As Double = 0.5 * (Ymax + Ymin)
        ' drawTop is the top edge in model units, because y grows upward in the model but downward
        ' on the canvas. In the example yMid = 40, drawTop = 88 and drawHeight = 96, so y = 80
        ' lands at pixel 10 and y = 0 at 110.
        Me.drawTop = yMid + 0.5 * Me.my3DViewCanvas.ActualHeight * Me.drawScalefactor
        Me.drawWidth = Me.my3DViewCanvas.ActualWidth * Me.drawScalefactor
        Me.drawHeight = Me.my3DViewCanvas.ActualHeight * Me.drawScalefactor

        Me.my3DViewCanvas.Children.Clear()
        Me.my3DViewCanvas.Background = System.Windows.Media.Brushes.White

        Dim drawBrush As New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black)

        Dim iExtrude As Integer
        ' Faces are added in index order 1 to 6. With equal z-order, later canvas children paint
        ' over earlier ones, so this order decides which faces cover others.
        For iExtrude = 1 To 6
            ' Sized 0 to 4 so the corners can use indices 1 to 4; element 0 is left unset.
            Dim xpCoord(4) As Double
            Dim ypCoord(4) As Double
            Dim jPoint As Integer

            ' Corners are read in the order X1, X2, Y2, Y1, and the polygon and its outline join
            ' them in exactly that sequence, so this order decides which corners share an edge.
            xpCoord(1) = TransformedX(X1Coord(iExtrude))
            xpCoord(2) = TransformedX(X2Coord(iExtrude))
            xpCoord(3) = TransformedX(Y2Coord(iExtrude))
            xpCoord(4) = TransformedX(Y1Coord(iExtrude))

            ypCoord(1) = TransformedY(X1Coord(iExtrude))
            ypCoord(2) = TransformedY(X2Coord(iExtrude))
            ypCoord(3) = TransformedY(Y2Coord(iExtrude))
            ypCoord(4) = TransformedY(Y1Coord(iExtrude))

            ' The colour arrives as a string and goes through WPF's BrushConverter, which accepts
            ' named colours and hex forms; the cast expects a solid colour brush.
            Dim extrudeBrush As System.Windows.Media.SolidColorBrush = CType(New System.Windows.Media.BrushConverter().ConvertFromString(ExtrudeColor(iExtrude)), System.Windows.Media.SolidColorBrush)
            Dim newPolygon As New System.Windows.Shapes.Polygon
            newPolygon.Fill = extrudeBrush

            For jPoint = 1 To 4

                ' Maps model coordinates to a 0..1 fraction of the canvas, flipping y, and then to
                ' pixels.
                Dim pX As Double = (xpCoord(jPoint) - Me.drawLeft) / Me.drawWidth
                Dim pY As Double = (Me.drawTop - ypCoord(jPoint)) / Me.drawHeight

                Dim xP As Double = pX * Me.my3DViewCanvas.ActualWidth
                Dim yP As Double = pY * Me.my3DViewCanvas.ActualHeight

                Dim newPoint As New System.Windows.Point(xP, yP)
                newPolygon.Points.Add(newPoint)

            Next jPoint
            Me.my3DViewCanvas.Children.Add(newPolygon)

            Dim iPoint As Integer
            ' Outlines the face in black. nextPoint wraps from the last point back to 0, closing
            ' the loop with four edges.
            For iPoint = 0 To newPolygon.Points.Count - 1
                Dim nextPoint As Integer = iPoint + 1
                If nextPoint > newPolygon.Points.Count - 1 Then
                    nextPoint = 0
                End If

                Dim newLine As New System.Windows.Shapes.Line
                newLine.Stroke = System.Windows.Media.Brushes.Black

                newLine.X1 = newPolygon.Points(iPoint).X
                newLine.X2 = newPolygon.Points(nextPoint).X
                newLine.Y1 = newPolygon.Points(iPoint).Y
                newLine.Y2 = newPolygon.Points(nextPoint).Y

                Me.my3DViewCanvas.Children.Add(newLine)

            Next iPoint


        Next iExtrude

        '' Now draw the axes

        Me.drawLeft = -0.5 * Me.myAxesCanvas.ActualWidth
        ' Axes canvas frame: one unit per pixel, with the model origin at the canvas centre, so
        ' the mapping below reduces to x + width/2 and height/2 - y. For a 100 by 100 canvas the
        ' origin lands at pixel (50, 50).
        Me.drawTop = 0.5 * Me.myAxesCanvas.ActualHeight
        Me.drawWidth = Me.myAxesCanvas.ActualWidth
        Me.drawHeight = Me.myAxesCanvas.ActualHeight

        ' Every shaft is 30 percent of the axes canvas width whatever the model size; only the
        ' direction comes from the callback.
        Dim axisLength As Double = 0.3 * Me.myAxesCanvas.ActualWidth
        Dim drawBlue = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)

        Dim xMidAxes As Double = 0.0#
        Dim pX0 As Double = (xMidAxes - Me.drawLeft) / Me.drawWidth
        Dim yMidAxes As Double = 0.0#
        Dim pY0 As Double = (Me.drawTop - yMidAxes) / Me.drawHeight
        Dim xA0 As Double = pX0 * Me.myAxesCanvas.ActualWidth
        Dim yA0 As Double = pY0 * Me.myAxesCanvas.ActualHeight


        Me.myAxesCanvas.Children.Clear()
        Me.myAxesCanvas.Background = System.Windows.Media.Brushes.White

        Dim myLine As System.Windows.Shapes.Line
        For i = 1 To 3

            ' Length of the projected axis direction. An axis shorter than the tolerance is
            ' skipped along with its label, which avoids dividing by almost zero.
            Dim a As Double = Math.Sqrt(Vector1X(i) * Vector1X(i) + Vector1Y(i) * Vector1Y(i))
            If a > tolerance Then

                Dim uX As Double = Vector1X(i) / a
                Dim uY As Double = Vector1Y(i) / a

                ' Tip of the shaft: the unit direction scaled to axisLength and measured from the
                ' origin.
                Dim xT As Double = axisLength * uX
                Dim yT As Double = axisLength * uY

                'draw axis shaft
                myLine = New System.Windows.Shapes.Line
                myLine.Stroke = drawBlue
                Dim pXT As Double = (xT - Me.drawLeft) / Me.drawWidth
                Dim pYT As Double = (Me.drawTop - yT) / Me.drawHeight
                Dim xAT As Double = pXT * Me.myAxesCanvas.ActualWidth
                Dim yAT As Double = pYT * Me.myAxesCanvas.ActualHeight
                myLine.X1 = xA0
                myLine.X2 = xAT
                myLine.Y1 = yA0
                myLine.Y2 = yAT
                Me.myAxesCanvas.Children.Add(myLine)

                'draw 2 lines forming arrowhead
                Dim headX1, headY1, headX2, headY2 As Double
                ' The head points are computed in pixel coordinates from the shaft ends just
                ' drawn.
                GetArrowHeadCoordinates(xA0, yA0, xAT, yAT, headX1, headY1, headX2, headY2)

                myLine = New System.Windows.Shapes.Line
                myLine.Stroke = drawBlue
                myLine.X1 = xAT
                myLine.X2 = headX1
                myLine.Y1 = yAT
                myLine.Y2 = headY1
                Me.myAxesCanvas.Children.Add(myLine)

                myLine = New System.Windows.Shapes.Line
                myLine.Stroke = drawBlue
                myLine.X1 = xAT
                myLine.X2 = headX2
                myLine.Y1 = yAT
                myLine.Y2 = headY2
                Me.myAxesCanvas.Children.Add(myLine)

                Dim axisName As String = ""
                ' Indices 1, 2 and 3 label X, Y and Z, in the order the callback supplies the
                ' vectors.
                Select Case i
                    Case 1 : axisName = "X"
                    Case 2 : axisName = "Y"
                    Case 3 : axisName = "Z"
                End Select

                Dim axisFormattedText As New System.Windows.Media.FormattedText(axisName,
                                        System.Globalization.CultureInfo.CurrentUICulture,
                                        System.Windows.FlowDirection.LeftToRight,
                                        New System.Windows.Media.Typeface(New System.Windows.Media.FontFamily("Arial"), System.Windows.FontStyles.Normal, System.Windows.FontWeights.Bold, System.Windows.FontStretches.Normal),
                                        14,
                                        System.Windows.Media.Brushes.Black)

                ' The label centre sits at 1.33 times the shaft length along the same direction,
                ' beyond the arrow tip.
                Dim xTxt As Double = 1.33 * axisLength * uX
                Dim yTxt As Double = 1.33 * axisLength * uY
                Dim pXTxt As Double = (xTxt - Me.drawLeft) / Me.drawWidth
                Dim pYTxt As Double = (Me.drawTop - yTxt) / Me.drawHeight
                Dim xATxt As Double = pXTxt * Me.myAxesCanvas.ActualWidth
                Dim yATxt As Double = pYTxt * Me.myAxesCanvas.ActualHeight

                ' Canvas.SetLeft and SetTop place the top-left corner, so half the size measured
                ' from the FormattedText is subtracted to centre the label.
                xATxt -= (axisFormattedText.Width / 2.0#)
                yATxt -= (axisFormattedText.Height / 2.0#)

                Dim textBlock As New System.Windows.Controls.TextBlock
                textBlock.Text = axisName
                textBlock.Foreground = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black)
                System.Windows.Controls.Canvas.SetLeft(textBlock, xATxt)
                System.Windows.Controls.Canvas.SetTop(textBlock, yATxt)
                Me.myAxesCanvas.Children.Add(textBlock)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the two outer ends of the arrowhead. Both sit 80 percent along the shaft, offset to
    ''' either side by 15 percent of the shaft length at right angles to it. Example, assuming ATN2
    ''' gives 0 for a rightward shaft: from (50, 50) to (80, 50), theta is pi/2, the head midpoint
    ''' is (74, 50) and halfWidth is 4.5. The points come out at (74, 45.5) and (74, 54.5).
    ''' </summary>
    Private Sub GetArrowHeadCoordinates(ByVal shaftX0 As Double, ByVal shaftY0 As Double, ByVal shaftX1 As Double, ByVal shaftY1 As Double,
                                        ByRef headX1 As Double, ByRef headY1 As Double, ByRef headX2 As Double, ByRef headY2 As Double)

        Dim dx As Double = shaftX1 - shaftX0
        Dim dy As Double = shaftY0 - shaftY1 'note that y-axis is in opposite direction for drawing as compared to normal math
        Dim shaftHypo As Double = Math.Sqrt(dx * dx + dy * dy)
        ' Adding a quarter turn gives the direction perpendicular to the shaft, in the flipped-y
        ' frame set up by dy.
        Dim theta As Double = ATN2(dy, dx) + 0.5 * Math.PI

        'go part way up the arrow head
        Dim arrowheadFraction As Double = 0.8
        Dim headMidX As Double = shaftX0 + arrowheadFraction * (shaftX1 - shaftX0)
        Dim headMidY As Double = shaftY0 + arrowheadFraction * (shaftY1 - shaftY0)

        'now find width of head
        Dim halfWidth As Double = 0.15 * shaftHypo

        'first arrowhead line
        headX1 = headMidX + Math.Cos(theta) * halfWidth
        ' Sine is subtracted because canvas y grows downward, undoing the flip applied to dy.
        headY1 = headMidY - Math.Sin(theta) * halfWidth

        'now compute theta for second line point by rotating an additional 180 degrees
        theta = theta - Math.PI

        'next arrowhead line
        headX2 = headMidX + Math.Cos(theta) * halfWidth
        headY2 = headMidY - Math.Sin(theta) * halfWidth

    End Sub


    ''' <summary>
    ''' A Nothing box returns False at once. Each known angle name hands SetTextBoxDouble the shared
    ''' saved value together with the working field. Any other name returns False, leaving that box
    ''' unhandled here.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim viewType As Type = GetType(Set3DViewViewModel)

        Select Case propertyName

            Case NameOf(PlanAngle)
                SetTextBoxDouble(oneTextBox, propertyName, viewType, cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.PlanAngle), SavedPlanAngle, _PlanAngle)
                Return True

            Case NameOf(ElevationAngle)
                SetTextBoxDouble(oneTextBox, propertyName, viewType, cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ElevationAngle), SavedElevationAngle, _ElevationAngle)
                Return True

            Case NameOf(ApertureAngle)
                SetTextBoxDouble(oneTextBox, propertyName, viewType, cReflectionHelper.GetPropertyName(Of Set3DViewViewModel, cValueDouble)(Function(obj As Set3DViewViewModel) obj.ApertureAngle), SavedApertureAngle, _ApertureAngle)
                Return True

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Command whose CanExecute is overridden to return True for any parameter.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function

    End Class

    Public Class ResetFormToCurrentWindowSettingsCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Description attribute that reports Set3DViewViewModel as its MyType.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(Set3DViewViewModel)
            End Get
        End Property

    End Class

End Class
End Namespace
