' Models a circle as a center point P0 and a radius Rad, and implements the 2D graphic-entity
' interface. Draw2D projects the circle's bounding square into device coordinates through the
' viewer, then fills and/or outlines it as an ellipse according to DrawProps. The GetPoints
' overloads turn the whole circle or an angular range of it into a cPoints2D polyline.
' GetPointsOfIntersectionWithLineApprox uses the 32-point closed polyline to find crossings with a
' line, one segment at a time. The Alive field is the state shared with IsAlive.
Option Explicit On

Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.xUnits
Imports Microsoft.VisualBasic

Namespace Gr2D
Public Class cCircle2D
    Implements iGraphicEntity2D
    ''' <summary>
    ''' Center of the circle in model coordinates; Draw2D, both GetPoints overloads and Duplicate
    ''' read it directly.
    ''' </summary>
    Public P0 As sPoint2D
    ''' <summary>
    ''' Radius in the same units as P0; it stays 0 unless a radius constructor or a caller sets it.
    ''' </summary>
    Public Rad As Double
    Public DrawProps As sDrawProperties
    ''' <summary>
    ''' Deletion flag read and written through IsAlive; every constructor sets it to True.
    ''' </summary>
    Public Alive As Boolean

    Public Sub New()
        Me.New(inDoInitialize:=True)
    End Sub

    ''' <summary>
    ''' Puts the center at the origin and sets Alive and the default red/green draw properties; Rad
    ''' keeps its default of 0.
    ''' </summary>
    Public Sub New(ByVal inDoInitialize As Boolean)
        P0 = New sPoint2D(0, 0)
        Alive = True
        DrawProps = New sDrawProperties(Color.DarkRed, 1.0, Color.DarkSeaGreen, True, True)
    End Sub

    ''' <summary>
    ''' Chains to the initializing constructor first so the defaults exist, then sets only the
    ''' radius, leaving the center at the origin.
    ''' </summary>
    Public Sub New(ByVal inR As Double)
        Me.New(inDoInitialize:=True)
        Rad = inR
    End Sub

    ''' <summary>
    ''' Repeats the defaults of the initializing constructor instead of chaining to it, so any new
    ''' default added there must also be added here.
    ''' </summary>
    Public Sub New(ByVal inR As Double, ByVal inX0 As Double, ByVal inY0 As Double)
        Rad = inR
        Alive = True
        DrawProps = New sDrawProperties(Color.DarkRed, 1.0, Color.DarkSeaGreen, True, True)
        P0 = New sPoint2D(inX0, inY0)
    End Sub

