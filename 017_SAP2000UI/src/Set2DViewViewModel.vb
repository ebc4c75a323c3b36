' Backs a dialog that picks a plane, a fixed coordinate on the axis left out of it and a facing
' direction for a 2D view, and sends them to the host through CallBackDefinitions.Set2DView. Live
' model points are read into 1-based arrays and drawn as gray circles with axis arrows on a
' background canvas. A transparent foreground canvas above it carries a red marker for the fixed
' coordinate and a dashed zoom box. Mouse handlers map pixels back to model units with the mapping
' the last background draw stored. Shared Saved fields carry settings between instances, and
' skipDrawNow with backgroundDrawingNeeded decide when and how much is redrawn.
Imports System.ComponentModel
Imports ZENLELIX.Core
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Holds the form state in private fields and exposes it to bindings through properties. Almost
''' every change ends in DrawNow, which repaints the cheap foreground each time and the costly
''' background only when flagged.
''' </summary>
Public Class Set2DViewViewModel
    Inherits ViewModelBaseDisplay


#Region " Fields "

    ' These fields are set by the property and view
    Private _Plane As ePlane
    ''' <summary>
    ''' Value objects for the five candidate fixed coordinates. Which one is editable, drawn and
    ''' sent by Apply follows from _Plane and the Cartesian/cylindrical flags; see IsXCoord through
    ''' IsThetaCoord.
    ''' </summary>
    Private _X As cValueDouble
    Private _Y As cValueDouble
    Private _Z As cValueDouble
    Private _R As cValueDouble
    Private _Theta As cValueDouble
    Private _ViewDirection As eViewDirection

    ''' <summary>
    ''' Descriptions of all eleven ePlottedPointsRatio members in order N0 to N10, filled once in
    ''' DoNewActions. GetPlottedPointsNStep turns the selected entry back into its integer.
    ''' </summary>
    Private _PlottedPointsRatioNameList As New List(Of String)
    Private _SelectedPlottedPointsRatioName As String

    ' This field exists purely for saving the current state of the form.  The property is irrelevant for this form.
    Private Shared SavedPlane As ePlane = ePlane.XY
    ''' <summary>
    ''' Shared across all instances, so a newly opened dialog starts from the plane, direction and
    ''' values last written by SaveSharedData. SetTextBox also passes these to SetTextBoxDouble.
    ''' </summary>
    Private Shared SavedX As Double = 0.0
    Private Shared SavedY As Double = 0.0
    Private Shared SavedZ As Double = 0.0
    Private Shared SavedR As Double = 0.0
    Private Shared SavedTheta As Double = 0.0
    Private Shared SavedViewDirection As eViewDirection = eViewDirection.FrontFace

    ' These fields hold the Canvases on the View
    Private my2DViewBackgroundCanvas As System.Windows.Controls.Canvas = Nothing
    ''' <summary>
    ''' Located by name in DoNewActions. Every drawing path and the mouse handler hookup check it
    ''' for Nothing first.
    ''' </summary>
    Private my2DViewForegroundCanvas As System.Windows.Controls.Canvas = Nothing

    ' These fields hold coordinate system information, and are determined by the present coordinate system
    Private _IsCartesianCoordSystem As Boolean

    ''' <summary>
    ''' Set together by PresentCoordSystemWasChanged. Exactly one is True after a CoordType of 1, 2
    ''' or 3, and neither changes for any other CoordType.
    ''' </summary>
    Private _IsCylindricalCoordSystem As Boolean

    ' These fields are set by the View
    Private _IsZoomed As Boolean = False
    ''' <summary>
    ''' While _IsZoomed is set, DrawBackground frames the box held in zoomStartHValue through
    ''' zoomEndVValue instead of the point extents. It is cleared by a plane change, a coordinate
    ''' system change, both resets and a double click in empty space.
    ''' </summary>
    Private _IsMouseOnCanvas As Boolean = False
    Private _CoordinatesLabelText As String = ""

    ' These fields contain the model coordinates for the window in the present coordinate system
    Private pointX() As Double
    ''' <summary>
    ''' Filled 1-based by GetPointCoordinatesInCurrentCsys with one entry per live point object.
    ''' Index 0 is allocated but never filled, and numberPoints is the last used index.
    ''' </summary>
    Private pointY() As Double
    Private pointZ() As Double
    Private numberPoints As Integer
    Private xMax As Double
    ''' <summary>
    ''' Extents of the live points. With no live points they fall back to a 0 to 1 box, so the scale
    ''' factor stays finite.
    ''' </summary>
    Private yMax As Double
    Private zMax As Double
    Private xMin As Double
    Private yMin As Double
    Private zMin As Double

    ' These fields are maintained locally
    ' hvalue() and vvalue() contain the horizontal and vertical coordinates for the window
    Private hValue() As Double = Nothing
    ''' <summary>
    ''' Clones of the point arrays chosen for the current plane by DrawBackground. Mouse picking
    ''' searches these, so a pick always matches what was last drawn.
    ''' </summary>
    Private vValue() As Double = Nothing
    ' These fields contain information used to convert model coordinates to foreground canvas pixel coordinates
    Private drawScalefactor As Double
    Private drawLeft As Double
    Private drawTop As Double
    Private drawWidth As Double
    Private drawHeight As Double
    ' This field is used to improve Draw() performance.  It is initialized as True
    ' to make sure that the background is drawn the very first time there is a drawing.
    Private backgroundDrawingNeeded As Boolean = True

    ' The skipDrawNow field is used to make it so that redmentary drawing processes
    ' that may result from temporary changes to the GUI controls will not get done.
    ' This field should always be set to False, except when bluk changes are made to the GUI controls.
    Private skipDrawNow As Boolean = False

    ''' <summary>
    ''' Live-point count above which three things happen: points are thinned, the four extreme
    ''' points are forced into the plot, and the Plotted Points Ratio control is shown.
    ''' </summary>
    Private maxPoints As Integer = 700
#End Region


#Region " Constructors "

    ''' <summary>
    ''' Both constructors build the base with a view action, then run the same setup.
    ''' </summary>
    Public Sub New()

        MyBase.New(eViewAction.NotSpecified)

        DoNewActions()

    End Sub

    Public Sub New(viewAction As eViewAction)

        MyBase.New(viewAction)

        DoNewActions()

    End Sub

#End Region


#Region " Properties and Methods Called Only by Constructors "

    ''' <summary>
    ''' True from a left-button press in empty canvas space until the next mouse-up. While set,
    ''' mouse moves update the box end, DrawForeground adds the dashed rectangle, and further
    ''' presses are ignored.
    ''' </summary>
    Private zoomInProgress As Boolean = False

    ''' <summary>
    ''' Order matters here. Plane and direction come from the shared state before the view exists.
    ''' The canvases must be found before PresentCoordSystemWasChanged runs, or its DrawNow would
    ''' find nothing to draw on. That call also reads the points and classifies the system before
    ''' any mouse handler can use them.
    ''' </summary>
    Private Sub DoNewActions()

        _Plane = SavedPlane
        _ViewDirection = SavedViewDirection
        ' The thinning ratio is not kept between instances; each dialog starts at N0.
        _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)

        ' List order matches the enum order, so entry i describes the ratio i/10.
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

        CreateView(ViewEnum.Set2DView, Nothing)

        ' Searches the view just created for the two named canvases and fills the canvas fields.
        EnumVisualForCanvas(View, "My2DViewBackgroundCanvas", my2DViewBackgroundCanvas)
        EnumVisualForCanvas(View, "My2DViewForegroundCanvas", my2DViewForegroundCanvas)

        ' A change to any of the five coordinate values repaints through ItemChanged. AddHandler
        ' needs each of these objects to exist at this point.
        AddHandler DirectCast(X, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemChanged)
        AddHandler DirectCast(Y, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemChanged)
        AddHandler DirectCast(Z, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemChanged)
        AddHandler DirectCast(R, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemChanged)
        AddHandler DirectCast(Theta, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf ItemChanged)

        AddHandler PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged
        ' Called once directly, so the points, the coordinate system flags and the first drawing
        ' are in place without waiting for a change event.
        PresentCoordSystemWasChanged()

        ' Picking and zooming are wired only when the foreground canvas was found.
        If my2DViewForegroundCanvas IsNot Nothing Then

            AddHandler my2DViewForegroundCanvas.MouseDown, AddressOf ForegroundCanvasMouseDown
            AddHandler my2DViewForegroundCanvas.MouseUp, AddressOf ForegroundCanvasMouseUp
            AddHandler my2DViewForegroundCanvas.MouseMove, AddressOf ForegroundCanvasMouseMove
            AddHandler my2DViewForegroundCanvas.MouseEnter, AddressOf ForegroundCanvasMouseEnter
            AddHandler my2DViewForegroundCanvas.MouseLeave, AddressOf ForegroundCanvasMouseLeave

        End If

        ' theWindow refers to the same object as View, so the Nothing check below also guards it.
        Dim theWindow As System.Windows.Window = View

        If View IsNot Nothing Then

            ' Each activation refreshes the form, the point data and the drawing through
            ' FormActivated.
            AddHandler theWindow.Activated, AddressOf FormActivated

        End If

    End Sub

    ''' <summary>
    ''' Detaches the coordinate-system handler added in DoNewActions, after the base class removes
    ''' its own.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged
    End Sub

