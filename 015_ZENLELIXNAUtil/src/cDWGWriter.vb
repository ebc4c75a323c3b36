' Drives AutoCAD through late-bound COM to turn 2D drawing objects into a saved drawing file.
' CreateAcadObject starts AutoCAD or attaches to a running copy. Initialize opens a document,
' creates the layers and loads the line types. The Write methods then add entities to model space,
' and FinalizeWrite saves the drawing under the constructor's file name. Coordinates and sizes are
' multiplied by the inherited ScaleFactor and given Z = 0, and most entities get colour index 256
' and a layer taken from their draw properties. Most Write methods catch and drop COM errors, so a
' failed entity is skipped and the rest of the drawing carries on.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

''' <summary>
''' Calls must come in this order: constructor, Initialize, any number of Write calls, then
''' FinalizeWrite; the Write methods need acadDoc and moSpace, and only Initialize sets them.
''' </summary>
<ZENLELIX.ZenvoTia.cClassID("835b13cb-0da5-4557-98cd-0e10ec24d7b1")> Public Class cDWGWriter

    Inherits Gr2D.cGraphicFileWriter

    ''' <summary>
    ''' Late-bound AutoCAD application object; once it is set, CreateAcadObject returns True at once
    ''' without looking for another instance.
    ''' </summary>
    Private acadApp As Object
    ''' <summary>
    ''' Drawing that receives every entity and is saved by FinalizeWrite; it is a new document when
    ''' attached to a running AutoCAD, otherwise the started instance's active one.
    ''' </summary>
    Private acadDoc As Object
    ''' <summary>
    ''' Model space of acadDoc; every Add call in the Write methods goes through it.
    ''' </summary>
    Private moSpace As Object
    Private paSpace As Object
    ''' <summary>
    ''' True only when GetActiveObject found a running AutoCAD; it decides both whether Initialize
    ''' adds a new document and whether FinalizeWrite quits the application.
    ''' </summary>
    Private attachedToRunning As Boolean

    ''' <summary>
    ''' Line type names as they are looked up in acad.lin; Initialize loads only the ones
    ''' GetACADLineType can return, and the others are declared but never loaded.
    ''' </summary>
    Private Const DWG_ISO_DASH = "ACAD_ISO02W100"
    Private Const DWG_ISO_DASH_SPACE = "ACAD_ISO03W100"
    Private Const DWG_ISO_LONG_DASH_DOT = "ACAD_ISO04W100"
    Private Const DWG_ISO_LONG_DASH_DOUBLE_DOT = "ACAD_ISO05W100"
    Private Const DWG_ISO_LONG_DASH_TRIPLE_DOT = "ACAD_ISO06W100"
    Private Const DWG_ISO_DOT = "ACAD_ISO07W100"
    Private Const DWG_DASH_DOT = "ACAD_ISO010W100"
    Private Const DWG_CONTINUOUS = "CONTINUOUS"
    Private Const DWG_DASHED = "DASHED"
    Private Const DWG_DASHED2 = "DASHED2"
    Private Const DWG_DASHEDX2 = "DASHEDX2"
    Private Const DWG_CENTER = "CENTER"
    Private Const DWG_CENTER2 = "CENTER2"
    Private Const DWG_CENTERX2 = "CENTERX2"
    Private Const DWG_DASHDOT = "DASHDOT"
    Private Const DWG_DASHDOT2 = "DASHDOT2"
    Private Const DWG_DASHDOTX2 = "DASHDOTX2"
    Private Const DWG_DIVIDE = "DIVIDE"
    Private Const DWG_DIVIDE2 = "DIVIDE2"
    Private Const DWG_DIVIDEX2 = "DIVIDEX2"
    Private Const DWG_HIDDEN = "HIDDEN"
    Private Const DWG_HIDDEN2 = "HIDDEN2"
    Private Const DWG_HIDDENX2 = "HIDDENX2"
    Private Const DWG_ZIGZAG = "ZIGZAG"

    Private Const acAlignmentMiddleCenter As Long = 10
    Private Const acAlignmentBottomCenter As Long = 13

    Private myFileName As String
    ''' <summary>
    ''' Parallel arrays read from index 1 upward by Initialize and GetColorFromLayer; index 0 is
    ''' never read, and myColors needs an entry at each index myLayers has.
    ''' </summary>
    Private myLayers() As String
    Private myColors() As String

    ''' <summary>
    ''' Only stores the arguments, and AutoCAD is not touched until Initialize; the arrays are kept
    ''' by reference, so changes the caller makes before Initialize end up in the layers.
    ''' </summary>
    Public Sub New(inFileName As String, inLayers() As String, inColors() As String)
        myFileName = inFileName
        myLayers = inLayers
        myColors = inColors
    End Sub

    ''' <summary>
    ''' Returns True when an AutoCAD object is available. It first tries to create a new instance
    ''' for each versioned ProgID, then looks for a running instance under the same ProgIDs, and
    ''' last creates the version-independent ProgID; each failed try is caught and the next one is
    ''' made.
    ''' </summary>
    Private Function CreateAcadObject() As Boolean
        Dim vbRetry As Boolean = False

        Try
            If acadApp Is Nothing Then
                ' Version suffixes appended to the ProgID; higher numbers are tried first in both
                ' loops.
                Dim acadNum() As String = {"19", "18", "17", "16", "15"}
                For jj As Integer = 0 To UBound(acadNum)
                    Try
                        acadApp = CreateObject("AutoCAD.Application." & acadNum(jj))
                        vbRetry = True
                        Exit For
                    Catch ex As Exception
                        Dim errMsg As String = ex.Message
                    End Try
                Next
                If Not vbRetry Then
                    ' try to attach to a running acad
                    For jj As Integer = 0 To UBound(acadNum)
                        Try
                            ' GetActiveObject returns an AutoCAD that is already open; the flag
                            ' set here makes Initialize use a new document in it and makes
                            ' FinalizeWrite leave it running.
                            acadApp = Marshal.GetActiveObject("AutoCAD.Application." & acadNum(jj))
                            attachedToRunning = True
                            vbRetry = True
                            Exit For
                        Catch ex As Exception
                            Dim errMsg As String = ex.Message
                        End Try
                    Next
                End If
                If Not vbRetry Then
                    Try
                        ' Last resort: COM picks whichever AutoCAD is registered under the plain
                        ' ProgID, and this counts as a started instance, so FinalizeWrite will
                        ' quit it.
                        acadApp = CreateObject("AutoCAD.Application")
                        vbRetry = True
                    Catch ex As Exception
                        Dim errMsg As String = ex.Message
                    End Try
                End If
                If Not vbRetry Then Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Must run before any Write call, because it sets acadDoc and moSpace; it returns NotOK only
    ''' when no AutoCAD could be obtained, and COM errors after that point are not caught here.
    ''' </summary>
    Public Overrides Function Initialize() As Common.FunctionResponse
        Const FN As String = "Initialize"
        If Not CreateAcadObject() Then Return Common.FunctionResponse.NotOK
        ' A running AutoCAD gets a fresh document so the drawing already open in it is not written
        ' into; a started instance already has an active document to use.
        If attachedToRunning Then
            acadDoc = acadApp.Documents.Add()
        Else
            acadDoc = acadApp.ActiveDocument
        End If

        ' Layer i gets the colour string myColors(i), which late binding converts for Color; index
        ' 0 is skipped, e.g. layers {"", "Walls"} with colours {"", "1"} create only Walls.
        For ll As Integer = 1 To myLayers.GetUpperBound(0)
            acadDoc.Layers.Add(myLayers(ll)).Color = myColors(ll)
        Next

        ' Extra layer General with colour 2, the same value GetColorFromLayer falls back to.
        acadDoc.Layers.Add("General").Color = "2"

        moSpace = acadDoc.ModelSpace

        ' Loads each name GetACADLineType can return, so the Linetype assignment in WriteLine2D
        ' finds it in the drawing; load failures are swallowed in DWGLoadLineType.
        DWGLoadLineType(DWG_CONTINUOUS, "acad.lin")
        DWGLoadLineType(DWG_DASHED, "acad.lin")
        DWGLoadLineType(DWG_DASH_DOT, "acad.lin")
        DWGLoadLineType(DWG_DASHDOT2, "acad.lin")
        DWGLoadLineType(DWG_ISO_DOT, "acad.lin")
        DWGLoadLineType(DWG_CONTINUOUS, "acad.lin")
        Return Common.FunctionResponse.OK
    End Function

    Public Overrides Function FinalizeWrite() As Common.FunctionResponse
        ' Quit closes an AutoCAD that the writer started, also when SaveAs fails; a running one that
        ' it attached to stays open with the new drawing. This must be the last call on the writer.
        Try
            acadDoc.SaveAs([myFileName])
        Finally
            If Not attachedToRunning Then acadApp.Quit()
        End Try
    End Function

    ''' <summary>
    ''' Maps pen dash styles to the loaded line type names; Custom and any unlisted style fall back
    ''' to CONTINUOUS, while Dash gives DASHED and DashDotDot gives DASHDOT2.
    ''' </summary>
    Private Function GetACADLineType(ByVal inStyle As DashStyle) As String
        Select Case inStyle
            Case DashStyle.Solid, DashStyle.Custom : Return DWG_CONTINUOUS
            Case DashStyle.Dash : Return DWG_DASHED
            Case DashStyle.DashDot : Return DWG_DASH_DOT
            Case DashStyle.DashDotDot : Return DWG_DASHDOT2
            Case DashStyle.Dot : Return DWG_ISO_DOT
            Case Else : Return DWG_CONTINUOUS
        End Select
    End Function

    ''' <summary>
    ''' Any error from Load is ignored so Initialize goes on; a line type that did not load makes
    ''' the later Linetype assignment fail, and WriteLine2D catches that too.
    ''' </summary>
    Private Sub DWGLoadLineType(ByRef LineTypeName As String, Optional ByRef Filename As String = "acad.lin")
        Try
            acadDoc.Linetypes.Load(LineTypeName, Filename)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a layer's colour by name in the constructor arrays, ignoring case because of Option
    ''' Compare Text. It returns 2 when either array is Nothing, the upper bounds differ or no name
    ''' matches; e.g. "walls" with layers {"", "Walls"} and colours {"", "5"} gives 5. A colour
    ''' string that is not a number makes CShort throw.
    ''' </summary>
    Private Function GetColorFromLayer(ByVal inLayer As String) As Short
        If myLayers IsNot Nothing And myColors IsNot Nothing Then
            If myColors.GetUpperBound(0) = myLayers.GetUpperBound(0) Then
                For ll As Integer = 1 To myLayers.GetUpperBound(0)
                    If inLayer = myLayers(ll) Then Return CShort(myColors(ll))
                Next
            End If
        End If
        Return 2
    End Function

    Public Overrides Function WritePoint2D(ByVal inObj As Gr2D.sPoint2D) As Common.FunctionResponse
        Const functionNAme As String = "WritePoint2D"
        Dim ScaleX As Double = ScaleFactor
        Dim pointObject As Object
        Try
            ' create point data array.
            Dim cirCen(2) As Double
            ' set data values.
            cirCen(0) = inObj.X * ScaleX
            ' The point is scaled like every other coordinate, and Z is 0 because the output is
            ' flat 2D.
            cirCen(1) = inObj.Y * ScaleX
            cirCen(2) = 0
            pointObject = moSpace.AddPoint(cirCen)
            pointObject.Layer = inObj.DrawProps.Layer
            ' The layer name is taken from DrawProps as it is, not through GetLayer; any error
            ' here is dropped and the point may stay in the drawing without these settings.
            pointObject.TrueColor.ColorIndex = 256
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Scales both end points, adds the line, then sets the layer from GetLayer and colour index
    ''' 256. The line type is set in its own Try, so an unloaded line type keeps the line with
    ''' whatever line type it already had.
    ''' </summary>
    Public Overrides Function WriteLine2D(ByVal inObj As Gr2D.cLine2D) As Common.FunctionResponse
        Try
            Dim Pt1(2) As Double
            Dim Pt2(2) As Double
            Dim curLineObject As Object
            Dim ScaleFcator As Double = ScaleFactor
            With inObj
                Pt1(0) = .Pt1.X * ScaleFcator
                Pt1(1) = .Pt1.Y * ScaleFcator
                Pt1(2) = 0
                Pt2(0) = .Pt2.X * ScaleFcator
                Pt2(1) = .Pt2.Y * ScaleFcator
                Pt2(2) = 0
                curLineObject = moSpace.AddLine(Pt1, Pt2)
                ' draw the line.
                curLineObject.Layer = GetLayer(inObj.DrawProps)
                curLineObject.TrueColor.ColorIndex = 256

                Try
                    curLineObject.Linetype = GetACADLineType(inObj.DrawProps.LineStyle)
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Turns two measured points Pt1, Pt2 and a placement point Pt3 into an aligned AutoCAD
    ''' dimension showing the caption. It works in a frame where the measured line starts at the
    ''' origin along the x axis, finds the offset there, builds three points and turns them back
    ''' into drawing coordinates.
    ''' </summary>
    Public Overrides Function WriteDimLine2D(ByVal inObj As Gr2D.cDimLine2D) As Common.FunctionResponse
        Try
            Dim DimObject As Object
            Dim PtA(2) As Double
            Dim PtB(2) As Double
            Dim PtL(2) As Double
            Dim ScaleFcator As Double = ScaleFactor
            Dim SymbolSize As Double = GetSymbolSize()

            Dim CaptionText As String = inObj.Caption

            'Direction along the Dim-Line
            Dim LineAlongDim As New Gr2D.cLine2D(inObj.Pt1, inObj.Pt2)
            ' The direction is made to run along positive X, as IsAlongPositiveX reports it. It is
            ' flipped again when the whole-degree angle falls in 100 to 280 or -280 to -30; Int
            ' rounds down, so 99.9 stays, while -30.2 becomes -31 and flips.
            If LineAlongDim.IsAlongPositiveX() = False Then
                LineAlongDim.Reverse()
            End If
            Dim DimAngle As Double = LineAlongDim.AngleDeg()

            Select Case Int(DimAngle)
                Case 100 To 280, -280 To -30
                    LineAlongDim.Reverse()
            End Select
            ' The angle is recomputed after a possible flip; RefPt and the rotations below depend
            ' on the final direction.
            DimAngle = LineAlongDim.AngleDeg()

            Dim RefPt = LineAlongDim.Pt1
            Dim RefLength As Double = LineAlongDim.Length() * ScaleFcator

            'Move to Ref-Point and rotate
            inObj.Move(-RefPt.X, -RefPt.Y)
            ' With inObj moved so RefPt sits at the origin and turned by DimAngle, Pt3.Y gives the
            ' signed offset of the dimension line. The object is then turned back and moved back
            ' in reverse order; without that restore the caller's dimension would stay shifted.
            inObj.Rotate(DimAngle)
            Dim RefAlpha As Double = inObj.Pt3.Y * ScaleFcator
            ' Put the caller's object back where it was
            inObj.Rotate(-DimAngle)
            inObj.Move(RefPt.X, RefPt.Y)
            ' An offset under 0.001 would put the dimension line on the measured line, so the
            ' symbol size is used as the offset instead.
            If Math.Abs(RefAlpha) < 0.001 Then
                RefAlpha = SymbolSize
            End If
            Dim RefSgn As Double = -Math.Sign(RefAlpha)

            ' Local points are both extension-line origins on the offset line at x = 0 and x =
            ' length, plus the far end of the measured line, which goes to AddDimAligned's third
            ' argument. All are already scaled, so the move uses the scaled RefPt. Example: (0,0)
            ' to (10,0) at angle 0, Pt3 (5,2), scale 1 gives (0,2), (10,2) and (10,0).
            Dim RefPts(2) As Gr2D.sPoint2D
            RefPts(0) = New Gr2D.sPoint2D(0, RefAlpha)
            RefPts(1) = New Gr2D.sPoint2D(RefLength, RefAlpha)
            RefPts(2) = New Gr2D.sPoint2D(RefLength, 0)

            For jj As Integer = 0 To 2
                RefPts(jj).Rotate(-DimAngle)
                RefPts(jj).Move(RefPt.X * ScaleFcator, RefPt.Y * ScaleFcator)
            Next

            PtA(0) = RefPts(0).X : PtA(1) = RefPts(0).Y : PtA(2) = 0
            PtB(0) = RefPts(1).X : PtB(1) = RefPts(1).Y : PtB(2) = 0
            PtL(0) = RefPts(2).X : PtL(1) = RefPts(2).Y : PtL(2) = 0


            ' draw the line.
            DimObject = moSpace.AddDimAligned(PtA, PtB, PtL)

            ' TextOverride shows the caption in place of the measured length; TextRotation is
            ' given in radians along the final line direction.
            DimObject.TextOverride = CaptionText
            DimObject.Layer = GetLayer(inObj.DrawProps)

            DimObject.TextRotation = LineAlongDim.AngleRad()

            DimObject.TextHeight = GetTextSize(inObj.TextProps.Size)
            DimObject.TrueColor.ColorIndex = 256

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Packs the 1-based Points into a flat X, Y, Z array with three values per point. Point ll
    ''' lands at 3*(ll-1), so point 2 fills indices 3 to 5, and four points give 12 values. Closed
    ''' joins the last point back to the first, so callers need not repeat it.
    ''' </summary>
    Public Overrides Function WritePolygon2D(ByVal inObj As Gr2D.cPolygon2D) As Common.FunctionResponse
        Const FN As String = "WritePolygon"
        Dim pl As Object
        Dim ptsData() As Double
        Dim ptsCount As Integer
        Dim ScaleX As Double = ScaleFactor
        Try
            ptsCount = inObj.Points.Count()
            ReDim ptsData((3 * ptsCount) - 1)
            For ll As Integer = 1 To ptsCount
                ptsData(3 * (ll - 1)) = inObj.Points(ll).X * ScaleX
                ptsData(3 * (ll - 1) + 1) = inObj.Points(ll).Y * ScaleX
                ptsData(3 * (ll - 1) + 2) = 0
            Next
            pl = moSpace.Add3DPoly(ptsData)
            pl.Closed = True
            pl.Layer = GetLayer(inObj.DrawProps)
            pl.TrueColor.ColorIndex = 256
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Uses the same packing as WritePolygon2D, but the polyline stays open; layer and colour are
    ''' set in a nested Try, so the polyline is kept even if those settings fail.
    ''' </summary>
    Public Overrides Function WritePolyline2D(ByVal inObj As Gr2D.cPolyLine2D) As Common.FunctionResponse
        Const FN As String = "WritePolyline2D"
        Dim pl As Object
        Dim ptsData() As Double
        Dim ptsCount As Integer
        Dim ScaleX As Double = ScaleFactor
        Try
            With inObj
                ptsCount = .Points.Count()
                ReDim ptsData((3 * ptsCount) - 1)
                For ll As Integer = 1 To ptsCount
                    ptsData(3 * (ll - 1)) = .Points(ll).X * ScaleX
                    ptsData(3 * (ll - 1) + 1) = .Points(ll).Y * ScaleX
                    ptsData(3 * (ll - 1) + 2) = 0
                Next
                pl = moSpace.Add3DPoly(ptsData)
                Try
                    pl.Layer = GetLayer(inObj.DrawProps)
                    pl.TrueColor.ColorIndex = 256
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Boxes with FitInRect go to WriteTextBox2DFitInRect; the rest become single-line text placed
    ''' by shifting the scaled reference point to suit the alignment.
    ''' </summary>
    Public Overrides Function WriteTextBox2D(ByVal inObj As Gr2D.cTextBox) As Common.FunctionResponse
        Const FN As String = "WriteTextBox2D"
        If inObj.FitInRect Then
            Return WriteTextBox2DFitInRect(inObj)
        End If
        Dim curObject As Object
        Dim vbYPos As Double
        Dim vbXPos As Double
        Try
            Dim textPt(2) As Double
            Dim ScaleFcator As Double = ScaleFactor
            vbXPos = inObj.RefPoint.X * ScaleFcator
            vbYPos = inObj.RefPoint.Y * ScaleFcator
            Dim szY As Double = GetTextSize(inObj.TextProps.Size)
            Dim szX As Double
            ' The width is estimated as one text height per character, with no font measurement,
            ' and the alignment offsets rely on this estimate.
            szX = (inObj.Text.Length * szY)
            Dim szH As Double = szY
            Dim dh As Double
            ' dh and dv move the insertion point left and down by none, half or all of the
            ' estimated width and height; an alignment that is not listed leaves its offset at 0.
            Select Case inObj.TextProps.HAlign
                Case Common.HorAlignTypes.Left, Common.HorAlignTypes.OutLeft : dh = 0
                Case Common.HorAlignTypes.Mid, Common.HorAlignTypes.None, Common.HorAlignTypes.FullAuto : dh = -szX / 2
                Case Common.HorAlignTypes.Right, Common.HorAlignTypes.OutRight : dh = -szX
            End Select
            Dim dv As Double
            Select Case inObj.TextProps.VAlign
                Case Common.VerAlignTypes.Bot, Common.VerAlignTypes.OutBot : dv = 0
                Case Common.VerAlignTypes.Mid, Common.VerAlignTypes.None, Common.VerAlignTypes.FullAuto : dv = -szH / 2
                Case Common.VerAlignTypes.Top, Common.VerAlignTypes.OutTop : dv = -szH
            End Select
            ' The offset is rotated by the text angle before it is added. For ABCD at height 2.5,
            ' centred both ways, angle 0 gives dh = -5 and dv = -1.25, which move the point by
            ' (-5, -1.25); at 90 degrees the same offsets move it by (1.25, -5).
            Dim ang As Double = Common.xApp.DegToRad(inObj.Angle)
            vbXPos = vbXPos + dh * Math.Cos(ang) - dv * Math.Sin(ang)
            vbYPos = vbYPos + dh * Math.Sin(ang) + dv * Math.Cos(ang)
            With inObj
                textPt(0) = vbXPos
                textPt(1) = vbYPos
                textPt(2) = 0
                curObject = moSpace.AddText(.Text, textPt, szY)
                ' Rotation is set in radians, using the value converted from inObj.Angle above.
                curObject.Rotation = ang
                curObject.TrueColor.ColorIndex = 256
                Try
                    curObject.Layer = .DrawProps.Layer
                Catch ex As Exception
                End Try
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The corners come in unscaled because WritePolygon2D applies ScaleFactor, so scaling happens
    ''' once; the rectangle is built from the first corner with width X2 - X1 and height Y2 - Y1.
    ''' </summary>
    Public Overrides Function WriteRectangle(ByVal inFmt As Gr2D.sDrawProperties, ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double) As Common.FunctionResponse
        Try
            Dim polyOb As New Gr2D.cPolygon2D(New Gr2D.cRectangle2D(inX1, inY1, inX2 - inX1, inY2 - inY1))
            polyOb.DrawProps = inFmt
            Return WritePolygon2D(polyOb)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds the head in a local frame with its tip at the origin, turns it by inAngle, moves it
    ''' to InPoint and writes it through WriteLine2D, WritePolygon2D or WriteCircle2D. Tick shapes
    ''' use lines, Simple shapes an open chain of points, Square and Triangle shapes a polygon, and
    ''' Circle a circle; None draws nothing.
    ''' </summary>
    Public Overrides Function WriteArrowHead(ByVal inAr As Gr2D.sArrowHead, ByRef InPoint As Gr2D.sPoint2D, ByRef isLeftSide As Boolean, ByRef inAngle As Double, ByVal inFmt As Gr2D.sDrawProperties) As Boolean
        Dim indx As Integer
        If inAr.HeadType = Common.eArrowHeadTypes.None Then
            'nothing to draw
        Else
            Dim i As Integer
            Dim lines As Gr2D.cLines2D = Nothing
            Dim polyOb As Gr2D.cPoints2D = Nothing
            Dim curveOb As Gr2D.cPoints2D = Nothing
            Dim ScaleFcator As Double = ScaleFactor
            ReDim lines.Lines(indx)
            ReDim polyOb.Points(indx)
            ' The symbol size is divided by ScaleFactor because the Write methods multiply by it
            ' again, so the head keeps its size in the output; with symbol size 2.5, ScaleX 1 and
            ' ScaleFactor 0.5, tickLx is 5 drawing units and 2.5 once written.
            Dim tickLn As Double = inAr.ScaleY * GetSymbolSize() / ScaleFcator
            Dim tickLx As Double = inAr.ScaleX * GetSymbolSize() / ScaleFcator
            Dim tmpl As Gr2D.cLine2D
            Select Case inAr.HeadType
                Case Common.eArrowHeadTypes.Tick
                    indx = 1
                    ReDim lines.Lines(indx)
                    ' Arrays are used from index 1, matching the loops below, and slot 0 stays
                    ' empty.
                    lines.Lines(indx) = New Gr2D.cLine2D(0, -0.5 * tickLn, 0, 0.5 * tickLn)

                Case Common.eArrowHeadTypes.Slash
                    indx = 1
                    ReDim lines.Lines(indx)
                    lines.Lines(indx) = New Gr2D.cLine2D(0.5 * tickLx, -0.5 * tickLn, -0.5 * tickLx, 0.5 * tickLn)


                Case Common.eArrowHeadTypes.BackSlash
                    indx = 1
                    ReDim lines.Lines(indx)
                    lines.Lines(indx) = New Gr2D.cLine2D(-0.5 * tickLx, -0.5 * tickLn, 0.5 * tickLx, 0.5 * tickLn)

                Case Common.eArrowHeadTypes.HalfUp
                    indx = 1
                    ReDim lines.Lines(indx)
                    lines.Lines(indx) = New Gr2D.cLine2D(0, 0, 0.75 * tickLx, 0.75 * tickLn)


                Case Common.eArrowHeadTypes.HalfDn
                    indx = 1
                    ReDim lines.Lines(indx)
                    lines.Lines(indx) = New Gr2D.cLine2D(0, 0, 0.75 * tickLx, -0.75 * tickLn)


                ' Three points give an open V of two segments meeting at the tip; SimpleShort does
                ' the same at half the length.
                Case Common.eArrowHeadTypes.Simple
                    indx = 3
                    ReDim curveOb.Points(indx)
                    curveOb.Points(1) = New Gr2D.sPoint2D(tickLx, -0.5 * tickLn)
                    curveOb.Points(2) = New Gr2D.sPoint2D(0, 0)
                    curveOb.Points(3) = New Gr2D.sPoint2D(tickLx, 0.5 * tickLn)


                Case Common.eArrowHeadTypes.SimpleShort
                    indx = 3
                    ReDim curveOb.Points(indx)
                    curveOb.Points(1) = New Gr2D.sPoint2D(0.5 * tickLx, -0.5 * tickLn)
                    curveOb.Points(2) = New Gr2D.sPoint2D(0, 0)
                    curveOb.Points(3) = New Gr2D.sPoint2D(0.5 * tickLx, 0.5 * tickLn)

                Case Common.eArrowHeadTypes.Parallel
                    indx = 2
                    ReDim lines.Lines(indx)
                    lines.Lines(1) = New Gr2D.cLine2D(0, -0.5 * tickLn, tickLx, -0.5 * tickLn)
                    lines.Lines(2) = New Gr2D.cLine2D(0, 0.5 * tickLn, tickLx, 0.5 * tickLn)

                Case Common.eArrowHeadTypes.Square
                    indx = 4
                    ReDim polyOb.Points(indx)
                    polyOb.Points(1) = New Gr2D.sPoint2D(-tickLx * 0.5, -0.5 * tickLn)
                    polyOb.Points(2) = New Gr2D.sPoint2D(-tickLx * 0.5, 0.5 * tickLn)
                    polyOb.Points(3) = New Gr2D.sPoint2D(tickLx * 0.5, 0.5 * tickLn)
                    polyOb.Points(4) = New Gr2D.sPoint2D(tickLx * 0.5, -0.5 * tickLn)


                ' The tip is repeated as the fourth point, and WritePolygon2D also closes the
                ' shape.
                Case Common.eArrowHeadTypes.Triangle
                    indx = 4
                    ReDim polyOb.Points(indx)
                    polyOb.Points(1) = New Gr2D.sPoint2D(0, 0)
                    polyOb.Points(2) = New Gr2D.sPoint2D(tickLx, -0.5 * tickLn)
                    polyOb.Points(3) = New Gr2D.sPoint2D(tickLx, 0.5 * tickLn)
                    polyOb.Points(4) = New Gr2D.sPoint2D(0, 0)

                Case Common.eArrowHeadTypes.TriangleShort
                    indx = 4
                    ReDim polyOb.Points(indx)
                    polyOb.Points(1) = New Gr2D.sPoint2D(0, 0)
                    polyOb.Points(2) = New Gr2D.sPoint2D(0.5 * tickLx, -0.5 * tickLn)
                    polyOb.Points(3) = New Gr2D.sPoint2D(0.5 * tickLx, 0.5 * tickLn)
                    polyOb.Points(4) = New Gr2D.sPoint2D(0, 0)

            End Select
            ' For the right side every shape goes through Rotate(-1, 0) before the common turn by
            ' -inAngle.
            If Not isLeftSide Then
                lines.Rotate(-1, 0)
                polyOb.Rotate(-1, 0)
                curveOb.Rotate(-1, 0)
            End If

            ' Curve points are joined pairwise, j to j + 1, so three points give two lines;
            ' otherwise each entry of lines from index 1 is written.
            If curveOb.Count() > 0 Then
                curveOb.Rotate(-inAngle)
                curveOb.Move(InPoint.X, InPoint.Y)
                For j As Integer = 1 To curveOb.Count() - 1
                    Dim tmpLine = New Gr2D.cLine2D(curveOb(j).X, curveOb(j).Y, curveOb(j + 1).X, curveOb(j + 1).Y)
                    tmpLine.DrawProps = inFmt
                    WriteLine2D(tmpLine)
                Next
            Else
                lines.Rotate(-inAngle)
                lines.Move(InPoint.X, InPoint.Y)
                indx = UBound(lines.Lines)
                For i = 1 To indx
                    tmpl = lines.Lines(i)
                    tmpl.DrawProps = inFmt
                    WriteLine2D(tmpl)
                Next
            End If

            ' A polygon is written only when points were set, meaning the upper bound is above 0.
            If UBound(polyOb.Points) > 0 Then
                Dim tmpP = New Gr2D.cPolygon2D With {.Points = polyOb}
                tmpP.DrawProps = inFmt
                tmpP.Rotate(-inAngle)
                tmpP.Move(InPoint.X, InPoint.Y)
                WritePolygon2D(tmpP)
            End If

            ' Circle uses tickLx as its diameter, and WriteCircle2D scales the centre and radius.
            If inAr.HeadType = Common.eArrowHeadTypes.Circle Then
                Dim tmpFloat As Single = CSng(tickLx)
                WriteCircle2D(InPoint, tmpFloat / 2, inFmt)
            End If

        End If

    End Function

    ''' <summary>
    ''' Draws the leader inPt1 to inPt2 to inPt3 as one polyline, then puts a head at inPt3 turned
    ''' by the angle of the last segment.
    ''' </summary>
    Public Overrides Function WriteArrowPointer(ByVal inPt1 As Gr2D.sPoint2D, ByVal inPt2 As Gr2D.sPoint2D, ByVal inPt3 As Gr2D.sPoint2D, ByVal inArrow As Gr2D.sArrowHead, ByVal inFmt As Gr2D.sDrawProperties) As Common.FunctionResponse
        Dim tmpLn As New Gr2D.cLine2D(inPt2, inPt3)
        Dim arrowAngle As Double = tmpLn.AngleDeg()
        Dim pLine As New Gr2D.cPolyLine2D(3)
        pLine.Points(1) = inPt1
        pLine.Points(2) = inPt2
        pLine.Points(3) = inPt3
        pLine.DrawProps = inFmt
        WritePolyline2D(pLine)

        ' And binds tighter than Or, so the left side is chosen for an angle strictly between 170
        ' and 190, or exactly 0 or 360; e.g. 180 picks the left side and 45 the right.
        If arrowAngle > 170 And arrowAngle < 190 Or arrowAngle = 360 Or arrowAngle = 0 Then
            WriteArrowHead(inArrow, inPt3, True, arrowAngle, inFmt)
        Else
            WriteArrowHead(inArrow, inPt3, False, arrowAngle, inFmt)
        End If

    End Function

    ''' <summary>
    ''' The centre and radius are both scaled; no layer or colour is set on the circle here.
    ''' </summary>
    Public Overrides Function WriteCircle2D(ByVal inPt As Gr2D.sPoint2D, ByVal inRadius As Double, ByVal inFmt As Gr2D.sDrawProperties) As Common.FunctionResponse
        Const FN As String = "WriteCircle"
        Dim curObject As Object
        Dim posi(2) As Double
        Dim scaleFcator As Double = ScaleFactor
        posi(0) = inPt.X * scaleFcator
        posi(1) = inPt.Y * scaleFcator
        posi(2) = 0

        curObject = moSpace.AddCircle(posi, inRadius * scaleFcator)
    End Function

    ''' <summary>
    ''' Estimates the largest scale at which the text fits inRect. Words are wrapped into lines no
    ''' wider than the scaled rectangle, and the result is the smallest of each line's width ratio
    ''' and the height ratio. Empty text returns Single.MaxValue.
    ''' </summary>
    Public Overrides Function ComputeTextScaleToFitRectangle(ByVal inText As String, ByVal inTProps As Gr2D.sTextProperties, ByVal inRect As Gr2D.cRectangle2D) As Double
        Dim listOfWords() As String
        Dim maxIndex As Integer
        Dim CR As Integer
        Dim existingStr(0) As String
        Dim wBuff As Double
        Dim curWord As Double
        Dim dHt As Double
        Dim dWd As Double
        Dim tmp As Double
        Dim n As Integer
        Dim i As Integer
        ComputeTextScaleToFitRectangle = Single.MaxValue
        If inText = "" Then Return ComputeTextScaleToFitRectangle
        Dim ScaleFcator As Double = ScaleFactor
        'breakup words
        listOfWords = inText.Split(" ".ToCharArray())
        maxIndex = UBound(listOfWords)
        If maxIndex >= 0 Then
            dWd = inRect.Width * ScaleFcator
            dHt = inRect.Height * ScaleFcator
            CR = 1
            ReDim existingStr(CR)
            ' An X is added to each word when it is measured, as room for the following space;
            ' wBuff holds the running width of the current line.
            wBuff = GetTextWidth(listOfWords(0) & "X", inTProps.Size)
            existingStr(CR) = listOfWords(0)
            For i = 1 To maxIndex
                If listOfWords(i) <> "" Then
                    If Left(listOfWords(i), 1) = "|" Then
                        n = Len(listOfWords(i))
                        CR = CR + 1
                        ReDim Preserve existingStr(CR)
                        wBuff = 0
                        If n > 1 Then existingStr(CR) = Right(listOfWords(i), n - 1)
                    Else
                        curWord = GetTextWidth(listOfWords(i) & "X", inTProps.Size)
                        If (wBuff + curWord) < dWd Then
                            wBuff = wBuff + curWord
                            existingStr(CR) = existingStr(CR) & " " & listOfWords(i)
                        Else
                            CR = CR + 1
                            ReDim Preserve existingStr(CR)
                            ' A word wider than the current line gets a line to itself.
                            ' Otherwise the same word is handled again on the next pass, on
                            ' the new line, because i is stepped back.
                            If curWord > wBuff Then
                                existingStr(CR) = listOfWords(i)
                                wBuff = curWord
                            Else
                                wBuff = 0
                                i = i - 1
                            End If
                            If CR > 5 Then Exit For ' speed up apows. We really don't want 6 lines of text in an apow.
                        End If
                    End If
                End If
            Next
        End If

        ' Each line is measured with an extra W, and dWd divided by that width is how far the text
        ' may grow; e.g. a width of 100 and a line measuring 40 allow 2.5.
        For i = 1 To CR
            tmp = GetTextWidth(existingStr(i) & "W", inTProps.Size)
            If tmp > 0 Then
                wBuff = dWd / tmp
                ComputeTextScaleToFitRectangle = Math.Min(ComputeTextScaleToFitRectangle, wBuff)
            End If
        Next
        ' The needed height is CR lines plus a quarter-line gap between each. For example, 3 lines
        ' at size 2 need (3 + 0.5) * 2 = 7, so a height of 14 allows 2; the smaller of the width
        ' and height limits is returned.
        wBuff = (CR + (CR - 1) * 0.25) * GetTextSize(inTProps.Size)
        wBuff = dHt / wBuff
        ComputeTextScaleToFitRectangle = Math.Min(ComputeTextScaleToFitRectangle, wBuff)
    End Function

    ''' <summary>
    ''' Places wrapped multi-line text inside the box's rectangle. The reference point starts at the
    ''' scaled corner (X1, Y1 + Height) and is moved to the spot named by the alignment, and that
    ''' same alignment is passed on as AttachmentPoint.
    ''' </summary>
    Private Function WriteTextBox2DFitInRect(ByVal inObj As Gr2D.cTextBox) As Common.FunctionResponse
        Dim textPt(2) As Double
        Dim acTextBoxHeight As Object
        Try
            Dim obj As Gr2D.cTextBox = inObj
            Dim ScaleFcator As Double = ScaleFactor
            Dim sh As Double = inObj.TextProps.Size * ScaleFcator
            GetColorFromLayer(inObj.DrawProps.Layer)
            Dim ang As Double = inObj.Angle
            Dim vbXPos As Double
            Dim vbYPos As Double
            Dim szH As Double = sh

            ' szY holds the scaled rectangle width and szX the scaled height, and the moves below
            ' use them that way.
            Dim szY As Double = inObj.Rectangle.Width * ScaleFcator
            Dim szX As Double = inObj.Rectangle.Height * ScaleFcator

            Dim refPt As New Gr2D.sPoint2D(inObj.Rectangle.X1, inObj.Rectangle.Y1 + inObj.Rectangle.Height)
            refPt.Scale(ScaleFcator, ScaleFcator)
            ' de and dv are margins of a quarter text height from the left or right edge and from
            ' the top; the bottom alignments move down the full height with no margin.
            Dim de As Double = sh * 0.25

            Dim dv As Double = sh * 0.25

            ' att follows a 3 by 3 grid: 1 to 3 for top, 4 to 6 for middle and 7 to 9 for bottom,
            ' each row running left, centre, right. Unlike WriteTextBox2D, horizontal None and
            ' FullAuto count as left here. For a 100 by 20 rectangle at (0, 0), centred both ways,
            ' the point moves from (0, 20) to (50, 10) with att 5.
            Dim att As Integer = 1
            Select Case inObj.TextProperties.HAlign
                Case Common.HorAlignTypes.None, Common.HorAlignTypes.FullAuto, Common.HorAlignTypes.Left, Common.HorAlignTypes.OutLeft
                    Select Case inObj.TextProperties.VAlign
                        Case Common.VerAlignTypes.Bot, Common.VerAlignTypes.OutBot : refPt.Move(de, -szX) : att = 7
                        Case Common.VerAlignTypes.Mid, Common.VerAlignTypes.None, Common.VerAlignTypes.FullAuto : refPt.Move(de, -szX * 0.5) : att = 4
                        Case Common.VerAlignTypes.Top, Common.VerAlignTypes.OutTop : refPt.Move(de, -dv) : att = 1
                    End Select
                Case Common.HorAlignTypes.Mid
                    Select Case inObj.TextProperties.VAlign
                        Case Common.VerAlignTypes.Bot, Common.VerAlignTypes.OutBot : refPt.Move(szY * 0.5, -szX) : att = 8
                        Case Common.VerAlignTypes.Mid, Common.VerAlignTypes.None, Common.VerAlignTypes.FullAuto : refPt.Move(szY * 0.5, -szX * 0.5) : att = 5
                        Case Common.VerAlignTypes.Top, Common.VerAlignTypes.OutTop : refPt.Move(szY * 0.5, -dv) : att = 2
                    End Select
                Case Common.HorAlignTypes.Right, Common.HorAlignTypes.OutRight
                    Select Case inObj.TextProperties.VAlign
                        Case Common.VerAlignTypes.Bot, Common.VerAlignTypes.OutBot : refPt.Move(szY - de, -szX) : att = 9
                        Case Common.VerAlignTypes.Mid, Common.VerAlignTypes.None, Common.VerAlignTypes.FullAuto : refPt.Move(szY - de, -szX * 0.5) : att = 6
                        Case Common.VerAlignTypes.Top, Common.VerAlignTypes.OutTop : refPt.Move(szY - de, -dv) : att = 3
                    End Select
            End Select

            Dim theObject = inObj
            Dim rectHT = inObj.Rectangle.Height
            Dim rectWD = inObj.Rectangle.Width * ScaleFcator
            vbXPos = refPt.X
            vbYPos = refPt.Y
            textPt(0) = vbXPos
            textPt(1) = vbYPos
            textPt(2) = 0
            ' AddMText takes the insertion point, the wrapping width and the text; Height then
            ' sets the character height to sh, and Rotation converts inObj.Angle from degrees to
            ' radians.
            acTextBoxHeight = moSpace.AddMText(textPt, rectWD, theObject.Text)
            Try
                acTextBoxHeight.Layer = GetLayer(inObj.DrawProps)
            Catch ex As Exception
            End Try
            acTextBoxHeight.TrueColor.ColorIndex = 256
            acTextBoxHeight.Height = sh
            ' The attachment point matches the alignment used for the computed point.
            acTextBoxHeight.AttachmentPoint = att
            acTextBoxHeight.Rotation = Common.xApp.DegToRad(ang)
        Catch ex As Exception
        End Try
    End Function

End Class