#Region "Draw2D: "

    ''' <summary>
    ''' Projects the square from (X-R, Y-R) to (X+R, Y+R) into device space and uses it as the
    ''' ellipse bounds. Width and height are differences of projected coordinates, so their signs
    ''' follow the viewer's axis directions.
    ''' </summary>
    Public Sub Draw2D(ByVal inPaper As System.Drawing.Graphics, ByVal inViewer As cGraphicViewerGDI) Implements iGraphicEntity2D.Draw2D
        Dim myRect As RectangleF
        Dim myPen As Pen
        Dim myBrush As Brush
        myPen = DrawProps.GetPen
        Dim myX As Double
        Dim myY As Double
        Dim myX2 As Double
        Dim myY2 As Double

        myX = P0.X - Rad
        myY = P0.Y - Rad
        myX2 = P0.X + Rad
        myY2 = P0.Y + Rad
        With inViewer
            myRect.X = .ProjectedToDeviceX(myX)
            myRect.Y = .ProjectedToDeviceY(myY)
            myRect.Width = .ProjectedToDeviceX(myX2) - myRect.X
            myRect.Height = .ProjectedToDeviceY(myY2) - myRect.Y
        End With
        ' The fill is drawn before the outline so the outline stays visible on top; the two flags
        ' are independent, so both, either or neither may be drawn.
        If DrawProps.Filled Then
            myBrush = DrawProps.GetBrush
            inPaper.FillEllipse(myBrush, myRect)
        End If
        If DrawProps.Outlined Then
            inPaper.DrawEllipse(myPen, myRect)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Starts from a default-constructed circle and then overwrites all four public fields, so the
    ''' copy's state comes from the source rather than the defaults.
    ''' </summary>
    Public Function Duplicate() As cCircle2D

        Duplicate = New cCircle2D
        With Duplicate
            .P0 = P0
            .Rad = Rad
            .DrawProps = DrawProps
            .Alive = Alive
        End With

    End Function

    ''' <summary>
    ''' Does the steps of AlignFromLineToOrigin in reverse order and with opposite signs: first
    ''' rotate by the negated line angle, then translate by the line's first point.
    ''' </summary>
    Public Sub AlignFromOriginToLine(ByVal inLine As cLine2D) Implements iGraphicEntity2D.AlignFromOriginToLine
        Rotate(-inLine.AngleDeg)
        Move(inLine.Pt1.X, inLine.Pt1.Y)
    End Sub

    ''' <summary>
    ''' The translation by minus the line's first point comes before the rotation by the line angle;
    ''' swapping the two calls gives a different placement.
    ''' </summary>
    Public Sub AlignFromLineToOrigin(ByVal inRefLine As cLine2D) Implements iGraphicEntity2D.AlignFromLineToOrigin
        Move(-inRefLine.Pt1.X, -inRefLine.Pt1.Y)
        Rotate(inRefLine.AngleDeg)
    End Sub

    Public Sub FlipAboutAxis(inAxis As FlipAxisTypes) Implements iGraphicEntity2D.FlipAboutAxis

    End Sub


    Public Sub FlipAboutLine(inLine As cLine2D) Implements iGraphicEntity2D.FlipAboutLine

    End Sub

    Public Sub UpdateBounds(ByRef inBound As sBounds2D) Implements iGraphicEntity2D.UpdateBounds

    End Sub


#Region "GetPoints(ByVal inNPoints As Integer, ByVal inCloseLast As Boolean, ByVal isCCW As Boolean) As cPoints2D"
    ''' <summary>
    ''' Samples inNPoints equally spaced points, starting at angle zero (P0 + (Rad, 0)) and stepping
    ''' 2π/inNPoints counterclockwise, or clockwise when isCCW is False. With the default of 16 the
    ''' step is π/8, so point i lies at (i-1)·π/8. With inCloseLast the array gets a 17th slot
    ''' holding a copy of point 1.
    ''' </summary>
    Public Overloads Function GetPoints(Optional inNPoints As Integer = 16,
                                        Optional inCloseLast As Boolean = True,
                                        Optional isCCW As Boolean = True) As cPoints2D
        Dim i As Integer
        Dim myX As Double
        Dim myY As Double
        Dim myNPts As Integer = inNPoints

        Dim myAngle As Double
        GetPoints = New cPoints2D(myNPts)

        If isCCW Then
            myAngle = 2 * Math.PI / inNPoints
        Else
            myAngle = -2 * Math.PI / inNPoints
        End If
        For i = 1 To inNPoints
            myX = P0.X + Rad * System.Math.Cos(myAngle * (i - 1))
            myY = P0.Y + Rad * System.Math.Sin(myAngle * (i - 1))
            GetPoints.Points(i) = New sPoint2D(myX, myY)
        Next
        If inCloseLast Then
            ' Grows the Points array so the closing copy of the first point fits at index
            ' inNPoints + 1.
            ReDim Preserve GetPoints.Points(inNPoints + 1)
            GetPoints.Points(inNPoints + 1) = GetPoints.Points(1).Duplicate
        End If

        ' For 3, 4, 5 and 8 points, the whole polyline, including any closing point, gets a fixed
        ' extra rotation through cPoints2D.Rotate. Every other count keeps its first point at
        ' angle zero.
        With GetPoints
            Select Case myNPts
                Case 3
                    .Rotate(30)
                Case 4
                    .Rotate(45)
                Case 5
                    .Rotate(-18)
                Case 8
                    .Rotate(22.5)
            End Select
        End With
    End Function

    ''' <summary>
    ''' Spaces the points evenly from inStartAng to inEndAng, both in degrees and both included,
    ''' after raising the count to at least 3. Example: 0 to 90 with 4 points gives a 30-degree step
    ''' and points at 0, 30, 60 and 90. A start greater than the end gives a negative step, so the
    ''' points run clockwise.
    ''' </summary>
    Public Overloads Function GetPoints(ByVal inStartAng As Double, ByVal inEndAng As Double, Optional inNPoints As Integer = 16) As cPoints2D
        Dim i As Integer
        Dim myX As Double
        Dim myY As Double
        Dim myStep As Double

        If inNPoints < 3 Then inNPoints = 3
        myStep = (inEndAng - inStartAng) / (inNPoints - 1)

        Dim myPoints As cPoints2D = New cPoints2D(inNPoints)
        For i = 1 To inNPoints
            Dim myAngle As Double = xApp.DegToRad(inStartAng + myStep * (i - 1))
            myX = P0.X + Rad * System.Math.Cos(myAngle)
            myY = P0.Y + Rad * System.Math.Sin(myAngle)
            myPoints(i) = New sPoint2D(myX, myY)
        Next
        Return myPoints
    End Function

#End Region

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

    End Function

#Region "Clip: "

    Public Sub Clip(inBounds As sBounds2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
    End Sub

    Public Sub Clip1(ByVal inPg As cPolygon2D, ByVal inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip

    End Sub

    Public Sub Clip2(inRect As cRectangle2D, inRetain As ClipReturnTypes) Implements iGraphicEntity2D.Clip
    End Sub

#End Region

    Public Function GetBounds() As sBounds2D Implements iGraphicEntity2D.GetBounds
        Dim myRect As sBounds2D

        Return myRect
    End Function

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

    Public Property DisplayTag As String Implements iGraphicEntity2D.DisplayTag
        Get
            DisplayTag = ""
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property DrawProperties As sDrawProperties _
        Implements iGraphicEntity2D.DrawProperties
        Get
            DrawProperties = New sDrawProperties
        End Get
        Set(ByVal value As sDrawProperties)
        End Set
    End Property

    Public Function ReadFromGraphicFile(ByVal inGRF As cGraphicFileReader) As FunctionResponse _
        Implements iGraphicEntity2D.ReadFromGraphicFile

        Return Nothing
    End Function

    Public Sub ReadFromXML(ByRef inFile As cXMLFile, inEndTag As String) Implements iGraphicEntity2D.ReadFromXML
    End Sub

    Public Function WriteToGraphicFile(ByVal inGRF As cGraphicFileWriter) As FunctionResponse _
        Implements iGraphicEntity2D.WriteToGraphicFile
        Return Nothing
    End Function

    Public Sub WriteToXML(ByRef inFile As cXMLFile, inTabs As Integer) Implements iGraphicEntity2D.WriteToXML
    End Sub

    Public Property TextProperties As sTextProperties _
        Implements iGraphicEntity2D.TextProperties
        Get
            TextProperties = New sTextProperties
        End Get
        Set(ByVal value As sTextProperties)
        End Set
    End Property

    'The drawing program will run more efficiently if it culls out those entities that have been deleted.  This routine is basically a drawing routine, not a selection routine.
    Public Property IsAlive As Boolean Implements iGraphicEntity2D.IsAlive
        Get
            Return Alive
        End Get
        Set(ByVal value As Boolean)
            Alive = value
        End Set
    End Property

    Public Property Tag As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property Edited As Boolean
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

#Region "    Public Function ArrowEnd() As sArrowHead"
    Public Property ArrowEnd As sArrowHead _
        Implements iGraphicEntity2D.ArrowEnd
        Get
        End Get
        Set(ByVal Value As sArrowHead)
        End Set
    End Property

    Public Property ArrowStart As sArrowHead _
        Implements iGraphicEntity2D.ArrowStart
        Get
        End Get
        Set(ByVal Value As sArrowHead)
        End Set
    End Property

#End Region 'ArrowHead

    Function EntityType() As String _
        Implements iGraphicEntity2D.EntityType
        EntityType = CStr(4)
    End Function

    Public Sub CopyCurrentToPrevious(ByVal inDx As Double, ByVal inDy As Double) _
        Implements iGraphicEntity2D.CopyCurrentToPrevious

    End Sub

    ''' <summary>
    ''' Tests each pair of consecutive points of the closed 32-point polyline, as a segment, against
    ''' inLine. A return of 0 counts as a hit, and the hit's first result point is appended. Slot 0
    ''' of the result is never filled, so hits occupy slots 1 to UBound, and an upper bound of 0
    ''' means no hits. Accuracy is limited to that of the 32-sided polygon.
    ''' </summary>
    Public Function GetPointsOfIntersectionWithLineApprox(ByVal inLine As cLine2D) As sPoint2D()
        'gets the points of intersection with an infinite line
        Dim myPoints As cPoints2D
        Dim PtOfInt(0) As sPoint2D
        Dim myNPtOfInt As Integer = 0
        myPoints = Me.GetPoints(32, True, True)

        For i As Integer = 1 To myPoints.Count - 1
            Dim myLine As New cLine2D(myPoints(i), myPoints(i + 1))
            Dim PtIntTmp(0) As sPoint2D
            If myLine.CheckIntersectionWithLine(inLine, PtIntTmp) = 0 Then
                myNPtOfInt += 1
                ReDim Preserve PtOfInt(myNPtOfInt)
                PtOfInt(myNPtOfInt) = PtIntTmp(1)
            End If
        Next

        GetPointsOfIntersectionWithLineApprox = PtOfInt

    End Function
End Class
End Namespace