#End Region


#Region " Properties for the Form "

    ''' <summary>
    ''' A new plane changes which coordinate box applies and what the canvas plots. So every
    ''' dependent flag is announced, any zoom is dropped because its box was measured on the old
    ''' plot's axes, and the background is forced to redraw.
    ''' </summary>
    Public Property Plane() As ePlane
        Get
            Return _Plane
        End Get
        Set(value As ePlane)
            _Plane = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, ePlane)(Function(obj) obj.Plane))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsXCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsYCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsRCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsThetaCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotZCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotRCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotThetaCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoordAndIsNotRCoord))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoordAndIsNotThetaCoord))

            ' IsZoomed is announced only when it actually flips.
            If _IsZoomed Then

                _IsZoomed = False

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZoomed))

            End If

            backgroundDrawingNeeded = True
            DrawNow()

        End Set
    End Property

    ''' <summary>
    ''' The coordinate setters only store and announce. Redraws on edits come from the
    ''' PropertyChanged subscription on the value object itself, not from these setters.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property X() As cValueDouble
        Get
            Return _X
        End Get
        Set(value As cValueDouble)
            _X = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.X))
        End Set
    End Property


    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property Y() As cValueDouble
        Get
            Return _Y
        End Get
        Set(value As cValueDouble)
            _Y = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Y))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property Z() As cValueDouble
        Get
            Return _Z
        End Get
        Set(value As cValueDouble)
            _Z = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Z))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R() As cValueDouble
        Get
            Return _R
        End Get
        Set(value As cValueDouble)
            _R = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.R))
        End Set
    End Property

    ''' <summary>
    ''' Theta alone adds a 0 to 360 range rule and uses angle units; the other four use length
    ''' units.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Angle)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), _
        GetType(BetweenZeroAndThreeSixty_ValidationRule))> _
    Public Property Theta() As cValueDouble
        Get
            Return _Theta
        End Get
        Set(value As cValueDouble)
            _Theta = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Theta))
        End Set
    End Property

    ''' <summary>
    ''' Changing the direction neither redraws nor touches the canvas. It reaches the host only
    ''' through Apply.
    ''' </summary>
    Public Property ViewDirection() As eViewDirection
        Get
            Return _ViewDirection
        End Get
        Set(value As eViewDirection)
            _ViewDirection = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, eViewDirection)(Function(obj) obj.ViewDirection))
        End Set
    End Property

    ''' <summary>
    ''' Returns a new copy on every read, so callers can't change the stored list.
    ''' </summary>
    Public ReadOnly Property PlottedPointsRatioNameList() As List(Of String)
        Get
            Dim localPlottedPointsRatioNameList As New List(Of String)

            For i As Integer = 0 To _PlottedPointsRatioNameList.Count - 1

                localPlottedPointsRatioNameList.Add(_PlottedPointsRatioNameList.Item(i))

            Next

            Return localPlottedPointsRatioNameList
        End Get
    End Property

    ''' <summary>
    ''' A new ratio changes the thinning step, so the background is forced to redraw. This setter
    ''' raises no change notification of its own.
    ''' </summary>
    Public Property SelectedPlottedPointsRatioName() As String
        Get
            Return _SelectedPlottedPointsRatioName
        End Get
        Set(value As String)
            _SelectedPlottedPointsRatioName = value
            backgroundDrawingNeeded = True
            DrawNow()
        End Set
    End Property

    ''' <summary>
    ''' For example, 701 live points show the control and 700 hide it.
    ''' </summary>
    Public ReadOnly Property IsPlottedPointsControlVisible() As Boolean
        Get
            Return numberPoints > maxPoints
        End Get
    End Property

    Public ReadOnly Property IsCartesianCoordSystem() As Boolean
        Get
            Return _IsCartesianCoordSystem
        End Get
    End Property

    Public ReadOnly Property IsCylindricalCoordSystem() As Boolean
        Get
            Return _IsCylindricalCoordSystem
        End Get
    End Property

    Public ReadOnly Property IsZoomed() As Boolean
        Get
            Return _IsZoomed
        End Get
    End Property

    Public ReadOnly Property IsMouseOnCanvas() As Boolean
        Get
            Return _IsMouseOnCanvas
        End Get
    End Property

    Public ReadOnly Property CoordinatesLabelText() As String
        Get
            Return _CoordinatesLabelText
        End Get
    End Property

    ''' <summary>
    ''' The plane captions, and the two coordinate captions below, switch to cylindrical names when
    ''' the present system is cylindrical. PresentCoordSystemWasChanged re-announces each of them.
    ''' </summary>
    Public ReadOnly Property YZPlaneText() As String
        Get
            If _IsCylindricalCoordSystem Then

                Return txtthetaZdevelopedelevation

            Else

                Return txtYZplane

            End If
        End Get
    End Property

    Public ReadOnly Property XZPlaneText() As String
        Get
            If _IsCylindricalCoordSystem Then

                Return txtrZplane

            Else

                Return txtXZplane

            End If
        End Get
    End Property

    Public ReadOnly Property XYPlaneText() As String
        Get
            If _IsCylindricalCoordSystem Then

                Return txtrthetaplane

            Else

                Return txtXYplane

            End If
        End Get
    End Property

    Public ReadOnly Property XCoordText() As String
        Get
            If _IsCylindricalCoordSystem Then

                Return txtr

            Else

                Return txtX

            End If
        End Get
    End Property

    Public ReadOnly Property YCoordText() As String
        Get
            If _IsCylindricalCoordSystem Then

                Return txttheta

            Else

                Return txtY

            End If
        End Get
    End Property

    ''' <summary>
    ''' Once the system is classified, exactly one of the five Is...Coord flags is True. YZ selects
    ''' X or r, XZ selects Y or theta, and XY selects Z in either system.
    ''' </summary>
    Public ReadOnly Property IsXCoord() As Boolean
        Get
            Return _Plane = ePlane.YZ AndAlso _IsCartesianCoordSystem
        End Get
    End Property

    Public ReadOnly Property IsYCoord() As Boolean
        Get
            Return _Plane = ePlane.XZ AndAlso _IsCartesianCoordSystem
        End Get
    End Property

    Public ReadOnly Property IsZCoord() As Boolean
        Get
            Return _Plane = ePlane.XY
        End Get
    End Property

    Public ReadOnly Property IsRCoord() As Boolean
        Get
            Return _Plane = ePlane.YZ AndAlso _IsCylindricalCoordSystem
        End Get
    End Property

    Public ReadOnly Property IsThetaCoord() As Boolean
        Get
            Return _Plane = ePlane.XZ AndAlso _IsCylindricalCoordSystem
        End Get
    End Property

    ''' <summary>
    ''' Negations of the flags above. They are re-announced wherever those are.
    ''' </summary>
    Public ReadOnly Property IsNotXCoord() As Boolean
        Get
            Return Not IsXCoord
        End Get
    End Property

    Public ReadOnly Property IsNotYCoord() As Boolean
        Get
            Return Not IsYCoord
        End Get
    End Property

    Public ReadOnly Property IsNotZCoord() As Boolean
        Get
            Return Not IsZCoord
        End Get
    End Property

    Public ReadOnly Property IsNotRCoord() As Boolean
        Get
            Return Not IsRCoord
        End Get
    End Property

    Public ReadOnly Property IsNotThetaCoord() As Boolean
        Get
            Return Not IsThetaCoord
        End Get
    End Property

    ''' <summary>
    ''' False only on the YZ plane once the system is classified.
    ''' </summary>
    Public ReadOnly Property IsNotXCoordAndIsNotRCoord() As Boolean
        Get
            Return (Not IsXCoord) AndAlso (Not IsRCoord)
        End Get
    End Property

    ''' <summary>
    ''' False only on the XZ plane once the system is classified.
    ''' </summary>
    Public ReadOnly Property IsNotYCoordAndIsNotThetaCoord() As Boolean
        Get
            Return (Not IsYCoord) AndAlso (Not IsThetaCoord)
        End Get
    End Property

