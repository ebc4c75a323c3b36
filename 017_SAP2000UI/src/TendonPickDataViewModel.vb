' Lets the user place straight, debonded and harped tendons on a drawn member cross-section for
' the middle span and for each end, and stores the result in the frame section's pick data. The
' outline and tendon grid arrive in model coordinates and are drawn on a background canvas. Clicks
' and rubber-band windows on the foreground canvases edit canvas-coordinate collections, and each
' completed foreground draw converts them back to the public model-coordinate collections.
' GetLocation turns the pick mode and end flags into one active span. WindowActivated must run
' first, because the background drawing sets the scale used by the conversions, and OK packs
' one-based arrays for saving.
Imports System.ComponentModel
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace SAP2000UI
''' <summary>
''' Holds three parallel families of tendon data: one for the middle span, one for the left end and
''' one for the right end. In each family a straight point is one tendon position. A debonded point
''' is a straight position moved into the debonded list. A harped entry maps an upper grid point
''' (the key) to the straight position it was lifted from (the value). Canvas Y grows downward, so a
''' point higher on screen has the smaller Y in the Scaled collections.
''' </summary>
Public Class TendonPickDataViewModel
    Inherits TendonViewModelBase

    ''' <summary>
    ''' Frame section record read at construction and written back by SaveSharedData; only its
    ''' layout entry at index 1 is used, and that entry carries the pick data and the flag that says
    ''' saved tendons exist.
    ''' </summary>
    Private _OneFrameSection As CSIMDIForm.SAP2000Form.SECTIONARRAY
    ''' <summary>
    ''' Working pick-data record. It is a clone of the saved one when saved tendons exist, otherwise
    ''' freshly initialized, and SaveSharedData fills it with one-based arrays on OK.
    ''' </summary>
    Public _TendonPickData As CSIMDIForm.SAP2000Form.S_TendonPickData
    ''' <summary>
    ''' Canvases are looked up by name on first activation. The background holds the section and
    ''' grid, each foreground canvas shows one span's tendons, and the window-selection canvas shows
    ''' only the dashed rubber band.
    ''' </summary>
    Private myBackgroundCanvas As Canvas = Nothing
    Private myForegroundCanvas As Canvas = Nothing
    Private myForegroundCanvasLeftEnd As Canvas = Nothing
    Private myForegroundCanvasRightEnd As Canvas = Nothing 
    Private windowSelectionForegroundCanvas As Canvas = Nothing
    ''' <summary>
    ''' The minimum and maximum X and Y of SectionPoints fix the drawing extent, and therefore the
    ''' scale for every model-to-canvas conversion.
    ''' </summary>
    Private SectionPoints As New List(Of Point) 'In model coordinate, sent in from TendonLayoutView
    Private TendonGridPoints As New List(Of Point) 'In model coordinate, sent in from TendonLayoutView

    ''' <summary>
    ''' ScaledTendonGridPoints is filled by DrawBackgroundNow and is the set of positions that picks
    ''' snap to and that new straight tendons and harped keys are taken from.
    ''' </summary>
    Private ScaledSectionPoints As New List(Of Point) 'In canvas coordinate
    Private ScaledTendonGridPoints As New List(Of Point) 'In canvas coordinate


    ''' <summary>
    ''' These are the lists the mouse handlers edit. The Left and Right copies describe the member
    ''' ends and are rebuilt from the middle-span straight list on redraw, minus the positions each
    ''' end has debonded or harped.
    ''' </summary>
    Private ScaledStraightTendonPoints As New List(Of Point) 'In canvas coordinate
    Private ScaledStraightTendonPointsLeft As New List(Of Point) 'In canvas coordinate
    Private ScaledStraightTendonPointsRight As New List(Of Point) 'In canvas coordinate

    Private ScaledHarpedTendonPoints As New List(Of Point) 'In canvas coordinate
    Private ScaledHarpedTendonPointsLeft As New List(Of Point) 'In canvas coordinate
    Private ScaledHarpedTendonPointsRight As New List(Of Point) 'In canvas coordinate

    Private ScaledDebondedTendonPoints As New List(Of Point) 'In canvas coordinate
    Private ScaledDebondedTendonPointsLeft As New List(Of Point) 'In canvas coordinate
    Private ScaledDebondedTendonPointsRight As New List(Of Point) 'In canvas coordinate

    Private HarpedTendonKeys As New List(Of Point) 'In canvas coordinate
    Private HarpedTendonKeysLeft As New List(Of Point) 'In canvas coordinate
    Private HarpedTendonKeysRight As New List(Of Point) 'In canvas coordinate

    Private HarpedTendonValues As New List(Of Point) 'In canvas coordinate
    Private HarpedTendonValuesLeft As New List(Of Point) 'In canvas coordinate
    Private HarpedTendonValuesRight As New List(Of Point) 'In canvas coordinate

    ''' <summary>
    ''' Maps a harped key on the canvas to the straight position it replaced. Keys and values are
    ''' re-paired by sorted position whenever an entry is added or removed, so within one column the
    ''' keys pair with the values from top to bottom.
    ''' </summary>
    Private ScaledHarpedTendonsDictionary As New Dictionary(Of Point, Point) 'In canvas coordinate
    Private ScaledHarpedTendonsDictionaryLeft As New Dictionary(Of Point, Point) 'In canvas coordinate
    Private ScaledHarpedTendonsDictionaryRight As New Dictionary(Of Point, Point) 'In canvas coordinate


    ''' <summary>
    ''' Mirror the Scaled collections in model units. GetOriginalTendons rebuilds all of them after
    ''' each foreground draw, and SaveSharedData reads them on OK.
    ''' </summary>
    Public StraightTendonPoints As New List(Of Point) 'In model coordinate
    Public StraightTendonPointsLeft As New List(Of Point) 'In model coordinate
    Public StraightTendonPointsRight As New List(Of Point) 'In model coordinate

    Public HarpedTendonPoints As New List(Of Point) 'In model coordinate
    Public HarpedTendonPointsLeft As New List(Of Point) 'In model coordinate
    Public HarpedTendonPointsRight As New List(Of Point) 'In model coordinate

    Public DebondedTendonPoints As New List(Of Point) 'In model coordinate
    Public DebondedTendonPointsLeft As New List(Of Point) 'In model coordinate
    Public DebondedTendonPointsRight As New List(Of Point) 'In model coordinate

    Public HarpedTendonsDictionary As New Dictionary(Of Point, Point) 'In model coordinate
    Public HarpedTendonsDictionaryLeft As New Dictionary(Of Point, Point) 'In model coordinate
    Public HarpedTendonsDictionaryRight As New Dictionary(Of Point, Point) 'In model coordinate

    ''' <summary>
    ''' _AllowNone is not read or written in this class.
    ''' </summary>
    Protected _AllowNone As Boolean
    Private windowInitialized As Boolean
    ''' <summary>
    ''' Decides which edit a click or window performs and, through GetLocation, which span is
    ''' active.
    ''' </summary>
    Private _PickTendonType As ePickTendonType
    ''' <summary>
    ''' Shared across instances; DoNewActions starts each new view model in this mode, which
    ''' defaults to straight.
    ''' </summary>
    Private Shared SavedPickTendonType As ePickTendonType = ePickTendonType.StraightTendon

    'For picking tendons
    Private drawSelection As Boolean
    ''' <summary>
    ''' Rubber-band state. MouseDown sets the start corner and both flags, MouseMove updates the
    ''' current corner while drawSelection is True, and MouseUp uses the distance moved to choose
    ''' between a click and a window.
    ''' </summary>
    Private windowSelection As Boolean
    Private selectionStartHoriz As Double
    Private selectionStartVert As Double
    Private selectionCurrentHoriz As Double
    Private selectionCurrentVert As Double


    'For information purpose
    Private _NumberOfStraightTendon As String = ""
    ''' <summary>
    ''' Count captions built by SetNumberOfTendons for the active span, for example "12   Straight
    ''' Tendons".
    ''' </summary>
    Private _NumberOfStraightTendonLeft As String = ""
    Private _NumberOfStraightTendonRight As String = ""

    Private _NumberOfHarpedTendon As String = ""
    Private _NumberOfHarpedTendonLeft As String = ""
    Private _NumberOfHarpedTendonRight As String = ""

    Private _NumberOfDebondedTendon As String = ""
    Private _NumberOfDebondedTendonLeft As String = ""
    Private _NumberOfDebondedTendonRight As String = ""

    'For showing message to user
    Private _HarpingDataSymmetrical As Boolean
    ''' <summary>
    ''' Symmetry flags passed in by the layout window. When set, SaveSharedData copies the left-end
    ''' data onto the right end before packing.
    ''' </summary>
    Private _DebondingDataSymmetrical As Boolean

    ''' <summary>
    ''' Compared with exact strings by the four TendonType properties.
    ''' </summary>
    Private _TendonTypeName As String

    'For picking tendons and showing buttons
    Private _StraightTendonExist As Boolean

    'For associating corresponding harped ends
    Private _HarpTendonLeftEnd As Boolean
    ''' <summary>
    ''' End choices made in the view. GetLocation reads them to pick the left or right end, and the
    ''' left end wins when both are True. DoNewActions starts both left flags as True.
    ''' </summary>
    Private _HarpTendonRightEnd As Boolean
    Private _DebondTendonLeftEnd As Boolean
    Private _DebondTendonRightEnd As Boolean

    'For Window Layout, which part of the span are we defining
    Private _IsMiddleSpan As Boolean
    ''' <summary>
    ''' After GetLocation at most one of these is True. None is set when harped or debonded picking
    ''' has no end flag selected. The mouse handlers and UpdateAllForegroundDrawings branch on these
    ''' flags.
    ''' </summary>
    Private _IsLeftEnd As Boolean
    Private _IsRightEnd As Boolean

    ''' <summary>
    ''' drawScalefactor, drawLeft, drawTop, drawWidth and drawHeight are set by DrawBackgroundNow
    ''' and read by GetOriginalPoint to turn canvas positions back into model coordinates.
    ''' </summary>
    Private hValue() As Double = Nothing
    Private vValue() As Double = Nothing
    Private drawScalefactor As Double
    Private drawLeft As Double
    Private drawTop As Double
    Private drawWidth As Double
    Private drawHeight As Double
    Private hRatio As Double
    Private vRatio As Double


    ''' <summary>
    ''' Main constructor. It stores the layout window's section outline, grid, symmetry flags and
    ''' tendon type name. If the frame section reports saved tendons, the saved pick data is copied
    ''' in and unpacked into the model-coordinate collections; otherwise a fresh record is
    ''' initialized. The canvas collections stay empty until the window is activated and drawn.
    ''' </summary>
    Sub New(ByVal SectionPointsTendonLayout As List(Of Point),
                         ByVal TendonGridPointsTendonLayout As List(Of Point),
                         ByVal HarpingDataSymmetricalTendonLayout As Boolean,
                         ByVal DebondingDataSymmetricalTendouLayout As Boolean,
                         ByVal TendonTypeNameTendonLayout As String,
                         ByVal frameSectionI As CSIMDIForm.SAP2000Form.SECTIONARRAY)
        ' None is passed so SetViewAction falls back to the base class default action.
        SetViewAction(ZENLELIX.Core.UI.eViewAction.None)

        SectionPoints = SectionPointsTendonLayout
        TendonGridPoints = TendonGridPointsTendonLayout
        _HarpingDataSymmetrical = HarpingDataSymmetricalTendonLayout
        _DebondingDataSymmetrical = DebondingDataSymmetricalTendouLayout
        _TendonTypeName = TendonTypeNameTendonLayout
        _OneFrameSection = frameSectionI
        ' Only the layout entry at index 1 is read here and written in SaveSharedData.
        If _OneFrameSection.m_TendonLayoutData(1).m_PickData.m_SavedTendonsExist Then
            ' GetSavedData reads from _TendonPickData, so this assignment has to come first.
            _TendonPickData = _OneFrameSection.m_TendonLayoutData(1).m_PickData.Clone
            GetSavedData()
        Else
            _TendonPickData.Initialize()
        End If

        ' Common setup runs last so that any loaded saved data is already in the model
        ' collections.
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Secondary constructor: sets the requested view action and runs the common setup without
    ''' section, grid, symmetry or saved tendon data.
    ''' </summary>
    Sub New(ByVal viewAction As eViewAction)
        SetViewAction(viewAction)

        DoNewActions()
    End Sub

    ''' <summary>
    ''' Normalizes the requested action and stores it in _ActualViewAction. None becomes the base
    ''' class default and Settings is treated as Modify.
    ''' </summary>
    Private Sub SetViewAction(ByVal viewAction As eViewAction)
        If viewAction = eViewAction.None Then
            viewAction = DefaultViewAction()
        End If

        'This has to go here because of multiple constructor usage below
        If viewAction = eViewAction.Settings Then
            viewAction = eViewAction.Modify
        End If

        _ActualViewAction = viewAction
    End Sub

    ''' <summary>
    ''' Common setup for both constructors. It defaults the left-end flags, restores the shared pick
    ''' mode, publishes the counts, chooses the active span and creates the view. GetLocation must
    ''' follow the mode and flag assignments because it reads both.
    ''' </summary>
    Private Sub DoNewActions()
        _HarpTendonLeftEnd = True
        _DebondTendonLeftEnd = True

        _PickTendonType = SavedPickTendonType 

        ' At this point the canvas collections are still empty and no location flag is set yet, so
        ' the published counts read zero.
        SetNumberOfTendons() 'Update the number of tendons for display.
        GetLocation() 'Update _IsMiddleSpan. _IsLeftEnd, _IsRightEnd

        CreateView(ViewEnum.TendonPickData, Nothing)
    End Sub


    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "TendonPickData"
        End Get
    End Property


    ''' <summary>
    ''' Label properties for the view; each passes its English text through GetTranslation.
    ''' </summary>
    Public ReadOnly Property txtTendonPickData As String
        Get
            Return GetTranslation("Tendon Pick Data")
        End Get
    End Property

    Public ReadOnly Property txtLocateTendonsAtMiddleSpan As String
        Get
            Return GetTranslation("Locate Tendons At  Middle Span")
        End Get
    End Property

    Public ReadOnly Property txtHarpTendons As String
        Get
            Return GetTranslation("Harp Tendons")
        End Get
    End Property

    Public ReadOnly Property txtDebondTendons As String
        Get
            Return GetTranslation("Debond Tendons")
        End Get
    End Property

    Public ReadOnly Property txtLeftEnd As String
        Get
            Return GetTranslation("Left End")
        End Get
    End Property

    Public ReadOnly Property txtRightEnd As String
        Get
            Return GetTranslation("Right End")
        End Get
    End Property

    Public ReadOnly Property txtNumberOfTendons As String
        Get
            Return GetTranslation("Number of Tendons")
        End Get
    End Property

    Public ReadOnly Property txtStraightTendons As String
        Get
            Return GetTranslation("Straight Tendons")
        End Get
    End Property

    Public ReadOnly Property txtHarpedTendons As String
        Get
            Return GetTranslation("Harped Tendons")
        End Get
    End Property

    Public ReadOnly Property txtDebondedTendons As String
        Get
            Return GetTranslation("Debonded Tendons")
        End Get
    End Property

    ''' <summary>
    ''' Redraws the section outline as a polygon and the tendon grid as hollow circles, and sets the
    ''' shared scale fields. The scale is the larger of model-units-per-pixel in X and Y, with a
    ''' 10-pixel margin on the tighter axis, and the section is centred. Example: a section 2000
    ''' wide and 1000 high on a 520 by 320 canvas gives 2000/500 = 4 and 1000/300 ≈ 3.33. The factor
    ''' is therefore 4, and the section's left edge lands 10 pixels in.
    ''' </summary>
    Private Sub DrawBackgroundNow(ByRef backgroundCancas As Canvas)
        If backgroundCancas Is Nothing Then
            Exit Sub
        End If

        ' Exits quietly when either list is Nothing. An empty SectionPoints list would still reach
        ' Max and Min below, which throw on an empty sequence.
        If (SectionPoints Is Nothing) Or (TendonGridPoints Is Nothing) Then
            Exit Sub
        End If

        ' Clearing first keeps repeated calls from stacking duplicate shapes.
        backgroundCancas.Children.Clear()

        Dim SectionXmax As Double
        Dim SectionYmax As Double
        Dim SectionXmin As Double
        Dim SectionYmin As Double


        Dim borderMarginCanvas As Integer = 10
        Dim borderMarginShape As Integer = 3

        Dim myEllipse As Ellipse

        Dim myBrush As Brush = Brushes.Black
        Dim backgroundBrush As Brush = Brushes.White
        backgroundCancas.Background = backgroundBrush

        SectionXmax = SectionPoints.Max(Function(p) p.X)
        SectionXmin = SectionPoints.Min(Function(p) p.X)
        SectionYmax = SectionPoints.Max(Function(p) p.Y)
        SectionYmin = SectionPoints.Min(Function(p) p.Y)

        'Scaling the canvas
        Dim canvasScaleX As Double = (SectionXmax - SectionXmin) / (backgroundCancas.ActualWidth - 2 * borderMarginCanvas)
        Dim canvasScaleY As Double = (SectionYmax - SectionYmin) / (backgroundCancas.ActualHeight - 2 * borderMarginCanvas)

        ' ActualWidth and ActualHeight stay zero until WPF has laid the canvas out, so the scale
        ' depends on when this runs. Taking the larger of the two ratios makes the whole section
        ' fit in both directions.
        drawScalefactor = canvasScaleX
        If (canvasScaleY > drawScalefactor) Then
            drawScalefactor = canvasScaleY
        End If

        ' The factor is zero only when all section points share one X and one Y. Replacing it with
        ' 1 keeps the later divisions by drawWidth and drawHeight away from zero.
        If (drawScalefactor = 0) Then
            drawScalefactor = 1
        End If

        ' drawLeft and drawTop are the model coordinates of the canvas's top-left corner. Ymin
        ' here holds the vertical midpoint. Half the canvas height is added to it because model Y
        ' grows upward while canvas Y grows downward.
        Dim Xmid As Double = 0.5 * (SectionXmax + SectionXmin)
        drawLeft = Xmid - 0.5 * backgroundCancas.ActualWidth * drawScalefactor
        Dim Ymin As Double = 0.5 * (SectionYmax + SectionYmin)
        drawTop = Ymin + 0.5 * backgroundCancas.ActualHeight * drawScalefactor
        drawWidth = backgroundCancas.ActualWidth * drawScalefactor
        drawHeight = backgroundCancas.ActualHeight * drawScalefactor


        'Drawing the section
        Dim myPolygon As New Polygon
        myPolygon.Stroke = Brushes.Black
        myPolygon.StrokeThickness = 1
        For i = 0 To SectionPoints.Count - 1
            myEllipse = New Ellipse
            myEllipse.Stroke = myBrush
            myEllipse.Fill = myBrush
            myEllipse.Width = 2 * borderMarginShape
            myEllipse.Height = 2 * borderMarginShape

            ' Model to canvas. hRatio is the fraction across the drawing width measured from
            ' drawLeft, and vRatio is the fraction down from drawTop. With drawLeft = Xmid − 1040,
            ' drawWidth = 2080 and a 520-pixel canvas, a point at Xmid − 1000 maps to 40/2080 ×
            ' 520 = 10.
            hRatio = (SectionPoints.Item(i).X - drawLeft) / drawWidth
            vRatio = (drawTop - SectionPoints.Item(i).Y) / drawHeight
            Dim scaledX = hRatio * backgroundCancas.ActualWidth
            Dim scaledY = vRatio * backgroundCancas.ActualHeight

            myPolygon.Points.Add(New Point(scaledX, scaledY))
        Next


        backgroundCancas.Children.Add(myPolygon)

        'Drawing the tendon grid points
        ScaledTendonGridPoints = ScalePointListOnCanvas(TendonGridPoints, backgroundCancas)
        ' The grid was scaled with the same canvas as the outline, so both line up. The scaled
        ' grid is also the snap set used by the pick routines.
        For i = 0 To ScaledTendonGridPoints.Count - 1
            myEllipse = New Ellipse
            myEllipse.Stroke = myBrush
            myEllipse.Width = 2 * borderMarginShape
            myEllipse.Height = 2 * borderMarginShape
            ' SetLeft and SetTop place the circle's top-left corner, so subtracting the 3-pixel
            ' radius centres the 6-pixel circle on the grid point.
            Canvas.SetLeft(myEllipse, ScaledTendonGridPoints.Item(i).X - borderMarginShape)
            Canvas.SetTop(myEllipse, ScaledTendonGridPoints.Item(i).Y - borderMarginShape)

            backgroundCancas.Children.Add(myEllipse)
        Next

    End Sub

    ''' <summary>
    ''' Starts a possible rubber band. The start corner is recorded in the active foreground
    ''' canvas's coordinates, and the current corner starts equal to it so a press with no movement
    ''' has zero size.
    ''' </summary>
    Private Sub ForegroundMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If e.LeftButton = MouseButtonState.Pressed Then
            GetMouseCoordinates(e, selectionStartHoriz, selectionStartVert)


            selectionCurrentHoriz = selectionStartHoriz
            selectionCurrentVert = selectionStartVert

            drawSelection = True
            windowSelection = True
        End If
    End Sub

    ''' <summary>
    ''' Finishes a gesture. A release within 4 pixels of the press is a single click; anything
    ''' farther is a window pick. The pick is applied to the active span's collections, the ends are
    ''' then reconciled against the middle span, and everything is redrawn.
    ''' </summary>
    Private Sub ForegroundMouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' The dashed band is removed on every release, including one that was not preceded by a
        ' press here.
        windowSelectionForegroundCanvas.Children.Clear()
        Dim clickRadius As Integer = 4

        If drawSelection Then
            drawSelection = False

            GetMouseCoordinates(e, selectionCurrentHoriz, selectionCurrentVert)
            ' Example: a press at (100, 100) and a release at (102, 103) move √13 ≈ 3.6 pixels,
            ' which is under the 4-pixel radius, so the gesture counts as a click.
            If Math.Sqrt((selectionCurrentHoriz - selectionStartHoriz) ^ 2 + (selectionCurrentVert - selectionStartVert) ^ 2) < clickRadius Then
                windowSelection = False
            End If

            'If only one item is picked from a single click, it gets picked in the actual foregroundCanvas, not here
            If windowSelection = False Then 'single click
                ' The arguments are passed ByRef, so a pick routine that replaces a list, for
                ' example with a re-sorted copy, replaces these fields.
                If _IsMiddleSpan = True Then
                    SingleClickPickTendons(ScaledStraightTendonPoints, ScaledDebondedTendonPoints, ScaledHarpedTendonsDictionary)
                ElseIf _IsLeftEnd = True Then
                    ' An end with no straight list yet starts as a copy of the middle-span
                    ' straight positions, so the first pick on that end has tendons to act on.
                    If ScaledStraightTendonPointsLeft.Count = 0 Then
                        ScaledStraightTendonPointsLeft = ScaledStraightTendonPoints.ToList
                    End If
                    SingleClickPickTendons(ScaledStraightTendonPointsLeft, ScaledDebondedTendonPointsLeft, ScaledHarpedTendonsDictionaryLeft)
                Else
                    If ScaledStraightTendonPointsRight.Count = 0 Then
                        ScaledStraightTendonPointsRight = ScaledStraightTendonPoints.ToList
                    End If
                    SingleClickPickTendons(ScaledStraightTendonPointsRight, ScaledDebondedTendonPointsRight, ScaledHarpedTendonsDictionaryRight)
                End If
            Else 'window selection
                If _IsMiddleSpan = True Then
                    WindowPickTendons(ScaledStraightTendonPoints, ScaledDebondedTendonPoints, ScaledHarpedTendonsDictionary)
                ElseIf _IsLeftEnd = True Then
                    If ScaledStraightTendonPointsLeft.Count = 0 Then
                        ScaledStraightTendonPointsLeft = ScaledStraightTendonPoints.ToList
                    End If
                    WindowPickTendons(ScaledStraightTendonPointsLeft, ScaledDebondedTendonPointsLeft, ScaledHarpedTendonsDictionaryLeft)
                Else
                    If ScaledStraightTendonPointsRight.Count = 0 Then
                        ScaledStraightTendonPointsRight = ScaledStraightTendonPoints.ToList
                    End If
                    WindowPickTendons(ScaledStraightTendonPointsRight, ScaledDebondedTendonPointsRight, ScaledHarpedTendonsDictionaryRight)
                End If
            End If

            'When middle span and picking multiple tendon, if all below symmetry sign is on then the data collected on the left apply to the right
            'We still allow users to pick data on the right in this case.
            'The _StraightTendonPoints_Left etc will remain, in case user wants only the left data
            If _IsMiddleSpan = True Then
                ' Reconciliation example: middle straight A, B, C with left debonded B and D gives
                ' left straight A, C. D is dropped from the left debonded list because its
                ' straight tendon is no longer in the middle span. Harped values are checked the
                ' same way, and a failing entry is removed by its key. Each end's straight list
                ' restarts from the middle list, so it reflects the latest middle-span edits.
                Dim ListOfPointsToBeRemoved As New List(Of Point)
                'Check all debonded poitns on the left
                ScaledStraightTendonPointsLeft = ScaledStraightTendonPoints.ToList
                ' Removals are queued in ListOfPointsToBeRemoved and applied after the loop,
                ' because removing from a List or Dictionary inside its For Each makes the
                ' enumerator throw.
                For Each pt In ScaledDebondedTendonPointsLeft
                    'If pt is not in middle span, it should be collected. It is handled in previous step.
                    If Not ScaledStraightTendonPoints.Contains(pt) Then
                        ListOfPointsToBeRemoved.Add(pt)
                    Else 'Pick data on the right to cancel the data on the left
                        If ScaledStraightTendonPointsLeft.Contains(pt) Then
                            ScaledStraightTendonPointsLeft.Remove(pt)
                        End If
                    End If
                Next
                'Remove left poitns
                For Each pt In ListOfPointsToBeRemoved
                    ScaledDebondedTendonPointsLeft.Remove(pt)
                Next

                'Check all harped point on the left
                ListOfPointsToBeRemoved.Clear()
                ' For harped entries the value, the straight position that was lifted, decides
                ' whether the entry survives; the key is what gets removed.
                For Each keyValuePair In ScaledHarpedTendonsDictionaryLeft

                    If Not ScaledStraightTendonPoints.Contains(keyValuePair.Value) Then
                        ListOfPointsToBeRemoved.Add(keyValuePair.Key)
                    Else 'Pick data on the right to cancel the data on the left
                        If ScaledStraightTendonPointsLeft.Contains(keyValuePair.Value) Then
                            ScaledStraightTendonPointsLeft.Remove(keyValuePair.Value)
                        End If
                    End If
                Next
                For Each pt In ListOfPointsToBeRemoved
                    ScaledHarpedTendonsDictionaryLeft.Remove(pt)
                Next


                'Check all debonded poitns on the right
                ScaledStraightTendonPointsRight = ScaledStraightTendonPoints.ToList
                ' The right end follows the same rules as the left, starting from the fresh copy
                ' of the middle list made just above.
                ListOfPointsToBeRemoved.Clear()
                For Each pt In ScaledDebondedTendonPointsRight
                    'If pt is not in middle span, it should be collected. It is handled in previous step.
                    If Not ScaledStraightTendonPoints.Contains(pt) Then
                        ListOfPointsToBeRemoved.Add(pt)
                    Else 'Pick data on the right to cancel the data on the left
                        If ScaledStraightTendonPointsRight.Contains(pt) Then
                            ScaledStraightTendonPointsRight.Remove(pt)
                        End If
                    End If
                Next
                'Remove right points
                For Each pt In ListOfPointsToBeRemoved
                    ScaledDebondedTendonPointsRight.Remove(pt)
                Next

                'Check all harped point on the right
                ListOfPointsToBeRemoved.Clear()
                For Each keyValuePair In ScaledHarpedTendonsDictionaryRight

                    If Not ScaledStraightTendonPoints.Contains(keyValuePair.Value) Then
                        ListOfPointsToBeRemoved.Add(keyValuePair.Key)
                    Else 'Pick data on the right to cancel the data on the left
                        If ScaledStraightTendonPointsRight.Contains(keyValuePair.Value) Then
                            ScaledStraightTendonPointsRight.Remove(keyValuePair.Value)
                        End If
                    End If
                Next
                For Each pt In ListOfPointsToBeRemoved
                    ScaledHarpedTendonsDictionaryRight.Remove(pt)
                Next

            End If

            ' The redraw also rebuilds the model-coordinate collections and refreshes the counts.
            UpdateAllForegroundDrawings()
        End If
    End Sub

    ''' <summary>
    ''' Tracks the pointer. Only while a press is active does it redraw the dashed rectangle between
    ''' the start corner and the current corner.
    ''' </summary>
    Private Sub ForegroundMouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)
        Dim horiz As Double
        Dim vert As Double
        GetMouseCoordinates(e, horiz, vert)

        If drawSelection Then

            selectionCurrentHoriz = horiz
            selectionCurrentVert = vert

            ' Taking the smaller coordinate of each pair gives the top-left corner, so dragging up
            ' or left still yields a positive Width and Height from the absolute differences.
            Dim left As Double = Math.Min(selectionStartHoriz, selectionCurrentHoriz)
            Dim top As Double = Math.Min(selectionStartVert, selectionCurrentVert)

            windowSelectionForegroundCanvas.Children.Clear()
            Dim selectionFilter As New Rectangle
            selectionFilter.Stroke = Brushes.Black
            selectionFilter.StrokeThickness = 1

            ' The dash pattern is 2 on and 4 off, measured in units of the stroke thickness.
            Dim dashes As New DoubleCollection()
            dashes.Add(2)
            dashes.Add(4)
            selectionFilter.StrokeDashArray = dashes

            selectionFilter.Width = Math.Abs(selectionCurrentHoriz - selectionStartHoriz)
            selectionFilter.Height = Math.Abs(selectionCurrentVert - selectionStartVert)

            Canvas.SetLeft(selectionFilter, left)
            Canvas.SetTop(selectionFilter, top)

            windowSelectionForegroundCanvas.Children.Add(selectionFilter)
        End If
    End Sub

    Private Sub ForegroundMouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs)
    End Sub

    Private Sub ForegroundMouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs)
    End Sub


    ''' <summary>
    ''' Reads the pointer position relative to the active span's foreground canvas. The checks run
    ''' in order, so a later True flag wins; if no flag is set the result is (0, 0).
    ''' </summary>
    Private Sub GetMouseCoordinates(e As System.Windows.Input.MouseEventArgs, ByRef horiz As Double, ByRef vert As Double)
        Dim p As New Point
        If _IsMiddleSpan = True Then
            p = e.GetPosition(myForegroundCanvas)
        End If

        If _IsLeftEnd = True Then
            p = e.GetPosition(myForegroundCanvasLeftEnd)
        End If

        If _IsRightEnd = True Then
            p = e.GetPosition(myForegroundCanvasRightEnd)
        End If

        horiz = p.X
        vert = p.Y
    End Sub

    ''' <summary>
    ''' Inclusive test against the rectangle between the start and current corners, normalized so
    ''' either drag direction works. Example: a start of (50, 80) and a current corner of (10, 20)
    ''' give left 10, right 50, top 20 and bottom 80, so (10, 50) is inside.
    ''' </summary>
    Private Function PointInWindowSelection(point As Point) As Boolean
        Dim left As Double = Math.Min(selectionStartHoriz, selectionCurrentHoriz)
        Dim right As Double = Math.Max(selectionStartHoriz, selectionCurrentHoriz)
        Dim top As Double = Math.Min(selectionStartVert, selectionCurrentVert)
        Dim bottom As Double = Math.Max(selectionStartVert, selectionCurrentVert)

        If ((point.X <= right) And (point.X >= left) And (point.Y <= bottom) And (point.Y >= top)) Then
            PointInWindowSelection = True
        Else
            PointInWindowSelection = False
        End If
    End Function


    ''' <summary>
    ''' Applies one click in the current pick mode. Straight mode toggles a tendon at a grid point.
    ''' Debonded mode toggles a straight tendon to debonded and back. Harped mode either unharps a
    ''' clicked harped key or lifts the closest free straight tendon below the clicked grid point up
    ''' to it. The parameters shadow the fields of the same name.
    ''' </summary>
    Private Sub SingleClickPickTendons(ByRef ScaledStraightTendonPoints As List(Of Point), _
                                       ByRef ScaledDebondedTendonPoints As List(Of Point), _
                                       ByRef ScaledHarpedTendonsDictionary As Dictionary(Of Point, Point))
        ' All hit tests here use a 4-pixel Euclidean radius in canvas units.
        Dim pickRadius As Integer = 4

        Dim clickedPoint As New Point(selectionCurrentHoriz, selectionCurrentVert)

        Dim onGridPoint As Boolean = False

        'Check if the point is near to the intersection of reinforcement reference lines.
        'The tendons in this area are always vertical and straight
        For Each pt In ScaledTendonGridPoints
            If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                onGridPoint = True
                ' Snapping the click onto the grid point lets the later exact X comparisons line
                ' up with stored positions.
                clickedPoint.X = pt.X
                clickedPoint.Y = pt.Y
                Exit For

            End If
        Next

        Dim straightTendonExisted As Boolean = False
        Dim debondedTendonExisted As Boolean = False
        Dim harpedTendonExisted As Boolean = False

        ' With no straight tendons yet in straight mode, the click can only add the first grid
        ' point within reach; a click away from the grid does nothing.
        If ScaledStraightTendonPoints.Count = 0 And PickTendonTypeStraightSelected Then 'Happens when go back from later screen, otherwise _StraightTendonPoints cannot be empty when it is straigt tendon
            For Each pt In ScaledTendonGridPoints
                If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                    ScaledStraightTendonPoints.Add(pt)
                    Exit For
                End If
            Next
        Else
            If PickTendonTypeStraightSelected Then

                ' A grid click in straight mode is refused with a message when a left-end harped
                ' value, within 4 pixels in X, lies below the click on screen (larger Y). This
                ' check uses the left-end dictionary field, not the parameter.
                If onGridPoint = True Then
                    For Each keyvaluePair In ScaledHarpedTendonsDictionaryLeft
                        If Math.Abs(clickedPoint.X - keyvaluePair.Value.X) < pickRadius Then
                            If keyvaluePair.Value.Y > clickedPoint.Y Then
                                ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForDataGridCellOnFormLoadTendonWindow("Harped tendons are not allowed to go across straight tendons !")
                                Exit Sub
                            End If
                        End If
                    Next
                End If

                ' Toggle off: the first straight tendon within reach is removed. Exit For follows
                ' the Remove so the changed list is not enumerated again.
                For Each pt In ScaledStraightTendonPoints
                    If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                        ScaledStraightTendonPoints.Remove(pt) 'if exist, remove the one
                        straightTendonExisted = True
                        Exit For
                    End If
                Next


                'And if grid point, add it back if the click is on an existing straight tendon
                If straightTendonExisted = False Then
                    ' Toggle on: runs only when nothing was removed, and adds the first grid point
                    ' within reach in list order.
                    For Each pt In ScaledTendonGridPoints
                        If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                            ScaledStraightTendonPoints.Add(pt)
                            Exit For
                        End If
                    Next
                End If

            Else
                ' Order of checks in debonded mode: an existing debonded point reverts to straight
                ' first; otherwise a harped value under the click blocks any change; otherwise a
                ' straight tendon within reach becomes debonded.
                If PickTendonTypeDebondedSelected Then
                    'If debonded point
                    For Each pt In ScaledDebondedTendonPoints
                        If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                            ScaledDebondedTendonPoints.Remove(pt) 'if exist, remove the one
                            ScaledStraightTendonPoints.Add(pt)
                            debondedTendonExisted = True
                            Exit For
                        End If
                    Next

                    'If harped point the highest one should be returned to straight, it should have only one harped point
                    If debondedTendonExisted = False Then
                        ' A harped value is a straight position that has already been lifted, so
                        ' it cannot also be debonded, and the click is ignored.
                        For Each keyvaluePair In ScaledHarpedTendonsDictionary
                            If Math.Sqrt((keyvaluePair.Value.X - clickedPoint.X) ^ 2 + (keyvaluePair.Value.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                                harpedTendonExisted = True
                                Exit For
                            End If
                        Next

                        If harpedTendonExisted = False Then
                            For Each pt In ScaledStraightTendonPoints
                                If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                                    ' Debonding moves the position from the straight list to the
                                    ' debonded list; Exit For right after the Remove keeps the
                                    ' enumerator from seeing the change.
                                    ScaledDebondedTendonPoints.Add(pt)
                                    ScaledStraightTendonPoints.Remove(pt)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    ' Harped mode first looks for a harped key under the click, to undo that harp.
                    If PickTendonTypeHarpedSelected Then
                        'If harped point
                        For Each keyValuePair In ScaledHarpedTendonsDictionary.Keys
                            If Math.Sqrt((keyValuePair.X - clickedPoint.X) ^ 2 + (keyValuePair.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                                ' Unharping rebuilds the dictionary from key and value lists
                                ' sorted separately and paired by index. Example: keys (50,20) and
                                ' (50,30) with values (50,60) and (50,80). Removing key (50,20)
                                ' drops the value with the largest Y in that column, (50,80),
                                ' pairs (50,30) with (50,60), and returns (50,80) to the straight
                                ' list.
                                Dim _ScaledHarpedTendonKeys As List(Of Point) = ScaledHarpedTendonsDictionary.Keys.ToList
                                _ScaledHarpedTendonKeys.Remove(keyValuePair)

                                'Remove last harped value and all harped keys should have only one value, the one below the highest one
                                Dim _ScaledHarpedTendonValues As List(Of Point) = ScaledHarpedTendonsDictionary.Values.ToList
                                ' −100000000 starts the running maximum below any canvas Y.
                                Dim HighestPoint As Double = -100000000
                                For Each printPoint In _ScaledHarpedTendonValues
                                    If printPoint.X = keyValuePair.X Then
                                        HighestPoint = Math.Max(HighestPoint, printPoint.Y)
                                    End If
                                Next
                                ' Removal by value needs an exact Point match. The largest-Y value
                                ' in the column is the one lowest on screen.
                                _ScaledHarpedTendonValues.Remove(New Point(keyValuePair.X, HighestPoint))

                                Dim SortedScaledHarpedTendonKeys As List(Of Point) = _ScaledHarpedTendonKeys.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                                Dim SortedScaledHarpedTendonValues As List(Of Point) = _ScaledHarpedTendonValues.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList

                                ScaledHarpedTendonsDictionary.Clear()
                                For i = 0 To SortedScaledHarpedTendonKeys.Count - 1
                                    ScaledHarpedTendonsDictionary.Add(SortedScaledHarpedTendonKeys.Item(i), SortedScaledHarpedTendonValues.Item(i))
                                Next

                                ScaledStraightTendonPoints.Add(New Point(keyValuePair.X, HighestPoint)) 'add the highest one back to straight tendon
                                harpedTendonExisted = True
                                Exit For
                            End If
                        Next

                        'if harped point does not exist
                        If harpedTendonExisted = False Then
                            'check if clicking on a straight or debonded harped point, if so, do nothing
                            For Each pt In ScaledStraightTendonPoints
                                If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                                    Exit Sub
                                End If
                            Next
                            For Each pt In ScaledDebondedTendonPoints
                                If Math.Sqrt((pt.X - clickedPoint.X) ^ 2 + (pt.Y - clickedPoint.Y) ^ 2) < pickRadius Then
                                    Exit Sub
                                End If
                            Next

                            'Harp the first free straight tendon in the column of the clicked grid point
                            ScaledStraightTendonPoints = ScaledStraightTendonPoints.OrderBy(Function(p) p.Y).ToList
                            ' The list was just sorted by Y ascending and reassigned through
                            ' ByRef, so the caller's field now holds the sorted copy. The first
                            ' candidate below the click that passes the checks is the closest one
                            ' below it.
                            For Each pt In ScaledStraightTendonPoints
                                ' A candidate is skipped when it coincides with a debonded point
                                ' or with the value of an existing harped entry.
                                Dim debondedTendonExist As Boolean = False
                                Dim harpedTendonExist As Boolean = False
                                'Check if pt is debonded tendon
                                For Each debondedTendonPoint In ScaledDebondedTendonPoints
                                    If Math.Sqrt((debondedTendonPoint.X - pt.X) ^ 2 + (debondedTendonPoint.Y - pt.Y) ^ 2) < pickRadius Then
                                        debondedTendonExist = True
                                        Exit For
                                    End If
                                Next
                                For Each harpedTendonPoint In ScaledHarpedTendonsDictionary
                                    If Math.Sqrt((harpedTendonPoint.Value.X - pt.X) ^ 2 + (harpedTendonPoint.Value.Y - pt.Y) ^ 2) < pickRadius Then
                                        harpedTendonExist = True
                                        Exit For
                                    End If
                                Next


                                'Create harped tendon if everything is ok
                                If debondedTendonExist = False Then
                                    If harpedTendonExist = False Then
                                        ' Harping needs three conditions: the click snapped to a
                                        ' grid point, the candidate within 4 pixels in X, and the
                                        ' candidate below the click (larger canvas Y).
                                        If onGridPoint = True And Math.Abs(clickedPoint.X - pt.X) < pickRadius And clickedPoint.Y < pt.Y Then
                                            ' A debonded tendon in the same column (exact X)
                                            ' strictly between the click and the candidate would
                                            ' be crossed, so the pick is refused with a message.
                                            For Each debondedTendonPoint In ScaledDebondedTendonPoints
                                                If debondedTendonPoint.X = clickedPoint.X And debondedTendonPoint.Y < pt.Y And debondedTendonPoint.Y > clickedPoint.Y Then
                                                    ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForDataGridCellOnFormLoadTendonWindow("Harped tendons are not allowed to go across debonded tendons !")
                                                    Exit Sub
                                                End If
                                            Next

                                            ' Adding and then re-sorting keys and values in
                                            ' X-then-Y order keeps each column's keys paired with
                                            ' its values from top to bottom.
                                            ScaledHarpedTendonsDictionary.Add(clickedPoint, pt)
                                            Dim _ScaledHarpedTendonKeys As List(Of Point) = ScaledHarpedTendonsDictionary.Keys.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                                            Dim _ScaledHarpedTendonValues As List(Of Point) = ScaledHarpedTendonsDictionary.Values.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                                            ScaledHarpedTendonsDictionary.Clear()

                                            For i = 0 To _ScaledHarpedTendonKeys.Count - 1
                                                ScaledHarpedTendonsDictionary.Add(_ScaledHarpedTendonKeys.Item(i), _ScaledHarpedTendonValues.Item(i))
                                            Next

                                            ' The lifted straight tendon leaves the straight list,
                                            ' and Exit Sub ends the search, so one click harps at
                                            ' most one tendon.
                                            ScaledStraightTendonPoints.Remove(pt)
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies a rubber-band pick. With Shift held it removes in the current mode. Otherwise it
    ''' adds: grid points become straight tendons, straight tendons become debonded, and free grid
    ''' points become harped keys lifted from straight tendons below them. The Temp copies are
    ''' iterated so the real collections can change inside the loops. The Distinct calls at the end
    ''' remove duplicates added along the way.
    ''' </summary>
    Private Sub WindowPickTendons(ByRef ScaledStraightTendonPoints As List(Of Point), _
                                       ByRef ScaledDebondedTendonPoints As List(Of Point), _
                                       ByRef ScaledHarpedTendonsDictionary As Dictionary(Of Point, Point))

        ' Same 4-pixel radius as single clicks, here for column matching and for coincidence
        ' checks.
        Dim pickRadius As Integer = 4

        ' Either Shift key is read at release time, so pressing Shift during the drag still
        ' switches the pick to removal.
        Dim shiftKeyPressed As Boolean = Keyboard.IsKeyDown(Key.LeftShift) Or Keyboard.IsKeyDown(Key.RightShift)


        Dim TempScaledStraightTendonPoints As New List(Of Point)
        TempScaledStraightTendonPoints = ScaledStraightTendonPoints.ToList

        Dim TempScaledDebondedTendonPoints As New List(Of Point)
        TempScaledDebondedTendonPoints = ScaledDebondedTendonPoints.ToList

        Dim TempScaledHarpedTenondDictionary As New Dictionary(Of Point, Point)(ScaledHarpedTendonsDictionary)


        If shiftKeyPressed = True Then 'Shift key is held down to delete instead of add point(s)

            ' Removing straight tendons only drops them; debonded and harped data for those
            ' positions is reconciled later in ForegroundMouseUp.
            If PickTendonTypeStraightSelected Then
                For Each pt In TempScaledStraightTendonPoints
                    If PointInWindowSelection(pt) Then
                        ScaledStraightTendonPoints.Remove(pt)
                    End If
                Next
            End If

            If PickTendonTypeDebondedSelected Then
                For Each pt In TempScaledDebondedTendonPoints
                    If PointInWindowSelection(pt) Then 'if inside window selection
                        ' Deleting a debonded point returns it to the straight list, the reverse
                        ' of debonding.
                        ScaledStraightTendonPoints.Add(pt) 'if select debonded point, return straight point
                        ScaledDebondedTendonPoints.Remove(pt)
                    End If
                Next
            End If

            If PickTendonTypeHarpedSelected Then
                ' Each harped key inside the window is unharped with the same sort-and-pair
                ' rebuild used for a single click. Distinct keeps duplicate points from being
                ' paired twice.
                For Each keyValuePair In TempScaledHarpedTenondDictionary.Keys
                    If PointInWindowSelection(keyValuePair) Then 'if inside window selection


                        Dim _ScaledHarpedTendonKeys As List(Of Point) = ScaledHarpedTendonsDictionary.Keys.ToList
                        _ScaledHarpedTendonKeys.Remove(keyValuePair)

                        'Remove last harped value and all harped keys should have only one value, the one below the highest one
                        Dim _ScaledHarpedTendonValues As List(Of Point) = ScaledHarpedTendonsDictionary.Values.ToList
                        Dim HighestPoint As Double = -100000000
                        For Each printPoint In _ScaledHarpedTendonValues
                            If printPoint.X = keyValuePair.X Then
                                HighestPoint = Math.Max(HighestPoint, printPoint.Y)
                            End If
                        Next
                        _ScaledHarpedTendonValues.Remove(New Point(keyValuePair.X, HighestPoint))

                        Dim SortedScaledHarpedTendonKeys As List(Of Point) = _ScaledHarpedTendonKeys.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                        Dim SortedScaledHarpedTendonValues As List(Of Point) = _ScaledHarpedTendonValues.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                        SortedScaledHarpedTendonKeys = SortedScaledHarpedTendonKeys.Distinct.ToList
                        SortedScaledHarpedTendonValues = SortedScaledHarpedTendonValues.Distinct.ToList


                        ScaledHarpedTendonsDictionary.Clear()
                        For i = 0 To SortedScaledHarpedTendonKeys.Count - 1
                            ScaledHarpedTendonsDictionary.Add(SortedScaledHarpedTendonKeys.Item(i), SortedScaledHarpedTendonValues.Item(i))
                        Next

                        ' The largest-Y value removed from the key's column goes back to the
                        ' straight list, one position per key removed.
                        ScaledStraightTendonPoints.Add(New Point(keyValuePair.X, HighestPoint)) 'add the highest one back to straight tendon

                    End If
                Next
            End If

        Else 'Add item(s), member in right span

            ' Every grid point in the window becomes straight. A point that conflicts with a
            ' left-end harped value stops the whole pick with a message; points added before it
            ' stay added.
            If PickTendonTypeStraightSelected Then
                For Each pt In ScaledTendonGridPoints
                    If PointInWindowSelection(pt) Then
                        For Each keyvaluePair In ScaledHarpedTendonsDictionaryLeft
                            If Math.Abs(pt.X - keyvaluePair.Value.X) < pickRadius Then
                                If keyvaluePair.Value.Y > pt.Y Then
                                    ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForDataGridCellOnFormLoadTendonWindow("Harped tendons are not allowed to go across straight tendons !")
                                    Exit Sub
                                End If
                            End If
                        Next
                        ' Grid points that are already straight get added again here; the Distinct
                        ' at the end removes the duplicates.
                        ScaledStraightTendonPoints.Add(pt)
                    End If
                Next
            End If

            If PickTendonTypeDebondedSelected Then
                For Each pt In TempScaledStraightTendonPoints 'For Debonded points, use straighttendonpoints. This allow continuous adding/removing points via multiple window selection
                    Dim debondedTendonExist As Boolean = False
                    ' A straight tendon that is also the value of a harped entry is left alone.
                    ' The flag named debondedTendonExist marks that case.
                    If PointInWindowSelection(pt) Then

                        'Check if pt is harped tendon
                        For Each harpedTendonPoint In ScaledHarpedTendonsDictionary
                            If Math.Sqrt((harpedTendonPoint.Value.X - pt.X) ^ 2 + (harpedTendonPoint.Value.Y - pt.Y) ^ 2) < pickRadius Then
                                debondedTendonExist = True
                                Exit For
                            End If
                        Next
                        If debondedTendonExist = False Then
                            ScaledDebondedTendonPoints.Add(pt)
                            ScaledStraightTendonPoints.Remove(pt)
                        End If
                    End If
                Next
            End If

            If PickTendonTypeHarpedSelected Then
                ' Add Condition:
                'C1. Any straight/debonded point under harped tendon
                'C2. Any harped point under harped tendon
                'Error:
                'E1. 2 harped points go across straight or debonded tendons does not work

                For Each debondedTendonPoint In ScaledStraightTendonPoints
                    ' Any straight point, debonded point or harped key inside the window cancels
                    ' the whole harped pick. The window must therefore contain only free grid
                    ' points above the tendons to lift.
                    If PointInWindowSelection(debondedTendonPoint) Then
                        Exit Sub
                    End If
                Next

                For Each harpedTendonPoint In ScaledDebondedTendonPoints
                    If PointInWindowSelection(harpedTendonPoint) Then
                        Exit Sub
                    End If
                Next

                'Check if any upper harped point is within the window selection. 
                For Each keyValuePair In ScaledHarpedTendonsDictionary.Keys
                    ' On the lower end of harped tendon, it is in straight tendon and upper touch harped tendon, it cannot be picked again.
                    ' This code make sure the straight tendon does not touch any harped pt so it cannot be picked in the straight point picking.
                    If PointInWindowSelection(keyValuePair) Then
                        Exit Sub
                    End If
                Next


                ' Sorting both lists by Y makes the grid points harp from the top down. Each grid
                ' point lifts the topmost eligible straight tendon below it in its column.
                ScaledStraightTendonPoints = ScaledStraightTendonPoints.OrderBy(Function(p) p.Y).ToList
                ScaledTendonGridPoints = ScaledTendonGridPoints.OrderBy(Function(p) p.Y).ToList


                ' These two flags are declared once for the whole loop. A match recorded for one
                ' straight point stays True for the straight points checked after it in this call.
                Dim HarpedAboveDebondedExist As Boolean = False
                Dim HarpedAboveHarpedExist As Boolean = False
                For Each pt In ScaledTendonGridPoints
                    If PointInWindowSelection(pt) Then
                        For Each straightPoint In ScaledStraightTendonPoints  
                            For Each debondedTendonPoint In ScaledDebondedTendonPoints
                                If Math.Sqrt((debondedTendonPoint.X - straightPoint.X) ^ 2 + (debondedTendonPoint.Y - straightPoint.Y) ^ 2) < pickRadius Then
                                    HarpedAboveDebondedExist = True
                                    Exit For
                                End If
                            Next

                            For Each harpedTendonPoint In ScaledHarpedTendonsDictionary
                                If Math.Sqrt((harpedTendonPoint.Value.X - straightPoint.X) ^ 2 + (harpedTendonPoint.Value.Y - straightPoint.Y) ^ 2) < pickRadius Then
                                    HarpedAboveHarpedExist = True
                                    Exit For
                                End If
                            Next

                            If HarpedAboveDebondedExist = False Then
                                If HarpedAboveHarpedExist = False Then
                                    ' The straight point must be in the same column within 4
                                    ' pixels, with the grid point above it on screen. A debonded
                                    ' tendon between them in the exact same column refuses the
                                    ' pick.
                                    If Math.Abs(pt.X - straightPoint.X) < pickRadius Then
                                        If pt.Y < straightPoint.Y Then
                                            For Each debondedTendonPoint In ScaledDebondedTendonPoints
                                                If debondedTendonPoint.X = pt.X And debondedTendonPoint.Y < straightPoint.Y And debondedTendonPoint.Y > pt.Y Then
                                                    ZENLELIX.Core.UI.Validation.ShowValidationErrorMessageForDataGridCellOnFormLoadTendonWindow("Harped tendons are not allowed to go across debonded tendons !")
                                                    Exit Sub
                                                End If
                                            Next

                                            If Not ScaledHarpedTendonsDictionary.ContainsKey(pt) Then
                                                ScaledHarpedTendonsDictionary.Add(pt, straightPoint)
                                            End If

                                            ' Keys and values are sorted and de-duplicated
                                            ' separately, then paired by index, as in the
                                            ' single-click path.
                                            Dim _ScaledHarpedTendonKeys As List(Of Point) = ScaledHarpedTendonsDictionary.Keys.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                                            _ScaledHarpedTendonKeys = _ScaledHarpedTendonKeys.Distinct.ToList
                                            Dim _ScaledHarpedTendonValues As List(Of Point) = ScaledHarpedTendonsDictionary.Values.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList
                                            _ScaledHarpedTendonValues = _ScaledHarpedTendonValues.Distinct.ToList
                                            ScaledHarpedTendonsDictionary.Clear()
                                            HarpedTendonKeys.Clear()
                                            HarpedTendonValues.Clear()
                                            For i = 0 To _ScaledHarpedTendonKeys.Count - 1
                                                ScaledHarpedTendonsDictionary.Add(_ScaledHarpedTendonKeys.Item(i), _ScaledHarpedTendonValues.Item(i))
                                            Next

                                            ScaledStraightTendonPoints.Remove(straightPoint)

                                            ' GoTo finished2 leaves both inner loops after one
                                            ' harp, so each grid point in the window lifts at most
                                            ' one tendon before the next grid point is tried.
                                            GoTo finished2
                                        End If
                                    End If
                                End If
                            End If

                        Next
                    End If
