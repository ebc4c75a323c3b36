' Writes drawing entities as DXF text, one group-code line followed by one value line, to an
' already open VB file number. The 3D face and block insert writers each stamp their entity with
' the shared Jhandle counter, written in hex, and then advance it by one. So every entity written
' through them gets a distinct handle, provided nothing else resets the counter. The 2D writers
' build geometry objects and pass them on to the class's line, polyline, polygon and circle
' writers. WriteArrowPointer draws the leader polyline first and then calls WriteArrowHead at its
' last point.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D

Partial Public Class cDXFWriter
    Inherits ZENLELIX.NAUtil.Gr2D.cGraphicFileWriter

#Region " Z53Add3DFace, InsertBlock "
    ''' <summary>
    ''' Writes one 3DFACE record to file f2n. The record holds the handle, layer (8), line type (6)
    ''' and colour (62), then the four corners as groups 10-13, 20-23 and 30-33. The return value is
    ''' never assigned, so it is always 0.
    ''' </summary>
    Private Function MakeZ53Add3DFace(ByRef f2n As Short, ByRef xx() As Single, ByRef yy() As Single, ByRef zz() As Single, ByRef Layer As String, ByRef Color As Short, ByRef LineType As String) As Short
        Dim xsta As Single
        Dim ysta As Single
        Dim zsta As Single
        Dim xend As Single
        Dim yend As Single
        Dim zend As Single
        Dim x3 As Single
        Dim y3 As Single
        Dim z3 As Single
        Dim x4 As Single
        Dim y4 As Single
        Dim z4 As Single
        Dim FaceHandle As Integer
        Dim string1 As String

        ' Corners are read from indices 1 to 4, so each array needs an upper bound of at least 4,
        ' and element 0 is ignored.
        xsta = xx(1)
        ysta = yy(1)
        zsta = zz(1)
        xend = xx(2)
        yend = yy(2)
        zend = zz(2)
        x3 = xx(3)
        y3 = yy(3)
        z3 = zz(3)
        x4 = xx(4)
        y4 = yy(4)
        z4 = zz(4)
        FaceHandle = Jhandle
        PrintLine(f2n, "  0")
        PrintLine(f2n, "3DFACE")
        PrintLine(f2n, "  5")
        ' The handle is written in hex, so a Jhandle of 255 appears as FF.
        PrintLine(f2n, Hex(FaceHandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")
        PrintLine(f2n, "  8")
        PrintLine(f2n, Layer)
        PrintLine(f2n, "  6")
        PrintLine(f2n, LineType)
        PrintLine(f2n, " 62")
        PrintLine(f2n, Color)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbFace")
        PrintLine(f2n, "  10")
        ' For a non-negative value, Str adds a leading space, so Str(2.5) gives " 2.5" and
        ' Right(..., Len - 1) trims it to "2.5". A negative value such as -2.5 already starts with
        ' "-" and is kept as it is. The same pattern repeats for every coordinate below.
        If xsta < 0 Then
            string1 = Str(xsta)
        Else
            string1 = Right(Str(xsta), Len(Str(xsta)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  20")
        If ysta < 0 Then
            string1 = Str(ysta)
        Else
            string1 = Right(Str(ysta), Len(Str(ysta)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  30")
        If zsta < 0 Then
            string1 = Str(zsta)
        Else
            string1 = Right(Str(zsta), Len(Str(zsta)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  11")
        If xend < 0 Then
            string1 = Str(xend)
        Else
            string1 = Right(Str(xend), Len(Str(xend)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  21")
        If yend < 0 Then
            string1 = Str(yend)
        Else
            string1 = Right(Str(yend), Len(Str(yend)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  31")
        If zend < 0 Then
            string1 = Str(zend)
        Else
            string1 = Right(Str(zend), Len(Str(zend)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  12")
        If x3 < 0 Then
            string1 = Str(x3)
        Else
            string1 = Right(Str(x3), Len(Str(x3)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  22")
        If y3 < 0 Then
            string1 = Str(y3)
        Else
            string1 = Right(Str(y3), Len(Str(y3)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  32")
        If z3 < 0 Then
            string1 = Str(z3)
        Else
            string1 = Right(Str(z3), Len(Str(z3)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  13")
        If x4 < 0 Then
            string1 = Str(x4)
        Else
            string1 = Right(Str(x4), Len(Str(x4)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  23")
        If y4 < 0 Then
            string1 = Str(y4)
        Else
            string1 = Right(Str(y4), Len(Str(y4)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "  33")
        If z4 < 0 Then
            string1 = Str(z4)
        Else
            string1 = Right(Str(z4), Len(Str(z4)) - 1)
        End If
        PrintLine(f2n, string1)
        ' Advancing Jhandle after the record is written gives the next entity a new handle.
        FaceHandle = FaceHandle + 1
        Jhandle = FaceHandle
    End Function

    ''' <summary>
    ''' Writes one INSERT record that references block blkname. It contains the handle, layer,
    ''' colour, block name (2), insertion point (10/20/30), scale factors (41/42/43), rotation (50)
    ''' and extrusion direction (210/220/230). The return value is never assigned.
    ''' </summary>
    Private Function InsertBlock(ByRef f2n As Short, ByRef blkname As String, ByRef XXcor As Single, ByRef YYcor As Single, ByRef ZZcor As Single, ByRef blklayer As String, ByRef blkcolor As Short, ByRef rotation As Single, ByRef scalx As Single, ByRef scaly As Single, ByRef scalz As Single) As Short
        Dim ihandle As Integer
        Dim string1 As String
        Dim XX As Single
        Dim YY As Single
        Dim ZZ As Single
        Dim xoro As Single
        Dim yoro As Single
        Dim zoro As Single

        XX = XXcor
        YY = YYcor
        ZZ = ZZcor
        ' The extrusion direction is fixed at (0, 0, 1), so the insert always lies in a plane
        ' normal to the Z axis.
        xoro = 0
        yoro = 0
        zoro = 1
        ihandle = Jhandle
        PrintLine(f2n, "  0")
        PrintLine(f2n, "Insert")
        PrintLine(f2n, "5")
        PrintLine(f2n, Hex(ihandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")
        PrintLine(f2n, "8")
        PrintLine(f2n, blklayer)
        PrintLine(f2n, " 62")
        PrintLine(f2n, blkcolor)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbBlockReference")
        PrintLine(f2n, "2")
        PrintLine(f2n, blkname)
        PrintLine(f2n, "10")
        If XX < 0 Then
            string1 = Str(XX)
        Else
            string1 = Right(Str(XX), Len(Str(XX)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "20")
        If YY < 0 Then
            string1 = Str(YY)
        Else
            string1 = Right(Str(YY), Len(Str(YY)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "30")
        If ZZ < 0 Then
            string1 = Str(ZZ)
        Else
            string1 = Right(Str(ZZ), Len(Str(ZZ)) - 1)
        End If
        PrintLine(f2n, string1)
        ' The scale factors go out exactly as Str formats them, with no trimming. A scale of 1 is
        ' therefore written as " 1", leading space included, unlike the coordinates and rotation.
        string1 = Str(scalx)
        PrintLine(f2n, "41")
        PrintLine(f2n, string1)
        string1 = Str(scaly)
        PrintLine(f2n, "42")
        PrintLine(f2n, string1)
        string1 = Str(scalz)
        PrintLine(f2n, "43")
        PrintLine(f2n, string1)
        string1 = Str(rotation)
        PrintLine(f2n, "50")
        ' Rotation is passed through unchanged and trimmed the same way as the coordinates, so 90
        ' is written as "90".
        If rotation < 0 Then
            string1 = Str(rotation)
        Else
            string1 = Right(Str(rotation), Len(Str(rotation)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "210")
        If xoro < 0 Then
            string1 = Str(xoro)
        Else
            string1 = Right(Str(xoro), Len(Str(xoro)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "220")
        If yoro < 0 Then
            string1 = Str(yoro)
        Else
            string1 = Right(Str(yoro), Len(Str(yoro)) - 1)
        End If
        PrintLine(f2n, string1)
        PrintLine(f2n, "230")
        If zoro < 0 Then
            string1 = Str(zoro)
        Else
            string1 = Right(Str(zoro), Len(Str(zoro)) - 1)
        End If
        PrintLine(f2n, string1)
        ' Jhandle is advanced in the same way as in MakeZ53Add3DFace, so faces and inserts draw
        ' from one handle sequence.
        ihandle = ihandle + 1
        Jhandle = ihandle
    End Function
#End Region

#Region " WriteLine2D, WriteRectangle, WriteArrowPointer, WriteArrowHead "
    ''' <summary>
    ''' Converts a 2D line into a single DXF line through MakeZ52AddLine on myTempFileNo. Both
    ''' endpoints are multiplied by ScaleFactor, narrowed to Single and given Z = 0. The colour
    ''' comes from GetColorFromLayer and the line type from GetACADLineType. The return value is
    ''' never assigned.
    ''' </summary>
    Public Overrides Function WriteLine2D(ByVal inObj As ZENLELIX.NAUtil.Gr2D.cLine2D) As ZENLELIX.NAUtil.Common.FunctionResponse
        Dim myScaleF As Double = ScaleFactor
        With inObj
            Dim myZENLELIXCol As Short = GetColorFromLayer(.DrawProps.Layer, .DrawProps.LineColor)
            Dim myTypeS As String = GetACADLineType(.DrawProps.LineStyle)
            Dim myLayer As String = .DrawProps.Layer
            ' A blank layer name is replaced with "General", so the entity never carries an empty
            ' layer group.
            If myLayer = "" Then
                myLayer = "General"
            End If

            ' For example, with ScaleFactor 2, a line from (1.5, 3) to (4, 0) is written from (3,
            ' 6) to (8, 0).
            MakeZ52AddLine(myTempFileNo, CSng(.Pt1.X * myScaleF), CSng(.Pt1.Y * myScaleF), 0, CSng(.Pt2.X * myScaleF), CSng(.Pt2.Y * myScaleF), 0, myLayer, myZENLELIXCol, myTypeS)
        End With
    End Function

    ''' <summary>
    ''' Builds a cRectangle2D from the first corner and the signed extents (inX2 - inX1, inY2 -
    ''' inY1), wraps it in a polygon and returns WritePolygon2D's result. Corners (1, 2) and (4, 6)
    ''' give extents 3 and 4.
    ''' </summary>
    Public Overrides Function WriteRectangle(ByVal inFmt As ZENLELIX.NAUtil.Gr2D.sDrawProperties, ByVal inX1 As Double, ByVal inY1 As Double, ByVal inX2 As Double, ByVal inY2 As Double) As ZENLELIX.NAUtil.Common.FunctionResponse
        ' This local factor is 1, so the coordinates reach the polygon unscaled. Any scaling is
        ' left to WritePolygon2D.
        Dim MyScaleFactor As Double = 1
        Dim mypoly As New cPolygon2D(New cRectangle2D(inX1 * MyScaleFactor, inY1 * MyScaleFactor, (inX2 - inX1) * MyScaleFactor, (inY2 - inY1) * MyScaleFactor))
        mypoly.DrawProps = inFmt
        Return Me.WritePolygon2D(mypoly)
    End Function

    ''' <summary>
    ''' Draws a leader through three points and then an arrow head at inPt3. The head is oriented by
    ''' the angle of the last segment, inPt2 to inPt3. Both branches below make the same call and
    ''' differ only in the side flag.
    ''' </summary>
    Public Overrides Function WriteArrowPointer(ByVal inPt1 As ZENLELIX.NAUtil.Gr2D.sPoint2D, ByVal inPt2 As ZENLELIX.NAUtil.Gr2D.sPoint2D, ByVal inPt3 As ZENLELIX.NAUtil.Gr2D.sPoint2D, ByVal inArrow As ZENLELIX.NAUtil.Gr2D.sArrowHead, ByVal inFmt As ZENLELIX.NAUtil.Gr2D.sDrawProperties) As ZENLELIX.NAUtil.Common.FunctionResponse
        Dim LeftOrRight As Boolean
        Dim ArrowLine As New cLine2D(inPt2, inPt3)
        Dim myangle As Double = ArrowLine.AngleDeg
        Dim myPL As New cPolyLine2D(3)
        myPL.Points(1) = inPt1
        myPL.Points(2) = inPt2
        myPL.Points(3) = inPt3
        myPL.DrawProps = inFmt
        Me.WritePolyline2D(myPL)
        ' The flag is True only for angles strictly between 170 and 190, or exactly 0 or 360. A
        ' final segment at 180 degrees sets it, while 90 degrees, or a near-horizontal 0.5
        ' degrees, clears it.
        If ((myangle > 170.0# And myangle < 190.0#) Or myangle = 360.0# Or myangle = 0.0#) Then
            LeftOrRight = True
            Me.WriteArrowHead(inArrow, inPt3, LeftOrRight, myangle, inFmt)
        Else
            LeftOrRight = False
            Me.WriteArrowHead(inArrow, inPt3, LeftOrRight, myangle, inFmt)
        End If

    End Function

    ''' <summary>
    ''' Draws one arrow head symbol with its tip at InPoint. Each shape is first built in local
    ''' coordinates, with the tip at the origin and the body spreading along +X by up to xs and
    ''' across Y by ys/2 either side. It is then flipped with Rotate(-1, 0) when isLeftSide is
    ''' False, rotated by -inAngle, moved to InPoint and written. The return value is never
    ''' assigned.
    ''' </summary>
    Public Overrides Function WriteArrowHead(ByVal inAr As ZENLELIX.NAUtil.Gr2D.sArrowHead, ByRef InPoint As ZENLELIX.NAUtil.Gr2D.sPoint2D, ByRef isLeftSide As Boolean, ByRef inAngle As Double, ByVal inFmt As ZENLELIX.NAUtil.Gr2D.sDrawProperties) As Boolean
        ' For the None type, nothing is drawn and the function returns False.
        If inAr.HeadType = ZENLELIX.NAUtil.Common.eArrowHeadTypes.None Then Exit Function

        Dim lin As New cLines2D
        Dim pts As New cPoints2D
        Dim dxfpts As New cPoints2D

        Dim i1 As Integer
        Dim myScaleFactor As Double = ScaleFactor
        ' i1 is still 0 here, so each collection starts with only slot 0. Every later test treats
        ' an upper bound of 0 as empty, because real shapes fill slots from 1.
        ReDim lin.Lines(i1)
        ReDim pts.Points(i1)
        ReDim dxfpts.Points(i1)

        Dim xs As Double   ' width of symbol
        Dim ys As Double  ' height of symbol
        ' The symbol size is divided by ScaleFactor because WriteLine2D multiplies by ScaleFactor
        ' again. Heads drawn as lines therefore come out at Scale * GetSymbolSize in output units.
        ' For example, ScaleY 1, symbol size 2.5 and ScaleFactor 10 give ys = 0.25, which is
        ' written as 2.5.
        ys = inAr.ScaleY * GetSymbolSize / myScaleFactor
        xs = inAr.ScaleX * GetSymbolSize / myScaleFactor

        ' Each type fills exactly one collection. Line types use lin, the two open chevrons use
        ' dxfpts, and the closed shapes use pts. Circle fills none and is drawn at the end.
        Select Case inAr.HeadType
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Tick
                i1 = 1
                ReDim lin.Lines(i1)
                lin.Lines(i1) = New cLine2D(0.0#, -(ys * 0.5), 0.0#, ys * 0.5)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Slash
                i1 = 1
                ReDim lin.Lines(i1)
                lin.Lines(i1) = New cLine2D(xs * 0.5, -(ys * 0.5), -(xs * 0.5), ys * 0.5)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.BackSlash
                i1 = 1
                ReDim lin.Lines(i1)
                lin.Lines(i1) = New cLine2D(-(xs * 0.5), -(ys * 0.5), xs * 0.5, ys * 0.5)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.HalfUp
                i1 = 1
                ReDim lin.Lines(i1)
                lin.Lines(i1) = New cLine2D(0.0#, 0.0#, xs * 0.75, ys * 0.75)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.HalfDn
                i1 = 1
                ReDim lin.Lines(i1)
                lin.Lines(i1) = New cLine2D(0.0#, 0.0#, xs * 0.75, -(ys * 0.75))
            ' Simple runs barb (xs, -ys/2), then tip, then barb (xs, ys/2), so joining consecutive
            ' points draws the two sides of an open arrow. SimpleShort uses half the length.
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Simple
                i1 = 3
                ReDim dxfpts.Points(i1)
                dxfpts.Points(1) = New sPoint2D(xs, -(ys / 2))
                dxfpts.Points(2) = New sPoint2D(0.0#, 0.0#)
                dxfpts.Points(3) = New sPoint2D(xs, ys / 2)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.SimpleShort
                i1 = 3
                ReDim dxfpts.Points(i1)
                dxfpts.Points(1) = New sPoint2D(xs * 0.5, -(ys / 2))
                dxfpts.Points(2) = New sPoint2D(0.0#, 0.0#)
                dxfpts.Points(3) = New sPoint2D(xs * 0.5, ys / 2)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Parallel
                i1 = 2
                ReDim lin.Lines(i1)
                lin.Lines(1) = New cLine2D(0.0#, -(ys / 2), xs, -(ys / 2))
                lin.Lines(2) = New cLine2D(0.0#, ys / 2, xs, ys / 2)
            ' Square is centred on the tip point, unlike the other shapes, which start from the
            ' tip.
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Square
                i1 = 4
                ReDim pts.Points(i1)
                pts.Points(1) = New sPoint2D(-xs * 0.5, -(ys / 2))
                pts.Points(2) = New sPoint2D(-xs * 0.5, ys / 2)
                pts.Points(3) = New sPoint2D(xs * 0.5, ys / 2)
                pts.Points(4) = New sPoint2D(xs * 0.5, -(ys / 2))
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.Triangle
                i1 = 4
                ReDim pts.Points(i1)
                pts.Points(1) = New sPoint2D(0, 0)
                pts.Points(2) = New sPoint2D(xs, -(ys / 2))
                pts.Points(3) = New sPoint2D(xs, ys / 2)
                ' The tip is repeated as the last point, so the triangle's outline ends where it
                ' starts.
                pts.Points(4) = New sPoint2D(0, 0)
            Case ZENLELIX.NAUtil.Common.eArrowHeadTypes.TriangleShort
                i1 = 4
                ReDim pts.Points(i1)
                pts.Points(1) = New sPoint2D(0.0#, 0.0#)
                pts.Points(2) = New sPoint2D(xs * 0.5, -(ys / 2))
                pts.Points(3) = New sPoint2D(xs * 0.5, ys / 2)
                pts.Points(4) = New sPoint2D(0.0#, 0.0#)
        End Select

        ' All three collections get the same flip, including empty ones, so the chosen collection
        ' is transformed whatever the head type.
        If isLeftSide = False Then
            lin.Rotate(-1, 0)
            pts.Rotate(-1, 0)
            dxfpts.Rotate(-1, 0)
        End If

        ' The open-chevron path takes priority. When it runs, lin is never drawn, which is
        ' harmless because no type fills both.
        If dxfpts.Count > 0 Then
            dxfpts.Rotate(-inAngle)
            dxfpts.Move(InPoint.X, InPoint.Y)
            ' Each point is joined to the next by its own line, and every segment goes through
            ' WriteLine2D and its scaling.
            For ii As Integer = 1 To dxfpts.Count - 1
                Dim mylin As New cLine2D(dxfpts(ii).X, dxfpts(ii).Y, dxfpts(ii + 1).X, dxfpts(ii + 1).Y)
                mylin.DrawProps = inFmt
                Me.WriteLine2D(mylin)
            Next
        Else
            lin.Rotate(-inAngle)
            lin.Move(InPoint.X, InPoint.Y)
            ' For polygon and circle types, lin still has only slot 0, so this loop runs zero
            ' times.
            i1 = UBound(lin.Lines)
            For Z As Integer = 1 To i1
                Dim tmp As cLine2D = lin.Lines(Z)
                tmp.DrawProps = inFmt
                Me.WriteLine2D(tmp)
            Next Z
        End If


        ' Closed shapes are written as one polygon through WritePolygon2D, rotated and moved like
        ' the line shapes.
        If UBound(pts.Points) > 0 Then
            Dim mypop As New cPolygon2D With {.Points = pts}
            mypop.DrawProps = inFmt
            mypop.Rotate(-inAngle)
            mypop.Move(InPoint.X, InPoint.Y)
            Me.WritePolygon2D(mypop)
        End If

        ' The circle is centred on InPoint with a diameter of xs (radius xs/2). It is drawn
        ' without rotation or flipping, since a circle is unaffected by either.
        If inAr.HeadType = ZENLELIX.NAUtil.Common.eArrowHeadTypes.Circle Then
            Dim rad As Single = xs
            Me.WriteCircle2D(InPoint, rad / 2.0F, inFmt)
        End If


    End Function
#End Region

End Class