#End Region


#Region " Commands for the Form "

    ''' <summary>
    ''' Each read builds a new command object around the matching method.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.ResetFormToDefaultValues)
        End Get
    End Property

    Public ReadOnly Property ResetFormToCurrentWindowSettingsCommand() As ResetFormToCurrentWindowSettingsCommandDelegate
        Get
            Return New ResetFormToCurrentWindowSettingsCommandDelegate(AddressOf Me.ResetFormToCurrentWindowSettings)
        End Get
    End Property

    ''' <summary>
    ''' The lambda calls Apply with fromOK left at its default of False.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Me.Apply())
        End Get
    End Property

    Public ReadOnly Property OKCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf Me.OK)
        End Get
    End Property

    ''' <summary>
    ''' Command whose CanExecute returns True whatever the parameter.
    ''' </summary>
    Public Class ApplyCommandDelegate

        Inherits DelegateCommand


        Public Sub New(action As System.Action)

            MyBase.New(action)

        End Sub


        Public Overrides Function CanExecute(parameter As Object) As Boolean

            Return True

        End Function

    End Class

    ''' <summary>
    ''' Same always-executable pattern, used for the reset-to-window command.
    ''' </summary>
    Public Class ResetFormToCurrentWindowSettingsCommandDelegate

        Inherits DelegateCommand


        Public Sub New(action As System.Action)

            MyBase.New(action)

        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean

            Return True

        End Function

    End Class

#End Region


#Region " Overridden and Hidden Properties "

    Public Overrides ReadOnly Property IsDisabledWhenPickingPointsOnScreen As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "Set2DView"
        End Get
    End Property

#End Region