finished2:
                Next
            End If

        End If


        ' Final de-duplication. Reassigning the ByRef parameters hands the new lists back to the
        ' caller's fields.
        ScaledDebondedTendonPoints = ScaledDebondedTendonPoints.Distinct.ToList
        ScaledStraightTendonPoints = ScaledStraightTendonPoints.Distinct.ToList

    End Sub

    ''' <summary>
    ''' Draws one span's tendons on a foreground canvas: filled black circles for straight, green
    ''' diamonds for debonded, filled blue squares at harped keys, and white squares with blue
    ''' borders where those tendons were lifted from. Markers are 8 pixels across and centred by the
    ''' 4-pixel offset. It then calls GetOriginalTendons, so each draw also rebuilds the
    ''' model-coordinate collections of all three spans.
    ''' </summary>
    Public Sub DrawForegroundNow(ByRef foregroundCanvas As Canvas, _
                                 ByVal ScaledStraightTendonPoints As List(Of Point), _
                                 ByVal ScaledDebondedTendonPoints As List(Of Point), _
                                 ByVal ScaledHarpedTendonsDictionary As Dictionary(Of Point, Point))
        If foregroundCanvas Is Nothing Then
            Exit Sub
        End If

        foregroundCanvas.Children.Clear()

        Dim shapeMargin As Integer = 4

        Dim myStraightTendonBrush As Brush = Brushes.Black
        Dim myDebondedTendonBrush As Brush = Brushes.Green
        Dim myHarpedTendonBrush As Brush = Brushes.Blue
        Dim HarpedTendonMarkerBackgroundBrush As Brush = Brushes.White

        Dim myEllipse As Ellipse

        ' SetLeft and SetTop take the top-left corner, so subtracting shapeMargin centres each
        ' marker on its point.
        For Each point In ScaledStraightTendonPoints
            myEllipse = New Ellipse
            myEllipse.Stroke = myStraightTendonBrush
            myEllipse.Width = 2 * shapeMargin
            myEllipse.Height = 2 * shapeMargin
            myEllipse.Fill = myStraightTendonBrush
            Canvas.SetLeft(myEllipse, point.X - shapeMargin)
            Canvas.SetTop(myEllipse, point.Y - shapeMargin)

            foregroundCanvas.Children.Add(myEllipse)
        Next

        Dim myPolygon As Polygon
        For Each point In ScaledDebondedTendonPoints
            myPolygon = New Polygon
            myPolygon.Stroke = myDebondedTendonBrush
            ' Diamond vertices are relative to the polygon's own origin and span 0 to 8 pixels, so
            ' the same 4-pixel offset centres the diamond.
            Dim point1 = New Point(2 * shapeMargin, shapeMargin)
            Dim point2 = New Point(shapeMargin, 0)
            Dim point3 = New Point(0, shapeMargin)
            Dim point4 = New Point(shapeMargin, 2 * shapeMargin)
            myPolygon.Points.Add(point1)
            myPolygon.Points.Add(point2)
            myPolygon.Points.Add(point3)
            myPolygon.Points.Add(point4)

            myPolygon.Fill = myDebondedTendonBrush
            Canvas.SetLeft(myPolygon, point.X - shapeMargin)
            Canvas.SetTop(myPolygon, point.Y - shapeMargin)

            foregroundCanvas.Children.Add(myPolygon)
        Next

        Dim myRectangle As Rectangle
        For Each keyValuePair In ScaledHarpedTendonsDictionary.Keys
            myRectangle = New Rectangle
            myRectangle.Stroke = myHarpedTendonBrush
            myRectangle.Width = 2 * shapeMargin
            myRectangle.Height = 2 * shapeMargin
            myRectangle.Fill = myHarpedTendonBrush
            Canvas.SetLeft(myRectangle, keyValuePair.X - shapeMargin)
            Canvas.SetTop(myRectangle, keyValuePair.Y - shapeMargin)

            foregroundCanvas.Children.Add(myRectangle)

            Dim myTextRectangle As New Rectangle
            myTextRectangle.Stroke = myHarpedTendonBrush
            myTextRectangle.Width = 2 * shapeMargin
            myTextRectangle.Height = 2 * shapeMargin
            myTextRectangle.Fill = HarpedTendonMarkerBackgroundBrush
            ' The white marker sits at the dictionary value, so each harped tendon shows as a pair
            ' of squares in one column.
            Canvas.SetLeft(myTextRectangle, ScaledHarpedTendonsDictionary(keyValuePair).X - shapeMargin)
            Canvas.SetTop(myTextRectangle, ScaledHarpedTendonsDictionary(keyValuePair).Y - shapeMargin)

            foregroundCanvas.Children.Add(myTextRectangle)
        Next

        ' Model data for all three spans is regenerated here, not only for the span just drawn.
        GetOriginalTendons()
    End Sub

   
    ''' <summary>
    ''' Frame section record that OK marks alive and that SaveSharedData writes the pick data into.
    ''' </summary>
    Public Property OneFrameSection As CSIMDIForm.SAP2000Form.SECTIONARRAY
        Set(ByVal value As CSIMDIForm.SAP2000Form.SECTIONARRAY)
            _OneFrameSection = value
        End Set
        Get
            Return _OneFrameSection
        End Get
    End Property

    ''' <summary>
    ''' Working pick-data record. It holds freshly packed arrays only after OK has run
    ''' SaveSharedData.
    ''' </summary>
    Public ReadOnly Property TendonPickData As CSIMDIForm.SAP2000Form.S_TendonPickData
        Get
            Return _TendonPickData
        End Get
    End Property


    ''' <summary>
    ''' Section outline in model coordinates, as passed in by the layout window.
    ''' </summary>
    Public ReadOnly Property CrossSectionPoints() As List(Of Point)
        Get
            Return SectionPoints
        End Get
    End Property


    ''' <summary>
    ''' Symmetry flags exposed to the view, with the values given to the constructor.
    ''' </summary>
    Public ReadOnly Property HarpingDataSymmetrical As Boolean
        Get
            Return _HarpingDataSymmetrical
        End Get
    End Property

    Public ReadOnly Property DebondingDataSymmetrical As Boolean
        Get
            Return _DebondingDataSymmetrical
        End Get
    End Property


    ''' <summary>
    ''' The four TendonType properties compare _TendonTypeName with fixed strings; any other text
    ''' makes all four False. Only TendonTypeStraight affects saving here: SaveSharedData then
    ''' copies the middle-span straight list to both ends.
    ''' </summary>
    Public ReadOnly Property TendonTypeStraight As Boolean
        Get
            If _TendonTypeName = "Straight" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property TendonTypeHarped As Boolean
        Get
            If _TendonTypeName = "Harped" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property TendonTypeDebonded As Boolean
        Get
            If _TendonTypeName = "Debonded" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property TendonTypeHarpedAndDebonded As Boolean
        Get
            If _TendonTypeName = "Harped And Debonded" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    'Whether stright tendons exist so user can pick harped and debonded tendons
    Public ReadOnly Property StraightTendonExist As Boolean
        Get
            Return _StraightTendonExist
        End Get
    End Property

    ''' <summary>
    ''' Changing an end flag notifies the view, re-runs GetLocation and redraws, so the active span
    ''' follows the choice at once. The opposite end flag is not cleared here, and GetLocation gives
    ''' the left end priority when both are True.
    ''' </summary>
    Public Property HarpTendonLeftEnd() As Boolean
        Set(ByVal value As Boolean)
            _HarpTendonLeftEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.HarpTendonLeftEnd))
            GetLocation()
            UpdateAllForegroundDrawings()
        End Set
        Get
            Return _HarpTendonLeftEnd
        End Get
    End Property

    Public Property HarpTendonRightEnd() As Boolean
        Set(ByVal value As Boolean)
            _HarpTendonRightEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.HarpTendonRightEnd))
            GetLocation()
            UpdateAllForegroundDrawings()
        End Set
        Get
            Return _HarpTendonRightEnd
        End Get
    End Property

    Public Property DebondTendonLeftEnd() As Boolean
        Set(ByVal value As Boolean)
            _DebondTendonLeftEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.DebondTendonLeftEnd))
            GetLocation()
            UpdateAllForegroundDrawings()
        End Set
        Get
            Return _DebondTendonLeftEnd
        End Get
    End Property

    Public Property DebondTendonRightEnd() As Boolean
        Set(ByVal value As Boolean)
            _DebondTendonRightEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.DebondTendonRightEnd))
            GetLocation()
            UpdateAllForegroundDrawings()
        End Set
        Get
            Return _DebondTendonRightEnd
        End Get
    End Property

    ''' <summary>
    ''' Returns a new command object each time it is read; executing the command calls
    ''' WindowActivated.
    ''' </summary>
    Public ReadOnly Property WindowActivatedCommand() As WindowActivatedCommandDelegate
        Get
            Return New WindowActivatedCommandDelegate(AddressOf WindowActivated)
        End Get
    End Property
    ''' <summary>
    ''' Command wrapping an Action that reports itself as always executable.
    ''' </summary>
    Public Class WindowActivatedCommandDelegate
        Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Derived from _PickTendonType. The PickTendonType setter raises change notifications for all
    ''' three so bound controls stay in step.
    ''' </summary>
    Public ReadOnly Property PickTendonTypeStraightSelected As Boolean
        Get
            Return _PickTendonType = ePickTendonType.StraightTendon
        End Get
    End Property
    Public ReadOnly Property PickTendonTypeHarpedSelected As Boolean
        Get
            Return _PickTendonType = ePickTendonType.HarpedTendon
        End Get
    End Property
    Public ReadOnly Property PickTendonTypeDebondedSelected As Boolean
        Get
            Return _PickTendonType = ePickTendonType.DebondedTendon
        End Get
    End Property

    'For information purpose
    Public ReadOnly Property NumberOfStraightTendon As String
        Get
            Return _NumberOfStraightTendon
        End Get
    End Property
    Public ReadOnly Property NumberOfHarpedTendon As String
        Get
            Return _NumberOfHarpedTendon
        End Get
    End Property
    Public ReadOnly Property NumberOfDebondedTendon As String
        Get
            Return _NumberOfDebondedTendon
        End Get
    End Property

    ''' <summary>
    ''' GetLocation writes the backing fields directly. These setters and their notifications run
    ''' only when the properties themselves are assigned.
    ''' </summary>
    Public Property IsMiddleSpan() As Boolean
        Set(ByVal value As Boolean)
            _IsMiddleSpan = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.IsMiddleSpan))
        End Set
        Get
            Return _IsMiddleSpan
        End Get
    End Property

    Public Property IsLeftEnd() As Boolean
        Set(ByVal value As Boolean)
            _IsLeftEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.IsLeftEnd))
        End Set
        Get
            Return _IsLeftEnd
        End Get
    End Property

    Public Property IsRightEnd() As Boolean
        Set(ByVal value As Boolean)
            _IsRightEnd = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.IsRightEnd))
        End Set
        Get
            Return _IsRightEnd
        End Get
    End Property


    ''' <summary>
    ''' Pick modes selected in the view. StraightTendon is the starting mode through
    ''' SavedPickTendonType.
    ''' </summary>
    Public Enum ePickTendonType As Integer
        StraightTendon = 1
        HarpedTendon = 2
        DebondedTendon = 3
    End Enum

    ''' <summary>
    ''' Changing the mode refreshes the three derived flags, switches to the span the mode implies,
    ''' and redraws.
    ''' </summary>
    Public Property PickTendonType() As ePickTendonType
        Set(ByVal value As ePickTendonType)
            _PickTendonType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, ePickTendonType)(Function(obj) obj.PickTendonType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.PickTendonTypeStraightSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.PickTendonTypeHarpedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.PickTendonTypeDebondedSelected))
            GetLocation()
            UpdateAllForegroundDrawings()
        End Set
        Get
            Return _PickTendonType
        End Get
    End Property


    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.kTendonPickData
        End Get
    End Property

    'For converting the array from 0-based to 1-based, which is used for all this module and send data to SAP2000 dll
    Private Function ConvertArrayToOneBased(ByVal zeroBasedArray() As Double) As Double()
        ' Shifts values up one slot and leaves slot 0 as 0.0: [5, 7] becomes [0, 5, 7], and an
        ' empty array becomes the single element [0]. Dim a(n) allocates n + 1 elements, which
        ' makes room for the extra slot.
        Dim oneBasedArray(zeroBasedArray.Length) As Double
        For i = 1 To zeroBasedArray.Length
            oneBasedArray(i) = zeroBasedArray(i - 1)
        Next

        Return oneBasedArray
    End Function

    ''' <summary>
    ''' Packs the model-coordinate data into _TendonPickData as one-based X and Y arrays for the
    ''' left end, middle span and right end, after applying the symmetry and straight-only rules. It
    ''' then writes the record into the frame section with saved tendons marked as existing, so the
    ''' next construction reloads it through GetSavedData.
    ''' </summary>
    Protected Sub SaveSharedData()
        'If ok is pressed in tendonLayoutView, get these four set of points and set those two booleans
        If DebondingDataSymmetrical = True Then
            ' Symmetric debonding replaces the right end's debonded and straight lists with copies
            ' of the left's.
            DebondedTendonPointsRight = DebondedTendonPointsLeft.ToList
            StraightTendonPointsRight = StraightTendonPointsLeft.ToList
        End If

        If HarpingDataSymmetrical = True Then
            ' Assigns the same dictionary object, so afterwards both fields refer to one
            ' dictionary instead of two copies.
            HarpedTendonsDictionaryRight = HarpedTendonsDictionaryLeft
            StraightTendonPointsRight = StraightTendonPointsLeft.ToList
        End If

        ' A straight-only tendon type makes both ends equal to the middle span. This runs after
        ' the symmetry copies, so it overrides their straight lists.
        If TendonTypeStraight = True Then
            StraightTendonPointsRight = StraightTendonPoints.ToList
            StraightTendonPointsLeft = StraightTendonPoints.ToList
        End If

        Dim listStraightTendonLeftX As New List(Of Double)
        Dim listStraightTendonLeftY As New List(Of Double)
        For Each point In StraightTendonPointsLeft
            listStraightTendonLeftX.Add(point.X)
            listStraightTendonLeftY.Add(point.Y)
        Next
        _TendonPickData.StraightTendonLeftX = ConvertArrayToOneBased(listStraightTendonLeftX.ToArray)
        _TendonPickData.StraightTendonLeftY = ConvertArrayToOneBased(listStraightTendonLeftY.ToArray)

        Dim listDebondedTendonLeftX As New List(Of Double)
        Dim listDebondedTendonLeftY As New List(Of Double)
        For Each point In DebondedTendonPointsLeft
            listDebondedTendonLeftX.Add(point.X)
            listDebondedTendonLeftY.Add(point.Y)
        Next
        _TendonPickData.DebondedTendonLeftX = ConvertArrayToOneBased(listDebondedTendonLeftX.ToArray)
        _TendonPickData.DebondedTendonLeftY = ConvertArrayToOneBased(listDebondedTendonLeftY.ToArray)

        Dim listHarpedTendonLeftX As New List(Of Double)
        Dim listHarpedTendonLeftY As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonLeftX As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonLeftY As New List(Of Double)
        ' Harped entries are written as four parallel arrays (key X, key Y, value X, value Y) in
        ' the dictionary's enumeration order, so index i in each array describes the same harped
        ' tendon.
        For Each keyValuePair In HarpedTendonsDictionaryLeft.Keys
            listHarpedTendonLeftX.Add(keyValuePair.X)
            listHarpedTendonLeftY.Add(keyValuePair.Y)
            listHarpedCorrespondingStraightTendonLeftX.Add(HarpedTendonsDictionaryLeft.Item(keyValuePair).X)
            listHarpedCorrespondingStraightTendonLeftY.Add(HarpedTendonsDictionaryLeft.Item(keyValuePair).Y)
        Next
        _TendonPickData.HarpedTendonLeftX = ConvertArrayToOneBased(listHarpedTendonLeftX.ToArray)
        _TendonPickData.HarpedTendonLeftY = ConvertArrayToOneBased(listHarpedTendonLeftY.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonLeftX = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonLeftX.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonLeftY = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonLeftY.ToArray)

        'For the middle span
        Dim listStraightTendonMiddleX As New List(Of Double)
        Dim listStraightTendonMiddleY As New List(Of Double)
        For Each point In StraightTendonPoints
            listStraightTendonMiddleX.Add(point.X)
            listStraightTendonMiddleY.Add(point.Y)
        Next
        _TendonPickData.StraightTendonMiddleX = ConvertArrayToOneBased(listStraightTendonMiddleX.ToArray)
        _TendonPickData.StraightTendonMiddleY = ConvertArrayToOneBased(listStraightTendonMiddleY.ToArray)

        Dim listDebondedTendonMiddleX As New List(Of Double)
        Dim listDebondedTendonMiddleY As New List(Of Double)
        For Each point In DebondedTendonPoints
            listDebondedTendonMiddleX.Add(point.X)
            listDebondedTendonMiddleY.Add(point.Y)
        Next
        _TendonPickData.DebondedTendonMiddleX = ConvertArrayToOneBased(listDebondedTendonMiddleX.ToArray)
        _TendonPickData.DebondedTendonMiddleY = ConvertArrayToOneBased(listDebondedTendonMiddleY.ToArray)

        Dim listHarpedTendonMiddleX As New List(Of Double)
        Dim listHarpedTendonMiddleY As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonMiddleX As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonMiddleY As New List(Of Double)
        For Each keyValuePair In HarpedTendonsDictionary.Keys
            listHarpedTendonMiddleX.Add(keyValuePair.X)
            listHarpedTendonMiddleY.Add(keyValuePair.Y)
            listHarpedCorrespondingStraightTendonMiddleX.Add(HarpedTendonsDictionary.Item(keyValuePair).X)
            listHarpedCorrespondingStraightTendonMiddleY.Add(HarpedTendonsDictionary.Item(keyValuePair).Y)
        Next
        _TendonPickData.HarpedTendonMiddleX = ConvertArrayToOneBased(listHarpedTendonMiddleX.ToArray)
        _TendonPickData.HarpedTendonMiddleY = ConvertArrayToOneBased(listHarpedTendonMiddleY.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonMiddleX = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonMiddleX.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonMiddleY = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonMiddleY.ToArray)


        'For the right End
        Dim listStraightTendonRightX As New List(Of Double)
        Dim listStraightTendonRightY As New List(Of Double)
        For Each point In StraightTendonPointsRight
            listStraightTendonRightX.Add(point.X)
            listStraightTendonRightY.Add(point.Y)
        Next
        _TendonPickData.StraightTendonRightX = ConvertArrayToOneBased(listStraightTendonRightX.ToArray)
        _TendonPickData.StraightTendonRightY = ConvertArrayToOneBased(listStraightTendonRightY.ToArray)

        Dim listDebondedTendonRightX As New List(Of Double)
        Dim listDebondedTendonRightY As New List(Of Double)
        For Each point In DebondedTendonPointsRight
            listDebondedTendonRightX.Add(point.X)
            listDebondedTendonRightY.Add(point.Y)
        Next
        _TendonPickData.DebondedTendonRightX = ConvertArrayToOneBased(listDebondedTendonRightX.ToArray)
        _TendonPickData.DebondedTendonRightY = ConvertArrayToOneBased(listDebondedTendonRightY.ToArray)

        Dim listHarpedTendonRightX As New List(Of Double)
        Dim listHarpedTendonRightY As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonRightX As New List(Of Double)
        Dim listHarpedCorrespondingStraightTendonRightY As New List(Of Double)
        For Each point In HarpedTendonsDictionaryRight.Keys
            listHarpedTendonRightX.Add(point.X)
            listHarpedTendonRightY.Add(point.Y)
            listHarpedCorrespondingStraightTendonRightX.Add(HarpedTendonsDictionaryRight.Item(point).X)
            listHarpedCorrespondingStraightTendonRightY.Add(HarpedTendonsDictionaryRight.Item(point).Y)
        Next
        _TendonPickData.HarpedTendonRightX = ConvertArrayToOneBased(listHarpedTendonRightX.ToArray)
        _TendonPickData.HarpedTendonRightY = ConvertArrayToOneBased(listHarpedTendonRightY.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonRightX = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonRightX.ToArray)
        _TendonPickData.HarpedCorrespondingStraightTendonRightY = ConvertArrayToOneBased(listHarpedCorrespondingStraightTendonRightY.ToArray)


        'Assing _TendonPickData,which is TendonPickData view only to the real TendonPickData struct, and keep a copy on TendonPickDataViewModel
        _TendonPickData.m_SavedTendonsExist = True
        ' The flag was set just above, so the record written here reports saved tendons. That
        ' drives the constructor's load path and the rescale in UpdateAllForegroundDrawings.
        _OneFrameSection.m_TendonLayoutData(1).m_PickData = _TendonPickData
    End Sub

    ''' <summary>
    ''' Unpacks the one-based arrays into the model-coordinate collections and skips slot 0. A
    ''' one-element array, the packed form of an empty list, yields nothing because the loop 1 To 0
    ''' does not run. Harped arrays are read in parallel, so key arrays and value arrays must have
    ''' equal length.
    ''' </summary>
    Protected Sub GetSavedData()
        If _TendonPickData.StraightTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonLeftX.Count - 1
                StraightTendonPointsLeft.Add(New Point(_TendonPickData.StraightTendonLeftX(i), _TendonPickData.StraightTendonLeftY(i)))
            Next
        End If
        If _TendonPickData.DebondedTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.DebondedTendonLeftX.Count - 1
                DebondedTendonPointsLeft.Add(New Point(_TendonPickData.DebondedTendonLeftX(i), _TendonPickData.DebondedTendonLeftY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonLeftX.Count - 1
                HarpedTendonsDictionaryLeft.Add(New Point(_TendonPickData.HarpedTendonLeftX(i), _TendonPickData.HarpedTendonLeftY(i)), _
                                                   New Point(_TendonPickData.HarpedCorrespondingStraightTendonLeftX(i), _TendonPickData.HarpedCorrespondingStraightTendonLeftY(i)))
            Next
        End If

        If _TendonPickData.StraightTendonRightX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonRightX.Count - 1
                StraightTendonPointsRight.Add(New Point(_TendonPickData.StraightTendonRightX(i), _TendonPickData.StraightTendonRightY(i)))
            Next
        End If
        ' This guard is Count > 1 where the others use Count > 0. Because slot 0 is skipped in
        ' both cases, both forms load the same points.
        If _TendonPickData.DebondedTendonRightX.Count > 1 Then
            For i = 1 To _TendonPickData.DebondedTendonRightX.Count - 1
                DebondedTendonPointsRight.Add(New Point(_TendonPickData.DebondedTendonRightX(i), _TendonPickData.DebondedTendonRightY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonRightX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonRightX.Count - 1
                HarpedTendonsDictionaryRight.Add(New Point(_TendonPickData.HarpedTendonRightX(i), _TendonPickData.HarpedTendonRightY(i)), _
                                                   New Point(_TendonPickData.HarpedCorrespondingStraightTendonRightX(i), _TendonPickData.HarpedCorrespondingStraightTendonRightY(i)))
            Next
        End If

        'For the middle span
        If _TendonPickData.StraightTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonMiddleX.Count - 1
                StraightTendonPoints.Add(New Point(_TendonPickData.StraightTendonMiddleX(i), _TendonPickData.StraightTendonMiddleY(i)))
            Next
        End If
        If _TendonPickData.DebondedTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.DebondedTendonMiddleX.Count - 1
                DebondedTendonPoints.Add(New Point(_TendonPickData.DebondedTendonMiddleX(i), _TendonPickData.DebondedTendonMiddleY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonMiddleX.Count - 1
                HarpedTendonsDictionary.Add(New Point(_TendonPickData.HarpedTendonMiddleX(i), _TendonPickData.HarpedTendonMiddleY(i)), _
                                                   New Point(_TendonPickData.HarpedCorrespondingStraightTendonMiddleX(i), _TendonPickData.HarpedCorrespondingStraightTendonMiddleY(i)))
            Next
        End If
    End Sub


    'Update _NumberOfStraightTendon, _NumberOfHarpedTendon, _NumberOfDebondedTendon based on which member's tendon is updated
    Private Sub SetNumberOfTendons()
        ' Builds the three count captions for the span selected by the location flags; the right
        ' end is the fallback when neither the middle flag nor the left flag is set.
        ' StraightTendonExist always reflects the middle-span list, whichever span is shown. The
        ' captions are assembled here without GetTranslation.
        Dim str As New System.Text.StringBuilder
        If IsMiddleSpan = True Then
            str.Append(ScaledStraightTendonPoints.Count.ToString)
        Else
            If IsLeftEnd = True Then
                str.Append(ScaledStraightTendonPointsLeft.Count.ToString)
            Else
                str.Append(ScaledStraightTendonPointsRight.Count.ToString)
            End If
        End If

        ' Space(3) puts three spaces between the count and the caption, giving for example "4
        ' Straight Tendons".
        str.Append(Space(3))
        str.Append("Straight Tendons")
        _NumberOfStraightTendon = str.ToString

        Dim str2 As New System.Text.StringBuilder
        If IsMiddleSpan = True Then
            str2.Append(ScaledHarpedTendonsDictionary.Count.ToString)
        Else
            If IsLeftEnd = True Then
                str2.Append(ScaledHarpedTendonsDictionaryLeft.Count.ToString)
            Else
                str2.Append(ScaledHarpedTendonsDictionaryRight.Count.ToString)
            End If
        End If
        str2.Append(Space(3))
        str2.Append("Harped Tendons")
        _NumberOfHarpedTendon = str2.ToString

        Dim str3 As New System.Text.StringBuilder
        If IsMiddleSpan = True Then
            str3.Append(ScaledDebondedTendonPoints.Count.ToString)
        Else
            If IsLeftEnd = True Then
                str3.Append(ScaledDebondedTendonPointsLeft.Count.ToString)
            Else
                str3.Append(ScaledDebondedTendonPointsRight.Count.ToString)
            End If
        End If
        str3.Append(Space(3))
        str3.Append("Debonded Tendons")
        _NumberOfDebondedTendon = str3.ToString

        ' Enables harped and debonded picking only once the middle span has at least one straight
        ' tendon.
        _StraightTendonExist = ScaledStraightTendonPoints.Count <> 0
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, Boolean)(Function(obj) obj.StraightTendonExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, String)(Function(obj) obj.NumberOfStraightTendon))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, String)(Function(obj) obj.NumberOfHarpedTendon))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonPickDataViewModel, String)(Function(obj) obj.NumberOfDebondedTendon))
    End Sub


    ''' <summary>
    ''' First-activation setup: find the canvases, draw the background, draw the tendons, then
    ''' attach the mouse handlers. The background must be drawn first, because it sets the scale
    ''' fields GetOriginalPoint reads and the grid points that picks snap to. windowInitialized
    ''' stops later activations from repeating this and attaching the handlers twice.
    ''' </summary>
    Private Sub WindowActivated()
        If windowInitialized = False Then

            If myBackgroundCanvas Is Nothing Then
                ' Each canvas is looked up once by its name; a field that is already set is kept.
                EnumVisualForCanvas(_View, "MyBackgroundCanvas", myBackgroundCanvas)
            End If
            DrawBackgroundNow(myBackgroundCanvas)

            If myForegroundCanvas Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvas", myForegroundCanvas)
            End If
            If myForegroundCanvasLeftEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvasLeftEnd", myForegroundCanvasLeftEnd)
            End If
            If myForegroundCanvasRightEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvasRightEnd", myForegroundCanvasRightEnd)
            End If
            If windowSelectionForegroundCanvas Is Nothing Then
                EnumVisualForCanvas(_View, "MyWindowSelectionForegroundCanvas", windowSelectionForegroundCanvas)
            End If


            UpdateAllForegroundDrawings()


            'Using foreground for picking point
            If myForegroundCanvas IsNot Nothing Then
                ' All foreground canvases route to the same three handlers. Which collections
                ' change is decided by the location flags, not by the canvas that raised the
                ' event.
                AddHandler myForegroundCanvas.MouseDown, AddressOf ForegroundMouseDown
                AddHandler myForegroundCanvas.MouseMove, AddressOf ForegroundMouseMove
                AddHandler myForegroundCanvas.MouseUp, AddressOf ForegroundMouseUp
            End If

            If myForegroundCanvasLeftEnd IsNot Nothing Then
                AddHandler myForegroundCanvasLeftEnd.MouseDown, AddressOf ForegroundMouseDown
                AddHandler myForegroundCanvasLeftEnd.MouseMove, AddressOf ForegroundMouseMove
                AddHandler myForegroundCanvasLeftEnd.MouseUp, AddressOf ForegroundMouseUp
            End If

            If myForegroundCanvasRightEnd IsNot Nothing Then
                AddHandler myForegroundCanvasRightEnd.MouseDown, AddressOf ForegroundMouseDown
                AddHandler myForegroundCanvasRightEnd.MouseMove, AddressOf ForegroundMouseMove
                AddHandler myForegroundCanvasRightEnd.MouseUp, AddressOf ForegroundMouseUp
            End If

            If windowSelectionForegroundCanvas IsNot Nothing Then
                ' The selection canvas shares the same handlers, and positions are still measured
                ' against the active span's canvas.
                AddHandler windowSelectionForegroundCanvas.MouseDown, AddressOf ForegroundMouseDown
                AddHandler windowSelectionForegroundCanvas.MouseMove, AddressOf ForegroundMouseMove
                AddHandler windowSelectionForegroundCanvas.MouseUp, AddressOf ForegroundMouseUp
            End If


            ' Set only after the handlers are attached, so a second activation cannot add them
            ' again.
            windowInitialized = True
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the background canvas at a canvas point. Returns the hit element if it is an
    ''' Ellipse, such as a grid marker, and Nothing if the element is of another type.
    ''' </summary>
    Public Function GetVisual(ByVal point As Point) As Ellipse
        ' We retrieve the indicated visual and zero or more of its ancestors
        Dim hit As HitTestResult = VisualTreeHelper.HitTest(myBackgroundCanvas, point)

        Return TryCast(hit.VisualHit, Ellipse)

    End Function

    ''' <summary>
    ''' Removes the given element from the background canvas's children.
    ''' </summary>
    Public Sub DeleteVisual(ByVal visual As Ellipse)

        myBackgroundCanvas.Children.Remove(visual)

    End Sub


    ''' <summary>
    ''' Convert point list in model coordinate to point list with canvas coordinate
    ''' </summary>
    ''' <param name="pointList"></param>
    ''' <param name="canvas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function ScalePointListOnCanvas(ByVal pointList As List(Of Point), ByVal canvas As Canvas) As List(Of Point)
        ' Returns the inputs unchanged when either is Nothing. The local scale variables below
        ' shadow the fields, so this repeats DrawBackgroundNow's mapping without changing what
        ' GetOriginalPoint reads. Points land where the background draws them only if this canvas
        ' has the same ActualWidth and ActualHeight as the background.
        If (pointList Is Nothing) Or (canvas Is Nothing) Then
            Return pointList
        End If

        Dim ScaledPointList As New List(Of Point)

        Dim tempHratio As Double
        Dim tempVratio As Double

        Dim tempScaledX As Double
        Dim tempScaledY As Double

        Dim SectionXmax As Double
        Dim SectionYmax As Double
        Dim SectionXmin As Double
        Dim SectionYmin As Double

        Dim borderMarginCanvas As Integer = 10

        Dim drawScalefactor As Double
        Dim drawLeft As Double
        Dim drawTop As Double
        Dim drawWidth As Double
        Dim drawHeight As Double

        SectionXmax = SectionPoints.Max(Function(p) p.X)
        SectionXmin = SectionPoints.Min(Function(p) p.X)
        SectionYmax = SectionPoints.Max(Function(p) p.Y)
        SectionYmin = SectionPoints.Min(Function(p) p.Y)

        'Scaling the canvas
        Dim canvasScaleX As Double = (SectionXmax - SectionXmin) / (canvas.ActualWidth - 2 * borderMarginCanvas)
        Dim canvasScaleY As Double = (SectionYmax - SectionYmin) / (canvas.ActualHeight - 2 * borderMarginCanvas)

        drawScalefactor = canvasScaleX
        If (canvasScaleY > drawScalefactor) Then
            drawScalefactor = canvasScaleY
        End If

        If (drawScalefactor = 0) Then
            drawScalefactor = 1
        End If

        Dim Xmid As Double = 0.5 * (SectionXmax + SectionXmin)
        drawLeft = Xmid - 0.5 * canvas.ActualWidth * drawScalefactor
        Dim Ymin As Double = 0.5 * (SectionYmax + SectionYmin)
        drawTop = Ymin + 0.5 * canvas.ActualHeight * drawScalefactor
        drawWidth = canvas.ActualWidth * drawScalefactor
        drawHeight = canvas.ActualHeight * drawScalefactor

        For i = 0 To pointList.Count - 1
            tempHratio = (pointList.Item(i).X - drawLeft) / drawWidth
            tempVratio = (drawTop - pointList.Item(i).Y) / drawHeight
            tempScaledX = tempHratio * canvas.ActualWidth
            tempScaledY = tempVratio * canvas.ActualHeight

            ScaledPointList.Add(New Point(tempScaledX, tempScaledY))

        Next

        Return ScaledPointList

    End Function

    ''' <summary>
    ''' Inverse of the canvas mapping, using the fields set by DrawBackgroundNow. With drawLeft =
    ''' Xmid − 1040, drawWidth = 2080 and a 520-pixel canvas, X = 10 gives 10/520 × 2080 + drawLeft
    ''' = Xmid − 1000. Y is flipped back by subtracting from drawTop.
    ''' </summary>
    Private Function GetOriginalPoint(ByVal scaledPoint As Point, ByVal canvas As Canvas) As Point
        Dim originalPoint As New Point

        originalPoint.X = scaledPoint.X / canvas.ActualWidth * drawWidth + drawLeft
        originalPoint.Y = drawTop - scaledPoint.Y / canvas.ActualHeight * drawHeight

        Return originalPoint
    End Function

    'Get passed in real tendons from foreground ScaledPoints' and place in real tendons position
    Private Sub GetOriginalTendons()
        ' Every model collection is cleared and refilled, so the model data equals the canvas data
        ' converted with the background canvas's size, whichever foreground canvas the points were
        ' picked on.
        StraightTendonPoints.Clear()
        HarpedTendonPoints.Clear()
        DebondedTendonPoints.Clear()
        HarpedTendonsDictionary.Clear()

        StraightTendonPointsLeft.Clear()
        HarpedTendonPointsLeft.Clear()
        DebondedTendonPointsLeft.Clear()
        HarpedTendonsDictionaryLeft.Clear()

        StraightTendonPointsRight.Clear()
        HarpedTendonPointsRight.Clear()
        DebondedTendonPointsRight.Clear()
        HarpedTendonsDictionaryRight.Clear()

        'For StraightTendonsPoints
        For Each point In ScaledStraightTendonPoints
            StraightTendonPoints.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next

        For Each point In ScaledStraightTendonPointsLeft
            StraightTendonPointsLeft.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next

        For Each point In ScaledStraightTendonPointsRight
            StraightTendonPointsRight.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next


        'For DebondedTendonsPoints
        For Each point In ScaledDebondedTendonPoints
            DebondedTendonPoints.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next

        For Each point In ScaledDebondedTendonPointsLeft
            DebondedTendonPointsLeft.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next

        For Each point In ScaledDebondedTendonPointsRight
            DebondedTendonPointsRight.Add(GetOriginalPoint(point, myBackgroundCanvas))
        Next

        'For HarpedTendonsDictionary
        For Each point In ScaledHarpedTendonsDictionary.Keys
            ' Key and value are converted separately and added as one pair, so each harped
            ' association survives the conversion.
            HarpedTendonsDictionary.Add(GetOriginalPoint(point, myBackgroundCanvas), GetOriginalPoint(ScaledHarpedTendonsDictionary(point), myBackgroundCanvas))
        Next

        For Each point In ScaledHarpedTendonsDictionaryLeft.Keys
            HarpedTendonsDictionaryLeft.Add(GetOriginalPoint(point, myBackgroundCanvas), GetOriginalPoint(ScaledHarpedTendonsDictionaryLeft(point), myBackgroundCanvas))
        Next

        For Each point In ScaledHarpedTendonsDictionaryRight.Keys
            HarpedTendonsDictionaryRight.Add(GetOriginalPoint(point, myBackgroundCanvas), GetOriginalPoint(ScaledHarpedTendonsDictionaryRight(point), myBackgroundCanvas))
        Next

    End Sub

    ''' <summary>
    ''' Converts all model-coordinate data to the given canvas, replacing the Scaled lists and
    ''' refilling the Scaled dictionaries. Keys and values are scaled as separate lists and rejoined
    ''' by index. This works because a Dictionary's Keys and Values enumerate in matching order.
    ''' </summary>
    Private Sub ScaleTendonsOnForeground(ByVal foregroundCanvas As Canvas)
        ScaledHarpedTendonsDictionary.Clear()
        ScaledHarpedTendonsDictionaryLeft.Clear()
        ScaledHarpedTendonsDictionaryRight.Clear()


        'For straightTendonPoints
        ScaledStraightTendonPoints = ScalePointListOnCanvas(StraightTendonPoints, foregroundCanvas)
        ScaledDebondedTendonPoints = ScalePointListOnCanvas(DebondedTendonPoints, foregroundCanvas)

        Dim ScaledKeyList As List(Of Point) = HarpedTendonsDictionary.Keys.ToList
        ScaledKeyList = ScalePointListOnCanvas(ScaledKeyList, foregroundCanvas)

        Dim ScaledValueList As List(Of Point) = HarpedTendonsDictionary.Values.ToList
        ScaledValueList = ScalePointListOnCanvas(ScaledValueList, foregroundCanvas)

        For i = 0 To ScaledKeyList.Count - 1
            ScaledHarpedTendonsDictionary.Add(ScaledKeyList.Item(i), ScaledValueList.Item(i))
        Next

        'For straightTendonPointsLeft
        ScaledStraightTendonPointsLeft = ScalePointListOnCanvas(StraightTendonPointsLeft, foregroundCanvas)
        ScaledDebondedTendonPointsLeft = ScalePointListOnCanvas(DebondedTendonPointsLeft, foregroundCanvas)

        Dim ScaledKeyListLeft As List(Of Point) = HarpedTendonsDictionaryLeft.Keys.ToList
        ScaledKeyListLeft = ScalePointListOnCanvas(ScaledKeyListLeft, foregroundCanvas)

        Dim ScaledValueListLeft As List(Of Point) = HarpedTendonsDictionaryLeft.Values.ToList
        ScaledValueListLeft = ScalePointListOnCanvas(ScaledValueListLeft, foregroundCanvas)

        For i = 0 To ScaledKeyListLeft.Count - 1
            ScaledHarpedTendonsDictionaryLeft.Add(ScaledKeyListLeft.Item(i), ScaledValueListLeft.Item(i))
        Next

        'For straightTendonPointsRight
        ScaledStraightTendonPointsRight = ScalePointListOnCanvas(StraightTendonPointsRight, foregroundCanvas)
        ScaledDebondedTendonPointsRight = ScalePointListOnCanvas(DebondedTendonPointsRight, foregroundCanvas)

        Dim ScaledKeyListRight As List(Of Point) = HarpedTendonsDictionaryRight.Keys.ToList
        ScaledKeyListRight = ScalePointListOnCanvas(ScaledKeyListRight, foregroundCanvas)

        Dim ScaledValueListRight As List(Of Point) = HarpedTendonsDictionaryRight.Values.ToList
        ScaledValueListRight = ScalePointListOnCanvas(ScaledValueListRight, foregroundCanvas)

        For i = 0 To ScaledKeyListRight.Count - 1
            ScaledHarpedTendonsDictionaryRight.Add(ScaledKeyListRight.Item(i), ScaledValueListRight.Item(i))
        Next

    End Sub

    ''' <summary>
    ''' True when the middle-span canvas list has any straight tendon. UpdateAllForegroundDrawings
    ''' uses it to decide whether saved data still has to be brought onto the canvas.
    ''' </summary>
    Private Function ScaledTendonsExist() As Boolean
        If ScaledStraightTendonPoints.Count <> 0 Then
            ScaledTendonsExist = True
        Else
            ScaledTendonsExist = False
        End If
    End Function

    ''' <summary>
    ''' Redraws the active span and refreshes the counts. End spans rebuild their straight list from
    ''' the middle span, minus their own debonded points and harped values, before drawing.
    ''' </summary>
    Private Sub UpdateAllForegroundDrawings()
        ' Runs when saved tendons exist but the middle canvas list is empty. Saved model data is
        ' then scaled with the middle foreground canvas for all three spans. Once the window is
        ' initialized, the model straight lists are cleared first, so only debonded and harped
        ' data is rescaled.
        If _OneFrameSection.m_TendonLayoutData(1).m_PickData.m_SavedTendonsExist = True And Not ScaledTendonsExist() Then
            If windowInitialized Then
                StraightTendonPoints.Clear()
                StraightTendonPointsLeft.Clear()
                StraightTendonPointsRight.Clear()
            End If
            ScaleTendonsOnForeground(myForegroundCanvas)
        End If

        If _IsMiddleSpan = True Then
            DrawForegroundNow(myForegroundCanvas, ScaledStraightTendonPoints, _
                           ScaledDebondedTendonPoints, _
                           ScaledHarpedTendonsDictionary)
        End If

        If _IsLeftEnd = True Then
            If ScaledDebondedTendonPointsLeft.Count = 0 And ScaledHarpedTendonsDictionaryLeft.Count = 0 Then
                ' Example: middle straight A, B, C with left debonded B and a left harped value C
                ' leaves left straight A.
                ScaledStraightTendonPointsLeft = ScaledStraightTendonPoints.ToList
            Else
                ScaledStraightTendonPointsLeft = ScaledStraightTendonPoints.ToList
                For Each pt In ScaledDebondedTendonPointsLeft
                    If ScaledStraightTendonPointsLeft.Contains(pt) Then
                        ScaledStraightTendonPointsLeft.Remove(pt)
                    End If
                Next

                For Each keyValuePair In ScaledHarpedTendonsDictionaryLeft
                    If ScaledStraightTendonPointsLeft.Contains(keyValuePair.Value) Then
                        ScaledStraightTendonPointsLeft.Remove(keyValuePair.Value)
                    End If
                Next
            End If

            DrawForegroundNow(myForegroundCanvasLeftEnd, ScaledStraightTendonPointsLeft, _
                              ScaledDebondedTendonPointsLeft, _
                              ScaledHarpedTendonsDictionaryLeft)
        End If

        If _IsRightEnd = True Then
            If ScaledDebondedTendonPointsRight.Count = 0 And ScaledHarpedTendonsDictionaryRight.Count = 0 Then
                ScaledStraightTendonPointsRight = ScaledStraightTendonPoints.ToList
            Else
                ScaledStraightTendonPointsRight = ScaledStraightTendonPoints.ToList
                For Each pt In ScaledDebondedTendonPointsRight
                    If ScaledStraightTendonPointsRight.Contains(pt) Then
                        ScaledStraightTendonPointsRight.Remove(pt)
                    End If
                Next

                For Each keyValuePair In ScaledHarpedTendonsDictionaryRight
                    If ScaledStraightTendonPointsRight.Contains(keyValuePair.Value) Then
                        ScaledStraightTendonPointsRight.Remove(keyValuePair.Value)
                    End If
                Next
            End If

            DrawForegroundNow(myForegroundCanvasRightEnd, ScaledStraightTendonPointsRight, _
                              ScaledDebondedTendonPointsRight, _
                              ScaledHarpedTendonsDictionaryRight)
        End If

        SetNumberOfTendons() 'Update the number of tendons for middle span, on the left, and on the right.
    End Sub

    ''' <summary>
    ''' Empties every canvas-coordinate collection. OK calls this after saving, when the model
    ''' collections already hold the data.
    ''' </summary>
    Private Sub ClearAllScaledTendons()
        ScaledSectionPoints.Clear()
        ScaledTendonGridPoints.Clear()

        ScaledStraightTendonPoints.Clear()
        ScaledStraightTendonPointsLeft.Clear()
        ScaledStraightTendonPointsRight.Clear()

        ScaledHarpedTendonPoints.Clear()
        ScaledHarpedTendonPointsLeft.Clear()
        ScaledHarpedTendonPointsRight.Clear()

        ScaledDebondedTendonPoints.Clear()
        ScaledDebondedTendonPointsLeft.Clear()
        ScaledDebondedTendonPointsRight.Clear()

        ScaledHarpedTendonsDictionary.Clear()
        ScaledHarpedTendonsDictionaryLeft.Clear()
        ScaledHarpedTendonsDictionaryRight.Clear()

    End Sub

    ''' <summary>
    ''' Chooses the active span from the mode and end flags, checked in this order: straight always
    ''' means the middle span; harped or debonded uses the left end if its left flag is True,
    ''' otherwise the right end if its right flag is True. With neither end flag set no span is
    ''' active, nothing is drawn, and ForegroundMouseUp sends picks to the right-end branch.
    ''' </summary>
    Private Sub GetLocation()
        _IsMiddleSpan = False
        _IsLeftEnd = False
        _IsRightEnd = False

        If PickTendonTypeStraightSelected = True Then
            _IsMiddleSpan = True
            Exit Sub
        End If


        If PickTendonTypeHarpedSelected = True And HarpTendonLeftEnd = True Then
            _IsLeftEnd = True
            Exit Sub
        End If

        If PickTendonTypeHarpedSelected = True And HarpTendonRightEnd = True Then
            _IsRightEnd = True
            Exit Sub
        End If

        If PickTendonTypeDebondedSelected = True And DebondTendonLeftEnd = True Then
            _IsLeftEnd = True
            Exit Sub
        End If

        If PickTendonTypeDebondedSelected = True And DebondTendonRightEnd = True Then
            _IsRightEnd = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Accepts the dialog. It stops if view validation fails; otherwise it saves to the frame
    ''' section, clears the canvas data, marks the section alive, clears the cancelled flag and
    ''' closes the view.
    ''' </summary>
    Protected Overrides Sub OK()
        If _View IsNot Nothing AndAlso Not MyBase.ValidateView(_View) Then
            Exit Sub
        End If

        ' Saving must come before ClearAllScaledTendons; SaveSharedData reads the model
        ' collections, which the clear does not touch.
        SaveSharedData()

        ClearAllScaledTendons()

        _OneFrameSection.alive = True
        ViewCancelled = False

        If _View IsNot Nothing Then
            _View.Close()
        End If

    End Sub


End Class
End Namespace
