' Represents a circular arc by its center C0, its Radius, a start angle and a signed sweep angle
' in degrees, with positive angles counterclockwise when converted to points. The angles are
' either given directly or derived from three points by GenerateArcData. GenerateArcData finds the
' circle through the points with FindCircle, then classifies the point angles from CalCulateAngle2
' to choose the start and the direction. GetPointAtFraction holds the angle-to-point formula; the
' GetPoints overloads build polylines either by target spacing or by point count. Draw2D passes
' the same angles to GDI+ DrawArc, negated, while the shared GenPoints overloads build small arcs
' about the origin.
Option Explicit On

Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.xUnits
Imports Microsoft.VisualBasic

Namespace Gr2D
Public Class cCircularArc
    Implements iGraphicEntity2D
    Public P0 As sPoint2D
    ''' <summary>
    ''' P1, P2 and P3 are the three defining points; GenerateArcData treats P1 and P2 as the ends
    ''' and P3 as a point the arc passes through.
    ''' </summary>
    Public P1 As sPoint2D
    Public P2 As sPoint2D
    Public P3 As sPoint2D
    Public P4 As sPoint2D
    ''' <summary>
    ''' Center of the arc; GenerateArcData overwrites it, and drawing, GetRectangleF and every point
    ''' generator measure from it.
    ''' </summary>
    Public C0 As sPoint2D
    Public Radius As Double
    ''' <summary>
    ''' Degrees, with 0 along +X; GetPointAtFraction treats increasing angle as counterclockwise.
    ''' </summary>
    Public StartAngle As Double
    ''' <summary>
    ''' Signed degrees: positive values run counterclockwise from StartAngle and negative values
    ''' clockwise; ArcLength and GetEndAngle keep the sign.
    ''' </summary>
    Public SweepAngle As Double
    Public SegXBefore As Double
    Public SegXAfter As Double

    'arrowheads
    Public myArrowEnd As sArrowHead
    Public myArrowStart As sArrowHead

    'properties
    Public myTextProp As sTextProperties
    Public Drawprops As sDrawProperties


    Public Sub New()
        Me.New(inDoInitialize:=True)
    End Sub

    ''' <summary>
    ''' Sets every point to its default value and sets the default draw properties; Radius and both
    ''' angles stay 0.
    ''' </summary>
    Public Sub New(ByVal inDoInitialize As Boolean)
        P0 = New sPoint2D(0, 0)
        C0 = New sPoint2D(0, 0)
        P1 = New sPoint2D()
        P2 = New sPoint2D()
        P3 = New sPoint2D()
        P4 = New sPoint2D()
        Drawprops = New sDrawProperties(Color.DarkRed, 1.0, Color.DarkSeaGreen, True, True)
    End Sub

    ''' <summary>
    ''' C0 is reset first; GenerateArcData then fills it in, along with Radius, StartAngle and
    ''' SweepAngle.
    ''' </summary>
    Public Sub New(ByVal inP1 As sPoint2D, ByVal inP2 As sPoint2D, ByVal inP3 As sPoint2D)
        Me.New(inDoInitialize:=True)
        P1 = inP1
        P2 = inP2
        P3 = inP3
        C0 = New sPoint2D()
        GenerateArcData()
    End Sub
    ''' <summary>
    ''' P1 and P2 stay at their default values here; GetPoints(inDL) computes its first and last
    ''' points from the angles.
    ''' </summary>
    Public Sub New(ByVal inC0 As sPoint2D, ByVal inRad As Double, ByVal inStartAng As Double, ByVal inSweepAng As Double)
        Me.New(inDoInitialize:=True)
        C0 = inC0
        Radius = inRad
        StartAngle = inStartAng
        SweepAngle = inSweepAng
    End Sub

#Region "Draw2D"
    ''' <summary>
    ''' The corner (C0.X - Radius, C0.Y + Radius) becomes the rectangle's origin and (C0.X + Radius,
    ''' C0.Y - Radius) its opposite corner. The projected height is therefore positive when the
    ''' viewer maps larger Y higher on screen.
    ''' </summary>
    Public Sub Draw2D(ByVal inPaper As System.Drawing.Graphics, ByVal inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
        Dim myRect As Rectangle
        Dim myX As Double
        Dim myY As Double
        Dim myX2 As Double
        Dim myY2 As Double
        Dim myProps As sDrawProperties
        Dim myPen As Pen

        myX = C0.X - Radius
        myY = C0.Y + Radius
        myX2 = C0.X + Radius
        myY2 = C0.Y - Radius
        With inViewer
            myRect.X = .ProjectedToDeviceX(myX)
            myRect.Y = .ProjectedToDeviceY(myY)
            myRect.Width = .ProjectedToDeviceX(myX2) - myRect.X
            myRect.Height = .ProjectedToDeviceY(myY2) - myRect.Y
        End With

        myProps = Drawprops
        myPen = myProps.GetPen
        Try
            ' GDI+ measures DrawArc angles clockwise on a downward Y axis, so negating both the
            ' start and the sweep keeps a counterclockwise model arc counterclockwise on screen.
            ' Example: start 0 with sweep 180 becomes DrawArc(0, -180), the upper half.
            inPaper.DrawArc(myPen, myRect, CSng(-StartAngle), CSng(-SweepAngle))
        Catch ex As Exception
            ' Drawing failures are caught here and reported through xApp.HandleException only when
            ' xApp.ForTesting is set.
            If xApp.ForTesting Then xApp.HandleException(ex, "A", "Error in ArcDraw", ExceptionActions.ShowMessageAndLog)
        End Try
        ' The pen from GetPen is disposed after the Try block, whether or not DrawArc threw.
        myPen.Dispose()

    End Sub
#End Region

#Region "FindCircle"
    ''' <summary>
    ''' Worked example: A(1,0), B(0,1) and C(-1,0) give bisector directions v1 = (-1,-1) and v2 =
    ''' (1,-1) and a determinant of 2. The result is center (0,0) and radius 1, the distance from
    ''' the center to A.
    ''' </summary>
    Private Sub FindCircle(ByVal ax As Double, ByVal ay As Double,
                           ByVal bx As Double, ByVal by As Double,
                           ByVal cx As Double, ByVal cy As Double,
                           ByRef ox As Double, ByRef oy As Double, ByRef radius As Double)
        'Finds the circle that passes through the three points
        'A=(AX,AY), B=(BX,BY), and C=(CX,CY).
        ' - The center of the circle is equidistant to A, B, and C.
        ' - The set of points equidistant to A and B is the perpendicular bisector of AB.
        ' - Therefore the center lies on the perpendicular bisectors of AB and BC.

        Dim mx1 As Double = (bx + ax) / 2
        Dim my1 As Double = (by + ay) / 2
        Dim vx1 As Double
        ' v1 is AB turned a quarter turn, which is the direction of AB's bisector through (mx1,
        ' my1); v2 is built the same way for BC.
        Dim vy1 As Double = bx - ax
        vx1 = -(by - ay)
        Dim mx2 As Double = (cx + bx) / 2
        Dim my2 As Double = (cy + by) / 2
        Dim vx2 As Double
        Dim vy2 As Double = cx - bx
        vx2 = -(cy - by)

        'If v1*v2 = 0 Then the points are degenerate and lie on a single
        'line.  In this case the center is undefined.
        If vx1 * vy2 - vy1 * vx2 = 0.0 Then
            ' Only an exact zero counts as collinear: the center then falls back to A with radius
            ' 0, and no error is raised. Nearly collinear points give a very distant center and a
            ' large radius.
            ox = ax
            oy = ay
            radius = 0.0#
            Exit Sub
        End If

        ' The two bisector lines are intersected by solving a 2x2 system; the oy denominator is
        ' the negated ox denominator to match its rearranged numerator.
        ox = (my1 * vx1 * vx2 + mx2 * vx1 * vy2 - mx1 * vy1 * vx2 - my2 * vx1 * vx2) /
                                   (vx1 * vy2 - vy1 * vx2)
        oy = (mx1 * vy1 * vy2 + my2 * vy1 * vx2 - my1 * vx1 * vy2 - mx2 * vy1 * vy2) /
                                   (vy1 * vx2 - vx1 * vy2)

        Dim Ox1 = ox - ax
        Dim Oy1 = oy - ay
        radius = Math.Sqrt(Ox1 * Ox1 + Oy1 * Oy1)
    End Sub

    ''' <summary>
    ''' Returns the polar angle of (xDiff, yDiff) in radians, in the range 0 to just under 2π, built
    ''' from Atan with quadrant corrections. (0,0) returns 0, because the yDiff = 0 branch runs
    ''' after the xDiff = 0 branch and overrides its π/2. Example: (-1, 1) gives Atan(-1) = -π/4,
    ''' which the second-quadrant rule turns into π - π/4 = 3π/4.
    ''' </summary>
    Private Function CalCulateAngle2(xDiff As Double, yDiff As Double) As Double

        Dim myAngle As Double
        Dim myRad As Double
        myRad = System.Math.PI

        If xDiff = 0 Then
            If yDiff >= 0 Then
                myAngle = myRad / 2
            Else
                myAngle = (myRad / 2) * 3
            End If
        End If

        If yDiff = 0 Then
            If xDiff >= 0 Then
                myAngle = 0
            Else
                myAngle = myRad
            End If
        End If

        If xDiff <> 0 And yDiff <> 0 Then
            myAngle = System.Math.Atan(yDiff / xDiff)
            If xDiff > 0 And yDiff > 0 Then
                myAngle = System.Math.Abs(myAngle)
            End If
            If xDiff < 0 And yDiff > 0 Then
                myAngle = myRad - System.Math.Abs(myAngle)
            End If
            If xDiff < 0 And yDiff < 0 Then
                myAngle = myRad + System.Math.Abs(myAngle)
            End If
            If xDiff > 0 And yDiff < 0 Then
                myAngle = (2 * myRad) - System.Math.Abs(myAngle)
            End If
        End If

        Return myAngle
    End Function
#End Region

    ''' <summary>
    ''' Interpolates the angle linearly: 0 gives the start point, 1 the end point, and values
    ''' outside 0 to 1 continue along the circle. Example: start 30, sweep 60 and fraction 0.5 give
    ''' 60 degrees, that is C0 + Radius·(cos 60°, sin 60°).
    ''' </summary>
    Public Function GetPointAtFraction(ByVal inDL As Double) As sPoint2D
        Dim myAng As Double

        GetPointAtFraction = New sPoint2D()

        myAng = StartAngle + inDL * SweepAngle
        GetPointAtFraction.X = C0.X + (Radius * Math.Cos((myAng * Math.PI / 180)))
        GetPointAtFraction.Y = C0.Y + (Radius * Math.Sin((myAng * Math.PI / 180)))

    End Function

    ''' <summary>
    ''' inDL is the target spacing along the arc; myRad holds the arc length, and when that is
    ''' shorter than inDL an empty cPoints2D(0) is returned.
    ''' </summary>
    Public Overloads Function GetPoints(ByVal inDL As Double) As cPoints2D
        Dim myRad As Double
        Dim myNPts As Integer = 0
        myRad = Radius * Math.Abs(SweepAngle) * Math.PI / 180

        If myRad < inDL Then
            GetPoints = New cPoints2D(0) : Exit Function
        End If

        Dim mySegPerInch As Integer = 2
        Dim myMaxSegs As Integer
        Dim myNSegs As Integer
        Dim myDAng As Double
        ' The Double results are converted to Integer by VB's implicit conversion, which rounds to
        ' the nearest integer, with ties going to even.
        myMaxSegs = myRad / inDL
        If System.Math.Abs(myRad - (mySegPerInch * inDL)) > 0.1 Then myMaxSegs += 1
        ' Aims for about one segment per 3 degrees of sweep, then clamps to at least 2 and at most
        ' the spacing limit in myMaxSegs.
        myNSegs = Math.Abs(SweepAngle / 3)
        If myNSegs < mySegPerInch Then myNSegs = mySegPerInch
        If myNSegs > myMaxSegs Then myNSegs = myMaxSegs

        myDAng = SweepAngle / myNSegs
        ' From here on myNSegs counts interior points only. Example: Radius 10, sweep 90, inDL 1
        ' give an arc length of 15.708 and a myMaxSegs of 16 + 1 = 17. The 3-degree rule asks for
        ' 30, which is clamped to 17, so myDAng ≈ 5.294, 16 interior points are made and 18 points
        ' result in total.
        myNSegs -= 1
        myNPts = myNSegs + 2
        Dim myPoints As New cPoints2D(myNSegs)
        Dim N As Integer = 0
        ' The loop bound depends on accumulated floating-point steps and can stop one iteration
        ' early. Each angle is therefore rebuilt from N, and the block after the loop adds the
        ' final interior point when exactly one is missing.
        For myAng As Double = StartAngle + myDAng To StartAngle + SweepAngle - myDAng Step myDAng
            N += 1
            Dim myAng1 As Double = StartAngle + myDAng * N
            If N > myNSegs Then Exit For
            myPoints.Points(N).X = C0.X + (Radius * Math.Cos((myAng1 * Math.PI / 180)))
            myPoints.Points(N).Y = C0.Y + (Radius * Math.Sin((myAng1 * Math.PI / 180)))
        Next
        If N <> myNSegs Then
            If N = myNSegs - 1 Then
                N += 1
                Dim myAng As Double = StartAngle + SweepAngle - myDAng
                myPoints.Points(N).X = C0.X + (Radius * Math.Cos((myAng * Math.PI / 180)))
                myPoints.Points(N).Y = C0.Y + (Radius * Math.Sin((myAng * Math.PI / 180)))
            End If
            myNPts = N
        Else
            'myNSegs is unchanged
            myNPts = myNSegs
        End If

        myNPts += +2 'to take into account the start and end points.

        ' The shift runs from the top index downward, so each point is copied before its slot is
        ' reused.
        ReDim Preserve myPoints.Points(myNPts)

        'move the points up to make room for the start point
        For J As Integer = myNPts - 2 To 1 Step -1
            myPoints.Points(J + 1) = myPoints.Points(J)
        Next J
        ' The ends are computed from the start and end angles.
        myPoints.Points(1) = GetPointAtFraction(0)
        myPoints.Points(myNPts) = GetPointAtFraction(1)
        GetPoints = myPoints


    End Function

    ''' <summary>
    ''' Places inNPts evenly spaced points; each excluded end adds one extra step whose point is
    ''' skipped. Example: 3 points with both ends excluded split the sweep into 4 steps at fractions
    ''' 1/4, 2/4 and 3/4. With both ends included the sweep takes 2 steps at 0, 1/2 and 1. Fewer
    ''' than 2 points give an empty result.
    ''' </summary>
    Public Overloads Function GetPoints(ByVal inNPts As Integer,
                                        ByVal inInclStart As Boolean,
                                        ByVal inInclEnd As Boolean) As cPoints2D
        Dim myRad As Double
        Dim myDAng As Double
        Dim myNSegs As Integer
        Dim myNSt As Integer
        Dim myNEn As Integer
        Dim N As Integer
        Dim myAng As Double
        Dim [iN] As Integer

        If inNPts < 2 Then
            GetPoints = New cPoints2D(0)
            Exit Function
        End If
        myRad = Radius * Math.Abs(SweepAngle) * Math.PI / 180
        GetPoints = New cPoints2D(inNPts)

        myNSegs = inNPts - 1
        myNSt = 0
        myNEn = 0
        If Not inInclStart Then myNSt = 1
        If Not inInclEnd Then myNEn = 1
        myNSegs = myNSegs + myNSt + myNEn
        myDAng = SweepAngle / myNSegs

        GetPoints = New cPoints2D(inNPts)

        N = 0
        ' The range from myNSt to myNSegs - myNEn always gives exactly inNPts iterations, which
        ' fill Points(1) to Points(inNPts).
        For [iN] = myNSt To myNSegs - myNEn
            N = N + 1
            myAng = StartAngle + myDAng * [iN]
            GetPoints.Points(N).X = C0.X + (Radius * Math.Cos((myAng * Math.PI / 180)))
            GetPoints.Points(N).Y = C0.Y + (Radius * Math.Sin((myAng * Math.PI / 180)))
        Next [iN]
    End Function

    ''' <summary>
    ''' Builds an arc of radius inR about the origin, starting on +X and sweeping inAngle degrees.
    ''' Because inNDiv is forced to 2, it always returns three OnArc points, at 0, inAngle/2 and
    ''' inAngle, in slots 1 to 3; slot 0 is left unset.
    ''' </summary>
    Public Shared Function GenPoints(ByVal inR As Double, ByVal inAngle As Double, ByVal inNDiv As Integer) As sPoint2D()
        Dim myPoints() As sPoint2D
        Dim myDA As Double
        Dim N As Integer

        'For test to see if it works, we make all arc again 2 divs for the differential shortening and frame point loads
        inNDiv = 2
        ReDim myPoints(inNDiv + 1)
        myDA = inAngle / inNDiv
        For N = 1 To inNDiv + 1
            Dim myAng As Double = xApp.DegToRad((N - 1) * myDA)
            myPoints(N).X = inR * Math.Cos(myAng)
            myPoints(N).Y = inR * Math.Sin(myAng)
            myPoints(N).OnArc = True
        Next
        Return myPoints
    End Function

    ''' <summary>
    ''' Returns the same three arc points, with optional straight points before and after them that
    ''' are not flagged OnArc. When inDL1 &gt; 0, the point (inR, -inDL1) lies on the start tangent,
    ''' inDL1 from the arc start. When inDL2 &gt; 0, the point (inR, inDL2) is passed to
    ''' sPoint2D.Rotate with the negated sweep. With both lengths positive the result fills slots 1
    ''' to 5.
    ''' </summary>
    Public Shared Function GenPoints(ByVal inR As Double, ByVal inAngle As Double,
                                     ByVal inDL1 As Double, ByVal inDL2 As Double, ByVal inNDiv As Integer) As sPoint2D()
        Dim myPoints() As sPoint2D
        Dim myDA As Double
        Dim N As Integer
        Dim myNEnd As Integer

        'For test to see if it works, we make all arc again 2 divs for the differential shortening and frame point loads
        inNDiv = 2
        myNEnd = inNDiv + 1
        If inDL1 > 0 Then myNEnd += 1
        If inDL2 > 0 Then myNEnd += 1

        ' Slots 1 to myNEnd are created before they are filled; only slot 0 keeps its default.
        ReDim myPoints(myNEnd)
        For iPt As Integer = 1 To myNEnd
            myPoints(iPt) = New sPoint2D()
        Next


        myDA = inAngle / inNDiv
        N = 0
        If inDL1 > 0 Then
            N = N + 1
            myPoints(N).X = inR
            myPoints(N).Y = -inDL1
        End If
        For i As Integer = 1 To inNDiv + 1
            N = N + 1
            Dim myAng As Double = xApp.DegToRad((i - 1) * myDA)
            myPoints(N).X = inR * Math.Cos(myAng)
            myPoints(N).Y = inR * Math.Sin(myAng)
            myPoints(N).OnArc = True
        Next
        If inDL2 > 0 Then
            N = N + 1
            Dim myAng As Double = inNDiv * myDA
            myPoints(N).X = inR
            myPoints(N).Y = inDL2
            myPoints(N).Rotate(-myAng)
        End If

        Return myPoints

    End Function

#Region "Clipping"
    Public Sub Clip(ByVal inBounds As sBounds2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
    End Sub

    Public Sub Clip(ByVal inPg As cPolygon2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

    End Sub

    Public Sub Clip(ByVal inRect As cRectangle2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
    End Sub
#End Region

    Public Sub FlipAboutAxis(inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis

    End Sub

    Public Sub FlipAboutLine(ByVal inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine
    End Sub

    Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
        Dim myBounds As sBounds2D


        'return value
        GetBounds = myBounds
    End Function

    Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds
    End Sub

    Public Sub AlignFromOriginToLine(ByVal inLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine
        Rotate(-inLine.AngleDeg)
        Move(inLine.Pt1.X, inLine.Pt1.Y)
    End Sub

    Public Sub AlignFromLineToOrigin(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin
        Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y)
        Rotate(inRefLine.AngleDeg)
    End Sub

    Public Function WriteToGraphicFile(ByVal inGRF As cGraphicFileWriter) As FunctionResponse _
        Implements iGraphicEntity2D.WriteToGraphicFile
        Return Nothing
    End Function

    Public Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer) Implements iGraphicEntity2D.WriteToXML

    End Sub

    Public Function ReadFromGraphicFile(ByVal inGRF As cGraphicFileReader) As FunctionResponse _
        Implements iGraphicEntity2D.ReadFromGraphicFile

        Return Nothing
    End Function

    Public Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String) Implements iGraphicEntity2D.ReadFromXML

    End Sub

    Public Sub Move(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Move
    End Sub

    Public Sub Rotate(ByVal inAngle As Double) Implements iGraphicEntity2D.Rotate
    End Sub

    Public Sub Rotate(ByVal inCX As Double, ByVal inCY As Double) Implements iGraphicEntity2D.Rotate

    End Sub

    Public Sub Scale(ByVal inDx As Double, ByVal inDy As Double) Implements iGraphicEntity2D.Scale
    End Sub

    Public Sub ScaleToFitInRectangle(ByVal inRect As cRectangle2D, ByVal inKeepAspect As Boolean) Implements iGraphicEntity2D.ScaleToFitInRectangle
    End Sub

    Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean Implements iGraphicEntity2D.SelectAtPoint
        Return False
    End Function

    Public Function SelectInRectangle(ByVal inRect As cRectangle2D) As Boolean Implements iGraphicEntity2D.SelectInRectangle
        Dim Result As Boolean
        Return Result
    End Function

#Region "    Public Function GetExtent(ByVal inViewer As cGraphicViewer) As RECT"
    ''' <summary>
    ''' Returns the device-space bounding square of the circle enlarged by inOffset, which shrinks
    ''' it when negative. The height is taken as an absolute value, so it is positive for either
    ''' viewer Y direction. When Radius + inOffset is not positive, the result is the default
    ''' RectangleF, with every member zero.
    ''' </summary>
    Public Function GetRectangleF(ByVal inViewer As cGraphicViewerGDI, ByVal inOffset As Double) As RectangleF
        Dim myRadius As Double
        Dim myR2 As Double
        myR2 = Me.Radius + inOffset

        myRadius = myR2

        If myRadius > 0 Then
            Dim myCX As Double
            Dim myCY As Double
            Dim myX1 As Double
            Dim myY1 As Double
            Dim myX2 As Double
            Dim myY2 As Double
            myCX = Me.C0.X
            myCY = Me.C0.Y
            myX1 = myCX - myRadius
            myY1 = myCY + myRadius
            myX2 = myCX + myRadius
            myY2 = myCY - myRadius
            With inViewer
                GetRectangleF.X = .ProjectedToDeviceX(myX1)
                GetRectangleF.Y = .ProjectedToDeviceY(myY1)
                GetRectangleF.Width = .ProjectedToDeviceX(myX2) - GetRectangleF.X
                GetRectangleF.Height = System.Math.Abs(.ProjectedToDeviceY(myY2) - GetRectangleF.Y)
            End With
        End If
    End Function
#End Region 'Get Extents

    Public Sub CopyCurrentToPrevious(ByVal inDx As Double, ByVal inDy As Double) _
        Implements iGraphicEntity2D.CopyCurrentToPrevious

    End Sub

#Region "    GenerateArcDataMarch2010()"
    ''' <summary>
    ''' Finds the circle, then moves the three points in myPts relative to the center and rotates
    ''' them by the cosine and sine of P1's angle. It then reads P2's and P3's angles in degrees. If
    ''' P2's angle is smaller than P3's, the sweep becomes 360 minus P2's angle and the start moves
    ''' back by that amount. Otherwise the sweep is P2's angle and the start is P1's angle.
    ''' </summary>
    Public Sub GenerateArcDataMarch2010()
        ' C0.X, C0.Y and Radius receive their values through FindCircle's ByRef parameters.
        FindCircle(P1.X, P1.Y, P2.X, P2.Y, P3.X, P3.Y, C0.X, C0.Y, Radius)

        '************************
        'Get offsets of the points

        Dim myPts(3) As sPoint2D

        myPts(1) = P1
        myPts(2) = P2
        myPts(3) = P3

        For i As Integer = 1 To 3
            myPts(i).Move(-C0.X, -C0.Y)
        Next

        Dim myRot As Double
        Dim myC As Double
        Dim myS As Double
        Dim myPtR2 As Double
        Dim myPtR3 As Double

        myRot = xApp.CalculateAngle2D(myPts(1).X, myPts(1).Y)
        myC = Math.Cos(myRot)
        myS = Math.Sin(myRot)

        For i As Integer = 1 To 3
            myPts(i).Rotate(myC, myS)
        Next

        myRot = xApp.RadToDeg(myRot)
        myPtR2 = xApp.RadToDeg(xApp.CalculateAngle2D(myPts(2).X, myPts(2).Y))
        myPtR3 = xApp.RadToDeg(xApp.CalculateAngle2D(myPts(3).X, myPts(3).Y))

        If myPtR2 < myPtR3 Then
            myPtR2 = 360 - myPtR2
            SweepAngle = myPtR2
            StartAngle = myRot - myPtR2
        Else
            SweepAngle = myPtR2
            StartAngle = myRot
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Measures each point's angle clockwise, as 360 minus its polar angle in degrees, which falls
    ''' in (0, 360]. After the two end angles are sorted, P3 decides whether the arc runs directly
    ''' between them or wraps through 360. The result is then converted back to a counterclockwise
    ''' start and a signed sweep.
    ''' </summary>
    Public Sub GenerateArcData()
        Dim ax As Double
        Dim ay As Double
        Dim bx As Double
        Dim by As Double
        Dim cx As Double
        Dim cy As Double
        ax = P1.X
        ay = P1.Y
        bx = P2.X
        by = P2.Y
        cx = P3.X
        cy = P3.Y
        Dim ox As Double
        Dim oy As Double
        FindCircle(ax, ay, bx, by, cx, cy, ox, oy, Radius)
        ' These locals shadow the StartAngle and SweepAngle fields, so the fields can be reached
        ' only through Me; the local SweepAngle holds P2's angle.
        Dim StartAngle As Double
        Dim SweepAngle As Double
        Dim EndAngle As Double
        StartAngle = 360 - CalCulateAngle2(ax - ox, ay - oy) * 180 / Math.PI
        SweepAngle = 360 - CalCulateAngle2(bx - ox, by - oy) * 180 / Math.PI
        EndAngle = 360 - CalCulateAngle2(cx - ox, cy - oy) * 180 / Math.PI

        Dim myBool As Boolean
        If SweepAngle < StartAngle Then
            Dim myX As Double
            myX = SweepAngle
            SweepAngle = StartAngle
            StartAngle = myX
            myBool = True
        End If

        ' P3 lying outside the sorted range means the arc through it wraps past 360. The arc then
        ' starts at the larger angle and spans 360 minus the gap between the two ends. This
        ' toggles myBool, which also records the swap.
        If EndAngle > StartAngle And EndAngle > SweepAngle Then
            Me.StartAngle = SweepAngle
            Me.SweepAngle = 360 - SweepAngle + StartAngle
            myBool = Not myBool
        ElseIf EndAngle < StartAngle And EndAngle < SweepAngle Then
            Me.StartAngle = SweepAngle
            Me.SweepAngle = 360 - SweepAngle + StartAngle
            myBool = Not myBool
        Else
            Me.StartAngle = StartAngle
            Me.SweepAngle = SweepAngle - StartAngle
        End If

        ' Worked example: P1 (1,0), P2 (-1,0) and P3 (0,1) about (0,0) give angles 360, 180 and
        ' 270. The ends are swapped to 180 and 360, P3 lies between them, and the arc gets start
        ' 180 and sweep 180. Conversion gives start 180 and sweep -180, and the swap flag reverses
        ' this to start 0 and sweep 180: counterclockwise from P1 through P3 to P2.
        Me.StartAngle = 360 - Me.StartAngle
        Me.SweepAngle = -Me.SweepAngle
        If myBool Then
            Me.StartAngle = Me.StartAngle + Me.SweepAngle
            Me.SweepAngle = -Me.SweepAngle
        End If

        ' The center is stored only after every angle has been measured from the local ox and oy.
        C0.X = ox
        C0.Y = oy

    End Sub

    Public Property ArrowEnd As sArrowHead _
        Implements iGraphicEntity2D.ArrowEnd
        Get
            ArrowEnd = myArrowEnd
        End Get
        Set(ByVal Value As sArrowHead)
            myArrowEnd = Value
        End Set
    End Property

    Public Property ArrowStart As sArrowHead _
        Implements iGraphicEntity2D.ArrowStart
        Get
            ArrowStart = myArrowStart
        End Get
        Set(ByVal Value As sArrowHead)
            myArrowStart = Value
        End Set
    End Property

    Public Property DisplayTag As String Implements iGraphicEntity2D.DisplayTag
        Get
            DisplayTag = ""
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes Drawprops, the same value that Draw2D uses for its pen.
    ''' </summary>
    Public Property DrawProperties As sDrawProperties _
        Implements iGraphicEntity2D.DrawProperties
        Get
            DrawProperties = Drawprops
        End Get
        Set(ByVal value As sDrawProperties)
            Drawprops = value
        End Set
    End Property

    Public Property Edited As Boolean
        Get
            Edited = Nothing
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property IsAlive() As Boolean Implements iGraphicEntity2D.IsAlive
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property Tag As String
        Get
            Tag = ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property TextProperties As sTextProperties _
        Implements iGraphicEntity2D.TextProperties
        Get
            TextProperties = myTextProp
        End Get
        Set(ByVal value As sTextProperties)
            myTextProp = value
        End Set
    End Property

    ''' <summary>
    ''' Each point is copied through its own Duplicate call; the numeric fields and Drawprops are
    ''' assigned directly.
    ''' </summary>
    Public Function Duplicate() As cCircularArc
        Duplicate = New cCircularArc()
        With Duplicate
            .P0 = Me.P0.Duplicate
            .P1 = Me.P1.Duplicate
            .P2 = Me.P2.Duplicate
            .P3 = Me.P3.Duplicate
            .P4 = Me.P4.Duplicate
            .C0 = Me.C0.Duplicate
            .Radius = Me.Radius
            .StartAngle = Me.StartAngle
            .SweepAngle = Me.SweepAngle
            .SegXBefore = Me.SegXBefore
            .SegXAfter = Me.SegXAfter
            .Drawprops = Me.Drawprops
        End With
    End Function

    ''' <summary>
    ''' Signed like SweepAngle, so a clockwise arc gives a negative length. Example: radius 2 with
    ''' sweep 90 gives π.
    ''' </summary>
    Public Function ArcLength() As Double
        ArcLength = Me.SweepAngle * Me.Radius * Math.PI / 180
    End Function

    ''' <summary>
    ''' The result is not wrapped into 0 to 360: start 30 with sweep -60 returns -30.
    ''' </summary>
    Public Function GetEndAngle() As Double
        GetEndAngle = StartAngle + SweepAngle
    End Function

    Public Function EntityType() As String _
        Implements iGraphicEntity2D.EntityType
        Return ""
    End Function

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

    End Function
End Class
End Namespace