#Region " Translated Text Properties for the Form and Enums Used in it "

    ''' <summary>
    ''' Each caption is looked up by its English text through GetTranslation on every read.
    ''' </summary>
    Public ReadOnly Property txtSet2DView() As String
        Get
            Return Me.GetTranslation("Set 2D View")
        End Get
    End Property

    Public ReadOnly Property txtSingleclickonpointtosetvaluewindowareatozoom() As String
        Get
            Return Me.GetTranslation("Single click on point to set value; window area to zoom")
        End Get
    End Property

    Public ReadOnly Property txtDoubleclickinwhitespacetoclearzoom() As String
        Get
            Return Me.GetTranslation("Double click in white space to clear zoom")
        End Get
    End Property

    Public ReadOnly Property txtPlane() As String
        Get
            Return Me.GetTranslation("Plane")
        End Get
    End Property

    Public ReadOnly Property txtYZplane() As String
        Get
            Return Me.GetTranslation("Y-Z plane")
        End Get
    End Property

    Public ReadOnly Property txtXZplane() As String
        Get
            Return Me.GetTranslation("X-Z plane")
        End Get
    End Property

    Public ReadOnly Property txtXYplane() As String
        Get
            Return Me.GetTranslation("X-Y plane")
        End Get
    End Property

    Public ReadOnly Property txtthetaZdevelopedelevation() As String
        Get
            Return Me.GetTranslation("theta-z developed elevation")
        End Get
    End Property

    Public ReadOnly Property txtrZplane() As String
        Get
            Return Me.GetTranslation("r-Z plane")
        End Get
    End Property

    Public ReadOnly Property txtrthetaplane() As String
        Get
            Return Me.GetTranslation("r-theta plane")
        End Get
    End Property

    Public ReadOnly Property txtX() As String
        Get
            Return Me.GetTranslation("X =")
        End Get
    End Property

    Public ReadOnly Property txtY() As String
        Get
            Return Me.GetTranslation("Y =")
        End Get
    End Property

    Public ReadOnly Property txtZ() As String
        Get
            Return Me.GetTranslation("Z =")
        End Get
    End Property

    Public ReadOnly Property txtr() As String
        Get
            Return Me.GetTranslation("r =")
        End Get
    End Property

    Public ReadOnly Property txttheta() As String
        Get
            Return Me.GetTranslation("theta =")
        End Get
    End Property

    Public ReadOnly Property txtViewDirection() As String
        Get
            Return Me.GetTranslation("View Direction")
        End Get
    End Property

    Public ReadOnly Property txtFrontFace() As String
        Get
            Return Me.GetTranslation("Front Face")
        End Get
    End Property

    Public ReadOnly Property txtBackFace() As String
        Get
            Return Me.GetTranslation("Back Face")
        End Get
    End Property

    Public ReadOnly Property txtLargeModelPlottedPointsControlforthisForm() As String
        Get
            Return Me.GetTranslation("Large Model Plotted Points Control for this Form")
        End Get
    End Property

    Public ReadOnly Property txtPlottedPointsRatio() As String
        Get
            Return Me.GetTranslation("Plotted Points Ratio")
        End Get
    End Property

    Public ReadOnly Property txtResetFormtoCurrentWindowSettings() As String
        Get
            Return Me.GetTranslation("Reset Form to Current Window Settings")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Set2DView
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.SetDrawing2DView
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Refreshes bindings with drawing suppressed and re-raises the command states. Then it rereads
    ''' the points and redraws the whole canvas once at the end.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)

        ' Blocks redraws that the bulk notification might set off through the coordinate value
        ' objects.
        skipDrawNow = True
        DoOnPropertyChangedForFormUpdate()
        skipDrawNow = False
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, SetLimitsViewModel.ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
        OKCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, DelegateCommand)(Function(obj) obj.OKCommand))

        ' This is necessary to make sure that the point coordinates are correct if the units are changed
        ' while in the present coordinate system, or cylindrical coordinates have been selected.
        ' Otherwise, the point coordinates are always in cartesian coordinates and output in current length units.
        GetPointCoordinatesInCurrentCsys()

        backgroundDrawingNeeded = True
        DrawNow()

    End Sub

    ''' <summary>
    ''' Validation runs only when a view exists; if it fails, nothing is saved or sent. The fixed
    ''' value comes from the just-saved shared fields, chosen by plane and system. For example,
    ''' plane XZ sends SavedTheta in a cylindrical system and SavedY in a Cartesian one.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

        If _View Is Nothing OrElse ValidateView(_View) Then

            Dim fixedValue As Double

            ' Saving first means the host gets what is on the form now, and the next instance
            ' opens with the same settings.
            SaveSharedData()

            Dim Frontfacing As Boolean = (_ViewDirection = eViewDirection.FrontFace)

            If _IsCartesianCoordSystem Then

                Select Case SavedPlane

                    Case ePlane.XY

                        fixedValue = SavedZ

                    Case ePlane.XZ

                        fixedValue = SavedY

                    Case ePlane.YZ

                        fixedValue = SavedX

                End Select

            Else

                ' Used whenever the Cartesian flag is False. On the XY plane Z is the fixed value
                ' in both branches.
                Select Case SavedPlane

                    Case ePlane.XY

                        fixedValue = SavedZ

                    Case ePlane.XZ

                        fixedValue = SavedTheta

                    Case ePlane.YZ

                        fixedValue = SavedR

                End Select

            End If

            ' The host receives the plane, one fixed value, and True for front face or False for
            ' back face.
            CallBackDefinitions.Set2DView(SavedPlane, fixedValue, Frontfacing)

        End If

    End Sub

    ''' <summary>
    ''' Copies the form's current values into the shared fields that seed the next instance and that
    ''' Apply reads.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()

        SavedPlane = _Plane
        SavedX = _X.Value
        SavedY = _Y.Value
        SavedZ = _Z.Value
        SavedR = _R.Value
        SavedTheta = _Theta.Value
        SavedViewDirection = _ViewDirection

    End Sub

    ''' <summary>
    ''' Announces each of the five value objects after a unit change.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

        OnPropertyChanged(X)
        OnPropertyChanged(Y)
        OnPropertyChanged(Z)
        OnPropertyChanged(R)
        OnPropertyChanged(Theta)

    End Sub


    ''' <summary>
    ''' Raises CanExecuteChanged on a fresh command object and announces ApplyCommand, so bindings
    ''' fetch it again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))

    End Sub

    ''' <summary>
    ''' Writes fields directly instead of through the setters, so the Plane setter's notifications
    ''' and redraw don't run once per field. skipDrawNow blocks redraws from the value objects and
    ''' from the bulk notification, and a single full DrawNow runs at the end.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()

        skipDrawNow = True
        Dim previousPlane = _Plane
        _Plane = ePlane.XY
        If _Plane <> previousPlane OrElse _IsZoomed Then

            ' This forces the background to be drawn when we return to this form,
            ' which is needed even if only Plane was changed (initially or by ResetFormToCurrentWindowSettings,
            ' since this logic is only triggered when the Plane property is changed in the field, not in the
            ' underlying property.
            backgroundDrawingNeeded = True

        End If
        _IsZoomed = False
        _X.Value = 0.0
        _Y.Value = 0.0
        _Z.Value = 0.0
        _R.Value = 0.0
        _Theta.Value = 0.0
        _ViewDirection = eViewDirection.FrontFace
        ' The thinning ratio goes back to N0 as well.
        _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)

        DoOnPropertyChangedForFormUpdate()
        skipDrawNow = False
        backgroundDrawingNeeded = True
        DrawNow()

    End Sub

    ''' <summary>
    ''' Reads the host window's current plane, fixed value and facing into the form. The callback
    ''' writes the plane straight into _Plane, so previousPlane is captured first to detect a
    ''' change. Only the box matching the new plane and system receives fixedValue; the other boxes
    ''' keep their values.
    ''' </summary>
    Private Sub ResetFormToCurrentWindowSettings()

        Dim fixedValue As Double
        Dim frontFace As Boolean

        Dim previousPlane As ePlane = _Plane

        ' The mapping below is the inverse of Apply's: XY fills Z, XZ fills Y or Theta, and YZ
        ' fills X or R.
        CallBackDefinitions.GetCurrentWindow2DViewSettings(_Plane, fixedValue, frontFace)

        ' Set before the value writes, since writing a value object's Value can reach DrawNow
        ' through ItemChanged.
        skipDrawNow = True

        Select Case _Plane

            Case ePlane.XY

                _Z.Value = fixedValue

            Case ePlane.XZ

                If _IsCartesianCoordSystem Then

                    _Y.Value = fixedValue

                Else

                    _Theta.Value = fixedValue

                End If

            Case ePlane.YZ

                If _IsCartesianCoordSystem Then

                    _X.Value = fixedValue

                Else

                    _R.Value = fixedValue

                End If

        End Select

        If _Plane <> previousPlane OrElse _IsZoomed Then

            ' This forces the background to be drawn when we return to this form,
            ' which is needed even if only Plane was changed (initially or by ResetFormToCurrentWindowSettings,
            ' since this logic is only triggered when the Plane property is changed in the field, not in the
            ' underlying property.
            backgroundDrawingNeeded = True

        End If
        _IsZoomed = False

        If frontFace Then

            _ViewDirection = eViewDirection.FrontFace

        Else

            _ViewDirection = eViewDirection.BackFace

        End If

        DoOnPropertyChangedForFormUpdate()
        skipDrawNow = False
        ' Unlike ResetFormToDefaultValues, the background is forced only when the plane changed or
        ' a zoom was cleared. For example, a window on the same XY plane at a new Z repaints only
        ' the red line.
        DrawNow()

    End Sub


    ''' <summary>
    ''' Announces every bound property after fields were changed directly. Callers set skipDrawNow
    ''' around it.
    ''' </summary>
    Private Sub DoOnPropertyChangedForFormUpdate()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, ePlane)(Function(obj) obj.Plane))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.X))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Y))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Z))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.R))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Theta))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, eViewDirection)(Function(obj) obj.ViewDirection))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsCartesianCoordSystem))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsCylindricalCoordSystem))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZoomed))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsXCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsYCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsThetaCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotZCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotThetaCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoordAndIsNotRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoordAndIsNotThetaCoord))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.SelectedPlottedPointsRatioName))

    End Sub

    ''' <summary>
    ''' Reached from the PropertyChanged of any of the five value objects. backgroundDrawingNeeded
    ''' is not set here, so usually only the foreground marker is repainted over the existing
    ''' points.
    ''' </summary>
    Private Sub ItemChanged(sender As Object, e As PropertyChangedEventArgs)

        ' Only update the graphical view, nothing else

        DrawNow()

    End Sub

    ''' <summary>
    ''' Rereads point coordinates and the coordinate system table, then classifies the present
    ''' system. It clears any zoom and announces every caption and flag that depends on the system,
    ''' then does a full redraw.
    ''' </summary>
    Private Sub PresentCoordSystemWasChanged()

        ' Points are read first, so the extents used by the redraw at the end are current.
        GetPointCoordinatesInCurrentCsys()

        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        Dim isCoordSys As Integer

        ' isCoordSys receives an index into SAPData.CoordSystem.
        CallBackDefinitions.GetPresentCoordSystem(isCoordSys)

        ' CoordType 1 or 3 counts as Cartesian and 2 as cylindrical. Any other value leaves both
        ' flags as they were.
        If SAPData.CoordSystem(isCoordSys).CoordType = 1 OrElse _
            SAPData.CoordSystem(isCoordSys).CoordType = 3 Then

            _IsCartesianCoordSystem = True
            _IsCylindricalCoordSystem = False

        ElseIf SAPData.CoordSystem(isCoordSys).CoordType = 2 Then

            _IsCartesianCoordSystem = False
            _IsCylindricalCoordSystem = True

        End If

        ' A zoom box holds model coordinates of the previous drawing, so it is dropped.
        If _IsZoomed Then

            _IsZoomed = False

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZoomed))

        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsCartesianCoordSystem))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsCylindricalCoordSystem))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.YZPlaneText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.XZPlaneText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.XYPlaneText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.XCoordText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.YCoordText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsXCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsYCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsThetaCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotZCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotThetaCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotXCoordAndIsNotRCoord))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsNotYCoordAndIsNotThetaCoord))

        backgroundDrawingNeeded = True
        DrawNow()

    End Sub

    ''' <summary>
    ''' Central redraw entry. Nothing is drawn while skipDrawNow is set or either canvas is missing.
    ''' Otherwise the background is redrawn only when flagged, and the foreground always, since the
    ''' foreground depends on the mapping the background last stored.
    ''' </summary>
    Private Sub DrawNow()

        CallBackDefinitions.SetTheScreenMousePointer(System.Windows.Forms.Cursors.WaitCursor)

        If my2DViewBackgroundCanvas IsNot Nothing AndAlso my2DViewForegroundCanvas IsNot Nothing AndAlso Not skipDrawNow Then

            If backgroundDrawingNeeded Then

                DrawBackground()

            End If

            DrawForeground()

            CallBackDefinitions.SetTheScreenMousePointer(System.Windows.Forms.Cursors.Default)

        End If

    End Sub

    ''' <summary>
    ''' Picks horizontal and vertical data for the plane, then frames either the point extents
    ''' widened to include the fixed value or the zoom box. It derives the model-to-pixel mapping
    ''' and plots the points and two axis arrows at the model origin. DrawForeground and the mouse
    ''' handlers rely on the mapping stored here.
    ''' </summary>
    Private Sub DrawBackground()

        If my2DViewBackgroundCanvas IsNot Nothing AndAlso Not skipDrawNow Then

            Dim margin As Integer = 10    ' Margin in pixels on each edge of the canvas
            ' Each point is drawn as a 4-pixel circle centred on its position.
            Dim pointRadiusPixels As Integer = 2
            Dim pointStroke As System.Windows.Media.Brush = System.Windows.Media.Brushes.Gray

            Dim modelXMax As Double
            Dim modelYMax As Double
            Dim modelXMin As Double
            Dim modelYMin As Double

            Select Case _Plane

                ' On XY the fixed coordinate is Z, so points are plotted X across and Z up, with
                ' the Z range widened to include the fixed Z. For example, points with Z from 0 to
                ' 20 and a fixed Z of 30 give a vertical range of 0 to 30, which keeps the marker
                ' line on screen.
                Case ePlane.XY

                    hValue = DirectCast(pointX.Clone(), Double())
                    vValue = DirectCast(pointZ.Clone(), Double())

                    modelXMax = xMax
                    modelYMax = zMax
                    modelXMin = xMin
                    modelYMin = zMin

                    If _Z.Value < modelYMin Then

                        modelYMin = _Z.Value

                    End If
                    If _Z.Value > modelYMax Then

                        modelYMax = _Z.Value

                    End If


                ' On XZ the fixed coordinate is Y. Points are plotted X across and Y up, and the Y
                ' range is widened to include it.
                Case ePlane.XZ

                    hValue = DirectCast(pointX.Clone(), Double())
                    vValue = DirectCast(pointY.Clone(), Double())

                    modelXMax = xMax
                    modelYMax = yMax
                    modelXMin = xMin
                    modelYMin = yMin

                    If _Y.Value < modelYMin Then

                        modelYMin = _Y.Value

                    End If
                    If _Y.Value > modelYMax Then

                        modelYMax = _Y.Value

                    End If


                ' On YZ the fixed coordinate is X, drawn as a vertical line over the same X-Y
                ' plot, so the horizontal range is widened instead.
                Case ePlane.YZ

                    hValue = DirectCast(pointX.Clone(), Double())
                    vValue = DirectCast(pointY.Clone(), Double())

                    modelXMax = xMax
                    modelYMax = yMax
                    modelXMin = xMin
                    modelYMin = yMin

                    If _X.Value < modelXMin Then

                        modelXMin = _X.Value

                    End If
                    If _X.Value > modelXMax Then

                        modelXMax = _X.Value

                    End If

            End Select

            ' Select the region to be drawn

            If _IsZoomed Then

                ' Zoom corners are sorted so a drag in any direction gives min below max. For
                ' example, a drag from model x 50 to 20 frames 20 to 50.
                If zoomStartHValue > zoomEndHValue Then

                    modelXMax = zoomStartHValue
                    modelXMin = zoomEndHValue

                Else

                    modelXMax = zoomEndHValue
                    modelXMin = zoomStartHValue

                End If

                If zoomStartVValue > zoomEndVValue Then

                    modelYMax = zoomStartVValue
                    modelYMin = zoomEndVValue

                Else

                    modelYMax = zoomEndVValue
                    modelYMin = zoomStartVValue

                End If

            End If

            ' Calculate the scale factor to convert from model coordinates to screen pixel coordinates

            Dim modelWidth As Double = modelXMax - modelXMin
            ' Each factor is model units per pixel of usable width or height, after the margin on
            ' both sides.
            Dim modelHeight As Double = modelYMax - modelYMin
            Dim scaleFactorFromWidth As Double = modelWidth / (my2DViewBackgroundCanvas.ActualWidth - (2 * margin))
            Dim scaleFactorFromHeight As Double = modelHeight / (my2DViewBackgroundCanvas.ActualHeight - (2 * margin))

            ' The larger factor is kept so both extents fit. For example, a 100 by 50 model range
            ' on a 420 by 320 canvas gives 100/400 = 0.25 and 50/300 ≈ 0.167, so 0.25 is used.
            drawScalefactor = scaleFactorFromWidth

            If scaleFactorFromHeight > drawScalefactor Then

                drawScalefactor = scaleFactorFromHeight

            End If

            ' A zero range in both directions, such as one point with the fixed value on it, would
            ' give a zero factor and later divisions by zero. In that case 1 model unit per pixel
            ' is used.
            If drawScalefactor = 0 Then

                drawScalefactor = 1.0


            End If

            ' Maintain the center of the window and extended view angle

            Dim modelCanvasCenterX As Double = 0.5 * (modelXMax + modelXMin)

            ' The extents stay centred while the full canvas is mapped. Continuing the example
            ' with x from 0 to 100: drawWidth = 420 × 0.25 = 105 and drawLeft = 50 − 52.5 = −2.5,
            ' which leaves 2.5 units, the 10-pixel margin, on each side.
            drawLeft = modelCanvasCenterX - (0.5 * my2DViewBackgroundCanvas.ActualWidth * drawScalefactor)

            Dim modelCanvasCenterY As Double = 0.5 * (modelYMax + modelYMin)

            ' drawTop lies above the centre because it is the model value at the top edge, and
            ' screen y grows downward.
            drawTop = modelCanvasCenterY + (0.5 * my2DViewBackgroundCanvas.ActualHeight * drawScalefactor)

            drawWidth = my2DViewBackgroundCanvas.ActualWidth * drawScalefactor
            drawHeight = my2DViewBackgroundCanvas.ActualHeight * drawScalefactor

            ' Clear the background canvas and set its background to White

            my2DViewBackgroundCanvas.Children.Clear()

            ' The white fill is painted here. The foreground canvas on top is transparent, so the
            ' points show through it.
            my2DViewBackgroundCanvas.Background = System.Windows.Media.Brushes.White

            ' Plot Points
            Dim plottedPointsNStep As Integer = 1    'Number of model points by which to increment j in the for loop below

            ' Below, we force the edges of the model to be drawn.  The extra semi-bloated bounding box of points forced
            ' to be drawn is necessary to avoid a killing performance degradation for large models when zoomed way out.
            If numberPoints > maxPoints Then

                ' Above maxPoints only every plottedPointsNStep-th point is drawn.
                ' GetPlottedPointsNStep already returns at least 1, so the clamp below is a second
                ' guard.
                plottedPointsNStep = GetPlottedPointsNStep(maxPoints)

                If plottedPointsNStep < 1 Then

                    plottedPointsNStep = 1

                End If

                ' Indices of the points with the smallest and largest horizontal and vertical
                ' values, kept so the model's outline stays visible however sparse the thinning.
                ' Any real coordinate beats the ±1.0E+30 starting values.
                Dim nAddExtents As Integer() = New Integer(0 To 3) {}
                Dim addVal As Double() = New Double(0 To 3) {}

                addVal(0) = 1.0E+30 : addVal(1) = -1.0E+30
                addVal(2) = 1.0E+30 : addVal(3) = -1.0E+30

                For j As Integer = 1 To numberPoints

                    If hValue(j) < addVal(0) Then nAddExtents(0) = j : addVal(0) = hValue(j)
                    If hValue(j) > addVal(1) Then nAddExtents(1) = j : addVal(1) = hValue(j)
                    If vValue(j) < addVal(2) Then nAddExtents(2) = j : addVal(2) = vValue(j)
                    If vValue(j) > addVal(3) Then nAddExtents(3) = j : addVal(3) = vValue(j)

                Next

                ' The main loop may draw these four again, and a duplicate circle lands on the
                ' same spot.
                For j As Integer = 0 To 3

                    ' Draw a small circle outline at the extreme point

                    Dim addCircKeyPoint As New System.Windows.Shapes.Ellipse

                    addCircKeyPoint.Stroke = pointStroke
                    addCircKeyPoint.Width = 2 * pointRadiusPixels
                    addCircKeyPoint.Height = 2 * pointRadiusPixels

                    ' Convert the model coordinates covered by the view to relative coordinatesr relative
                    ' to the view center.

                    Dim relativeXValue As Double = (hValue(nAddExtents(j)) - drawLeft) / drawWidth
                    ' A relative value of 0 maps to the left or top edge and 1 to the right or
                    ' bottom edge. drawTop minus the value flips the vertical axis.
                    Dim relativeYValue As Double = (drawTop - vValue(nAddExtents(j))) / drawHeight

                    ' Convert these values from relative coordinates to pixel coordinates on the canvas

                    Dim pixelsX As Double = relativeXValue * my2DViewBackgroundCanvas.ActualWidth
                    Dim pixelsY As Double = relativeYValue * my2DViewBackgroundCanvas.ActualHeight

                    System.Windows.Controls.Canvas.SetLeft(addCircKeyPoint, pixelsX - pointRadiusPixels)
                    System.Windows.Controls.Canvas.SetTop(addCircKeyPoint, pixelsY - pointRadiusPixels)

                    my2DViewBackgroundCanvas.Children.Add(addCircKeyPoint)

                Next

            End If

            ' With a step of 5 this plots points 1, 6, 11 and so on; with a step of 1, every
            ' point.
            For j As Integer = 1 To numberPoints Step plottedPointsNStep

                ' Draw a small circle outline at the point

                Dim circKeyPoint As New System.Windows.Shapes.Ellipse

                circKeyPoint.Stroke = pointStroke
                circKeyPoint.Width = 2 * pointRadiusPixels
                circKeyPoint.Height = 2 * pointRadiusPixels

                ' Convert the model coordinates covered by the view to relative coordinatesr relative
                ' to the view center.

                Dim relativeXValue As Double = (hValue(j) - drawLeft) / drawWidth
                Dim relativeYValue As Double = (drawTop - vValue(j)) / drawHeight

                ' Convert these values from relative coordinates to pixel coordinates on the canvas

                Dim pixelsX As Double = relativeXValue * my2DViewBackgroundCanvas.ActualWidth
                Dim pixelsY As Double = relativeYValue * my2DViewBackgroundCanvas.ActualHeight

                System.Windows.Controls.Canvas.SetLeft(circKeyPoint, pixelsX - pointRadiusPixels)
                System.Windows.Controls.Canvas.SetTop(circKeyPoint, pixelsY - pointRadiusPixels)

                my2DViewBackgroundCanvas.Children.Add(circKeyPoint)

            Next

            ' Axis labels follow the plot: X across, and Z up on XY but Y up on the other two
            ' planes.
            Dim hAxisText As String = "X"
            Dim vAxisText As String = "Y"

            If _Plane = ePlane.XY Then

                vAxisText = "Z"

            End If

            ' Pixel position of the model origin, where both axis arrows start. It is not clamped
            ' to the canvas.
            Dim relVal As Double = (0.0 - drawLeft) / drawWidth
            Dim relValY As Double = (drawTop - 0.0) / drawHeight

            ' Convert these values from relative coordinates to pixel coordinates on the canvas

            Dim pixelsXZero As Double = relVal * my2DViewBackgroundCanvas.ActualWidth
            Dim pixelsYZero As Double = relValY * my2DViewBackgroundCanvas.ActualHeight

            ' Each arrow is 40 pixels long, with a head reaching 8 pixels back and 5 pixels to
            ' each side.
            Dim xAxisSize As Double = 40
            Dim arrowLength As Double = xAxisSize / 5
            Dim arrowWidth As Double = xAxisSize / 8

            Dim lineAdd As System.Windows.Shapes.Line = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            lineAdd.X1 = pixelsXZero : lineAdd.Y1 = pixelsYZero
            lineAdd.X2 = pixelsXZero + xAxisSize : lineAdd.Y2 = lineAdd.Y1

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            lineAdd = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            ' The two head strokes run back from the tip of the horizontal arrow, one below the
            ' shaft and one above it.
            lineAdd.X1 = pixelsXZero + xAxisSize : lineAdd.Y1 = pixelsYZero
            lineAdd.X2 = lineAdd.X1 - arrowLength : lineAdd.Y2 = lineAdd.Y1 + arrowWidth

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            lineAdd = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            lineAdd.X1 = pixelsXZero + xAxisSize : lineAdd.Y1 = pixelsYZero
            lineAdd.X2 = lineAdd.X1 - arrowLength : lineAdd.Y2 = lineAdd.Y1 - arrowWidth

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            Dim txtBlock As System.Windows.Controls.TextBlock = New System.Windows.Controls.TextBlock()

            txtBlock.Text = hAxisText
            txtBlock.Foreground = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
            txtBlock.FontFamily = New System.Windows.Media.FontFamily("Arial")
            txtBlock.FontWeight = System.Windows.FontWeights.Bold
            txtBlock.FontSize = 14

            System.Windows.Controls.Canvas.SetLeft(txtBlock, pixelsXZero + xAxisSize + 3)
            System.Windows.Controls.Canvas.SetTop(txtBlock, pixelsYZero - 7)

            my2DViewBackgroundCanvas.Children.Add(txtBlock)

            ' The vertical arrow points up the screen, toward smaller pixel y.
            lineAdd = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            lineAdd.X1 = pixelsXZero : lineAdd.Y1 = pixelsYZero
            lineAdd.X2 = lineAdd.X1 : lineAdd.Y2 = pixelsYZero - xAxisSize

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            lineAdd = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            lineAdd.X1 = pixelsXZero : lineAdd.Y1 = pixelsYZero - xAxisSize
            lineAdd.X2 = lineAdd.X1 + arrowWidth : lineAdd.Y2 = lineAdd.Y1 + arrowLength

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            lineAdd = New System.Windows.Shapes.Line()
            lineAdd.Stroke = System.Windows.Media.Brushes.Blue
            lineAdd.StrokeThickness = 2
            lineAdd.X1 = pixelsXZero : lineAdd.Y1 = pixelsYZero - xAxisSize
            lineAdd.X2 = lineAdd.X1 - arrowWidth : lineAdd.Y2 = lineAdd.Y1 + arrowLength

            my2DViewBackgroundCanvas.Children.Add(lineAdd)

            txtBlock = New System.Windows.Controls.TextBlock()

            txtBlock.Text = vAxisText
            txtBlock.Foreground = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
            txtBlock.FontFamily = New System.Windows.Media.FontFamily("Arial")
            txtBlock.FontWeight = System.Windows.FontWeights.Bold
            txtBlock.FontSize = 14

            System.Windows.Controls.Canvas.SetLeft(txtBlock, pixelsXZero + arrowWidth + 3)
            System.Windows.Controls.Canvas.SetTop(txtBlock, pixelsYZero - xAxisSize - 5)

            my2DViewBackgroundCanvas.Children.Add(txtBlock)

            ' Cleared only after a complete draw. A draw skipped by skipDrawNow or by a missing
            ' canvas leaves the flag set for the next DrawNow.
            backgroundDrawingNeeded = False

        End If

    End Sub

    ''' <summary>
    ''' Redraws only the red marker for the fixed coordinate and, during a drag, the dashed zoom
    ''' box, using the mapping from the last DrawBackground. It runs on each mouse move while
    ''' zooming, without touching the points.
    ''' </summary>
    Private Sub DrawForeground()

        If my2DViewForegroundCanvas IsNot Nothing AndAlso Not skipDrawNow Then

            ' Clear the foreground canvas and set its background to Transparent

            Dim symbolColor As System.Windows.Media.Brush = System.Windows.Media.Brushes.Red

            my2DViewForegroundCanvas.Children.Clear()

            my2DViewForegroundCanvas.Background = System.Windows.Media.Brushes.Transparent

            ' Draw the current fixed coordinate location
            ' Drawing Line
            If _IsCylindricalCoordSystem AndAlso _Plane = ePlane.YZ Then
                '================================== r just plotted at r = 0 ===================================================
                Dim relVal As Double = (2 * _R.Value) / drawWidth

                ' radiusPixels works out to R divided by drawScalefactor. For example, R = 10 at
                ' 0.25 model units per pixel gives a 40-pixel radius around the origin.
                Dim radiusPixels As Double = (0.5 * relVal) * my2DViewForegroundCanvas.ActualWidth

                Dim crl As New System.Windows.Shapes.Ellipse
                crl.Stroke = symbolColor
                crl.Width = 2 * radiusPixels
                crl.Height = crl.Width

                ' The circle is centred on the model origin's pixel position.
                Dim relValX As Double = (0.0 - drawLeft) / drawWidth
                Dim relValY As Double = (drawTop - 0.0) / drawHeight

                ' Convert these values from relative coordinates to pixel coordinates on the canvas

                relVal = relValX * my2DViewForegroundCanvas.ActualWidth
                Dim relDistY As Double = relValY * my2DViewForegroundCanvas.ActualHeight

                System.Windows.Controls.Canvas.SetLeft(crl, relVal - radiusPixels)
                System.Windows.Controls.Canvas.SetTop(crl, relDistY - radiusPixels)

                my2DViewForegroundCanvas.Children.Add(crl)
                '==========================================================================================================

            ElseIf _IsCylindricalCoordSystem AndAlso _Plane = ePlane.XZ Then
                '====================================== Drawing Line =================================================
                Dim relValX As Double = (0.0 - drawLeft) / drawWidth
                Dim relValY As Double = (drawTop - 0.0) / drawHeight

                ' Convert these values from relative coordinates to pixel coordinates on the canvas

                Dim relVal As Double = relValX * my2DViewForegroundCanvas.ActualWidth
                Dim relDistY As Double = relValY * my2DViewForegroundCanvas.ActualHeight

                ' Theta is in degrees. The line through the origin runs at that angle
                ' counterclockwise from the horizontal axis, since the sine term is subtracted
                ' from screen y.
                Dim radTheta As Double = _Theta.Value * Math.PI / 180.0

                ' The two ends lie 10 canvas widths from the origin in opposite directions, far
                ' outside the canvas, and the loop below clips them to its edges.
                Dim x1 As Double = relVal + (10.0 * my2DViewForegroundCanvas.ActualWidth * Math.Cos(radTheta))
                Dim y1 As Double = relDistY - (10.0 * my2DViewForegroundCanvas.ActualWidth * Math.Sin(radTheta))
                Dim x2 As Double = relVal + (10.0 * my2DViewForegroundCanvas.ActualWidth * Math.Cos(radTheta + Math.PI))
                Dim y2 As Double = relDistY - (10.0 * my2DViewForegroundCanvas.ActualWidth * Math.Sin(radTheta + Math.PI))

                Dim ln As New System.Windows.Shapes.Line
                ln.Stroke = symbolColor

                ' Tolerance passed to the edge intersection test.
                Dim lineEndWidth As Double = 0.0001 * drawWidth

                Dim pointCounter As Integer = 0
                ' The four edges are left, right, top and bottom. The first edge the long line
                ' crosses gives its start and the second gives its end, each crossing at x1 +
                ' scale × (x2 − x1). The loop stops after two hits.
                For i As Integer = 1 To 4

                    Dim xE As Double
                    Dim yE As Double
                    Dim xE2 As Double
                    Dim yE2 As Double

                    Select Case i

                        Case 1

                            xE = 0.0
                            yE = 0.0
                            xE2 = 0.0
                            yE2 = my2DViewForegroundCanvas.ActualHeight

                        Case 2

                            xE = my2DViewForegroundCanvas.ActualWidth
                            yE = 0.0
                            xE2 = my2DViewForegroundCanvas.ActualWidth
                            yE2 = my2DViewForegroundCanvas.ActualHeight

                        Case 3

                            xE = 0.0
                            yE = 0.0
                            xE2 = my2DViewForegroundCanvas.ActualWidth
                            yE2 = 0.0

                        Case 4

                            xE = 0.0
                            yE = my2DViewForegroundCanvas.ActualHeight
                            xE2 = my2DViewForegroundCanvas.ActualWidth
                            yE2 = my2DViewForegroundCanvas.ActualHeight

                    End Select

                    Dim scale As Double
                    Dim edgeScale As Double

                    If xMath.FindIntersectionPointWithTol(x1, y1, x2, y2, xE, yE, xE2, yE2, lineEndWidth, scale, edgeScale) Then

                        pointCounter += 1

                        If pointCounter = 1 Then

                            ln.X1 = x1 + (scale * (x2 - x1))
                            ln.Y1 = y1 + (scale * (y2 - y1))

                        Else

                            ln.X2 = x1 + (scale * (x2 - x1))
                            ln.Y2 = y1 + (scale * (y2 - y1))

                        End If

                        If pointCounter = 2 Then

                            Exit For

                        End If

                    End If

                Next

                my2DViewForegroundCanvas.Children.Add(ln)
                '================================================================================================================

            Else
                ' Every Cartesian plane, and the cylindrical XY plane, gets a straight line across
                ' the whole canvas at the fixed value.
                Dim ln As New System.Windows.Shapes.Line
                ln.Stroke = symbolColor

                Dim relVal As Double

                Select Case _Plane

                    Case ePlane.XY

                        ln.X1 = 0.0
                        ln.X2 = my2DViewForegroundCanvas.ActualWidth

                        relVal = (drawTop - _Z.Value) / drawHeight

                        Dim relDistY As Double = relVal * my2DViewForegroundCanvas.ActualHeight

                        ln.Y1 = relDistY
                        ln.Y2 = ln.Y1

                    Case ePlane.XZ

                        ln.X1 = 0.0
                        ln.X2 = my2DViewForegroundCanvas.ActualWidth

                        relVal = (drawTop - _Y.Value) / drawHeight

                        Dim relDistY As Double = relVal * my2DViewForegroundCanvas.ActualHeight

                        ln.Y1 = relDistY
                        ln.Y2 = ln.Y1

                    Case ePlane.YZ

                        ln.Y1 = 0.0
                        ln.Y2 = my2DViewForegroundCanvas.ActualHeight

                        ' On YZ the marker is vertical at the fixed X, using the horizontal
                        ' mapping.
                        relVal = (_X.Value - drawLeft) / drawWidth

                        Dim relDistX As Double = relVal * my2DViewForegroundCanvas.ActualWidth

                        ln.X1 = relDistX
                        ln.X2 = ln.X1

                End Select

                my2DViewForegroundCanvas.Children.Add(ln)
            End If


            ' The dashed box spans the press point and the current mouse point. Min and Abs let
            ' the drag go in any direction.
            If zoomInProgress Then

                Dim rctAdd As New System.Windows.Shapes.Rectangle
                rctAdd.Stroke = System.Windows.Media.Brushes.Black
                rctAdd.StrokeThickness = 1

                Dim dashList = New System.Windows.Media.DoubleCollection()

                dashList.Add(2)
                dashList.Add(4)

                rctAdd.StrokeDashArray = dashList

                rctAdd.Width = Math.Abs(zoomEndHPixels - zoomStartHPixels)
                rctAdd.Height = Math.Abs(zoomEndVPixels - zoomStartVPixels)
                Dim minH As Double = Math.Min(zoomStartHPixels, zoomEndHPixels)
                Dim minV As Double = Math.Min(zoomStartVPixels, zoomEndVPixels)
                System.Windows.Controls.Canvas.SetLeft(rctAdd, minH)
                System.Windows.Controls.Canvas.SetTop(rctAdd, minV)

                my2DViewForegroundCanvas.Children.Add(rctAdd)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Retrieves the step between plotted points, based on the number of points and the selected plotted points ratio
    ''' </summary>
    ''' <param name="maxPoints">maximum number of points plotted without thinning</param>
    ''' <returns>step between plotted points (at least 1)</returns>
    Private Function GetPlottedPointsNStep(maxPoints As Double) As Integer
        Dim retVal As Integer


        ' The selected description is turned back into its enum integer, 0 to 10.
        retVal = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(ePlottedPointsRatio), _SelectedPlottedPointsRatioName, False)

        ' The point count is divided down to about maxPoints, and the step shrinks as the ratio
        ' grows. For example, with 3500 points: ratio 0 gives 5 × 1 = 5; ratio 0.5 gives 2.5, so a
        ' step of 3; ratio 1 gives 0, clamped to 1 so every point is drawn.
        Dim nStep As Double = (numberPoints / maxPoints) * (1 - (CDbl(retVal) / 10.0))
        If nStep < 1 Then

            nStep = 1

        End If

        ' Math.Ceiling rounds up: 3.5 becomes 4 and 4.0 stays 4.
        Return CInt(Math.Ceiling(nStep))

    End Function

    ''' <summary>
    ''' Reads all point objects through the callback and keeps the live ones with their bounds. It
    ''' also updates the thinning control's visibility; callers redraw afterwards.
    ''' </summary>
    Private Sub GetPointCoordinatesInCurrentCsys()

        CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)

        ' Bounds start at opposite extremes, so the first live point sets all six.
        xMax = -1.0E+30
        yMax = -1.0E+30
        zMax = -1.0E+30
        xMin = 1.0E+30
        yMin = 1.0E+30
        zMin = 1.0E+30
        numberPoints = 0

        ' Sized for every object, with slot 0 unused. Dead objects are skipped, so the arrays may
        ' be trimmed below.
        ReDim pointX(SAPData.NumberPointObjects)
        ReDim pointY(SAPData.NumberPointObjects)
        ReDim pointZ(SAPData.NumberPointObjects)

        For i As Integer = 1 To SAPData.NumberPointObjects

            If SAPData.PointObjects(i).alive Then

                ' numberPoints doubles as the write index, so live points are packed without gaps.
                numberPoints += 1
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

        Next

        ' ReDim Preserve keeps entries 0 to numberPoints, so the arrays end exactly at the last
        ' live point.
        If numberPoints <> SAPData.NumberPointObjects Then

            ReDim Preserve pointX(numberPoints)
            ReDim Preserve pointY(numberPoints)
            ReDim Preserve pointZ(numberPoints)

        End If

        ' With no live points the bounds would still be ±1.0E+30, so a unit box is used instead.
        If numberPoints = 0 Then

            xMax = 1.0 : yMax = 1.0 : zMax = 1.0
            xMin = 0.0 : yMin = 0.0 : zMin = 0.0

        End If

        ' Announced on every read, since numberPoints may have crossed maxPoints in either
        ' direction.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsPlottedPointsControlVisible))

        ' At or below maxPoints no thinning applies, so any previously chosen ratio is reset to
        ' N0.
        If numberPoints <= maxPoints Then

            _SelectedPlottedPointsRatioName = cEnumTypeConverter.GetEnumDescription(ePlottedPointsRatio.N0, False)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.SelectedPlottedPointsRatioName))

        End If

    End Sub


    'These variables are used by the following event procedures
    Dim zoomStartHPixels As Double
    Dim zoomStartVPixels As Double
    Dim zoomEndHPixels As Double
    Dim zoomEndVPixels As Double
    ''' <summary>
    ''' Model coordinates of the zoom box corners. The end values are computed only when a drag is
    ''' accepted on mouse-up, and DrawBackground reads all four while _IsZoomed is set.
    ''' </summary>
    Dim zoomStartHValue As Double
    Dim zoomStartVValue As Double
    Dim zoomEndHValue As Double
    Dim zoomEndVValue As Double
    ''' <summary>
    ''' Click count of the last left press that passed the guard. A count above 1 on mouse-up clears
    ''' an existing zoom.
    ''' </summary>
    Dim myClickCount As Integer


    ' This event procedure either sets the fixed coordinate from a nearby point, or sets up the starting
    ' position for zooming and saves it in the variables declared above.
    Private Sub ForegroundCanvasMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        ' Acts only when the left button is down and no drag is under way.
        If Not zoomInProgress AndAlso e.LeftButton = System.Windows.Input.MouseButtonState.Pressed Then

            myClickCount = e.ClickCount

            Dim start As System.Windows.Point = e.GetPosition(my2DViewForegroundCanvas)

            Dim pixelX As Double = start.X
            Dim pixelY As Double = start.Y

            ' Inverse of the drawing mapping, so the press can be compared with the points in
            ' model units.
            Dim modelX As Double = drawLeft + (pixelX / my2DViewForegroundCanvas.ActualWidth * drawWidth)
            Dim modelY As Double = drawTop - (pixelY / my2DViewForegroundCanvas.ActualHeight * drawHeight)

            ' Find the nearest data point
            Dim closeDist As Double = 4 * drawScalefactor
            Dim pointFound As Boolean = False
            Dim closeX As Double
            Dim closeY As Double
            Dim dist As Double

            For i As Integer = 1 To numberPoints
                dist = Math.Sqrt(((modelX - hValue(i)) ^ 2) + ((modelY - vValue(i)) ^ 2))
                If dist < closeDist Then
                    pointFound = True
                    closeDist = dist
                    closeX = hValue(i)
                    closeY = vValue(i)
                End If
            Next

            If pointFound Then

                ' Only the coordinate the plot shows for this plane is taken from the point: its
                ' vertical value for XY and XZ, its horizontal value for YZ. Any redraw then comes
                ' through ItemChanged.
                Select Case _Plane

                    Case ePlane.XY

                        Z.Value = closeY

                    Case ePlane.XZ

                        Y.Value = closeY

                    Case ePlane.YZ

                        X.Value = closeX

                End Select
                ' Don't start window zooming if a point was picked
                Exit Sub

            End If

            ' No point was near, so a zoom drag starts with a zero-size box at the press.
            zoomInProgress = True

            zoomStartHPixels = pixelX

            zoomStartVPixels = pixelY

            zoomStartHValue = modelX

            zoomStartVValue = modelY

            zoomEndHPixels = pixelX

            zoomEndVPixels = pixelY

        End If

    End Sub

    ''' <summary>
    ''' Ends a drag. A box larger than 2 pixels in both directions becomes the zoom, and a double
    ''' click with no drag clears an existing zoom. On a double click, the first press and release
    ''' find no drag, the second press records ClickCount 2, and its release unzooms. A double click
    ''' near a point takes the pick path instead, so the zoom stays.
    ''' </summary>
    Private Sub ForegroundCanvasMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Dim zoomHasChanged As Boolean

        If zoomInProgress Then

            zoomInProgress = False

            ' Holds the zoom state from before this release. The notification below fires only if
            ' the state differs afterwards.
            zoomHasChanged = _IsZoomed

            If Math.Abs(zoomStartHPixels - zoomEndHPixels) > 2 AndAlso Math.Abs(zoomStartVPixels - zoomEndVPixels) > 2 Then

                _IsZoomed = True

                ' The end corner uses the same mapping as the start corner, so dragging inside a
                ' zoomed view zooms further into it.
                zoomEndHValue = drawLeft + (zoomEndHPixels / my2DViewForegroundCanvas.ActualWidth * drawWidth)
                zoomEndVValue = drawTop - (zoomEndVPixels / my2DViewForegroundCanvas.ActualHeight * drawHeight)

                backgroundDrawingNeeded = True

            End If

            If myClickCount > 1 AndAlso _IsZoomed Then

                _IsZoomed = False

                backgroundDrawingNeeded = True

            End If

            If _IsZoomed <> zoomHasChanged Then

                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsZoomed))

            End If

            DrawNow()

        End If

    End Sub

    ''' <summary>
    ''' Updates the coordinate readout on every move. During a drag it also moves the box end and
    ''' redraws only the foreground, leaving the points untouched.
    ''' </summary>
    Private Sub ForegroundCanvasMouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)

        Dim current As System.Windows.Point = e.GetPosition(my2DViewForegroundCanvas)

        ' These locals are pixel positions, and inside this method they hide the X and Y
        ' properties.
        Dim X As Double = current.X
        Dim Y As Double = current.Y

        Dim modelX As Double = drawLeft + (X / my2DViewForegroundCanvas.ActualWidth * drawWidth)
        Dim modelY As Double = drawTop - (Y / my2DViewForegroundCanvas.ActualHeight * drawHeight)

        Dim sb As New System.Text.StringBuilder

        ' The readout labels follow the plot axes: X with Z on XY, and X with Y on XZ and YZ.
        Select Case _Plane

            Case ePlane.XY

                sb.Append(txtX)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelX, cDisplayUnit.eType.Length))
                sb.Append(Space(4))
                sb.Append(txtZ)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelY, cDisplayUnit.eType.Length, True))

            Case ePlane.XZ

                sb.Append(txtX)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelX, cDisplayUnit.eType.Length))
                sb.Append(Space(4))
                sb.Append(txtY)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelY, cDisplayUnit.eType.Length, True))

            Case ePlane.YZ

                sb.Append(txtX)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelX, cDisplayUnit.eType.Length))
                sb.Append(Space(4))
                sb.Append(txtY)
                sb.Append(Space(1))
                sb.Append(cDisplayUnit.GetDisplayValue(modelY, cDisplayUnit.eType.Length, True))

        End Select

        _CoordinatesLabelText = sb.ToString

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.CoordinatesLabelText))

        If zoomInProgress Then

            zoomEndHPixels = current.X

            zoomEndVPixels = current.Y

            DrawForeground()

        End If

    End Sub

    Private Sub ForegroundCanvasMouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs)

        _IsMouseOnCanvas = True

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsMouseOnCanvas))

    End Sub

    ''' <summary>
    ''' Leaving the canvas hides the readout and empties its text.
    ''' </summary>
    Private Sub ForegroundCanvasMouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs)

        _IsMouseOnCanvas = False
        _CoordinatesLabelText = ""

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, Boolean)(Function(obj) obj.IsMouseOnCanvas))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, String)(Function(obj) obj.CoordinatesLabelText))

    End Sub

    ''' <summary>
    ''' Routes the five coordinate boxes to SetTextBoxDouble with their saved shared value and
    ''' backing field. Returns False for a missing box or any other property name.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean

        If oneTextBox Is Nothing Then

            Return False

        End If

        ' Handle properties on this form

        Select Case propertyName

            Case "X"

                SetTextBoxDouble(oneTextBox, propertyName, GetType(Set2DViewViewModel), cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.X), SavedX, _X)

                Return True

            Case "Y"

                SetTextBoxDouble(oneTextBox, propertyName, GetType(Set2DViewViewModel), cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Y), SavedY, _Y)

                Return True

            Case "Z"

                SetTextBoxDouble(oneTextBox, propertyName, GetType(Set2DViewViewModel), cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Z), SavedZ, _Z)

                Return True

            Case "R"

                SetTextBoxDouble(oneTextBox, propertyName, GetType(Set2DViewViewModel), cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.R), SavedR, _R)

                Return True

            Case "Theta"

                SetTextBoxDouble(oneTextBox, propertyName, GetType(Set2DViewViewModel), cReflectionHelper.GetPropertyName(Of Set2DViewViewModel, cValueDouble)(Function(obj) obj.Theta), SavedTheta, _Theta)

                Return True

        End Select

        Return False

    End Function


    ' An attribute giving the descriptions of the enums on this form
    Public Class cDescriptionAttribute

        Inherits cDescriptionAttributeBase


        Public Sub New(Description As String)

            MyBase.New(Description)

        End Sub

        ''' <summary>
        ''' Reports this view model's type as the owner of descriptions given with this attribute.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As System.Type
            Get
                Return GetType(Set2DViewViewModel)
            End Get
        End Property

    End Class

    ' An enum representing the possible fixed coordinate planes
    Public Enum ePlane

        ''' <summary>
        ''' Numbered 1 to 3. Each member names a plane, and the fixed coordinate is the axis it
        ''' leaves out, or its cylindrical counterpart.
        ''' </summary>
        <cDescription("Y-Z")> YZ = 1
        <cDescription("X-Z")> XZ = 2
        <cDescription("X-Y")> XY = 3

    End Enum

    ' An enum representing the Ratios used to thin out the number of points
    ' plotted for large models in this dialog.
    Public Enum ePlottedPointsRatio

        ''' <summary>
        ''' The integer value divided by 10 is the fraction subtracted from 1 in
        ''' GetPlottedPointsNStep. N0 thins the most and N10 draws every point.
        ''' </summary>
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

    ' An enum representing the View direction for the dialog
    Public Enum eViewDirection

        ''' <summary>
        ''' Apply sends True for FrontFace and False for BackFace, and
        ''' ResetFormToCurrentWindowSettings maps the host's flag back the same way.
        ''' </summary>
        <cDescription("Front Face")> FrontFace = 1
        <cDescription("Back Face")> BackFace = 2

    End Enum

End Class
End Namespace
