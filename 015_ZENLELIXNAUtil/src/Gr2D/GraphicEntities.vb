Imports System.Drawing
Imports ZENLELIX.NAUtil.Common

' The part's interactive 2D drawing entities: an entity with sizing handles that the mouse moves,
' and the line, dimension line, section symbol and callout pieces that the files derive from.
Namespace Gr2D

    ''' <summary>One mouse move on the drawing: the new point, the previous one and the snap step.</summary>
    Public Structure sMouseMovement
        Public X As Double
        Public Y As Double
        Public PrevX As Double
        Public PrevY As Double
        Public SnapStep As Double

        Public Function DeltaX() As Double
            Return X - PrevX
        End Function

        Public Function DeltaY() As Double
            Return Y - PrevY
        End Function

        ''' <summary>inX on the snap grid (unchanged when no step is set).</summary>
        Public Function SnapX(ByVal inX As Double) As Double
            If SnapStep <= 0 Then Return inX
            Return Math.Round(inX / SnapStep) * SnapStep
        End Function

        Public Function SnapY(ByVal inY As Double) As Double
            If SnapStep <= 0 Then Return inY
            Return Math.Round(inY / SnapStep) * SnapStep
        End Function
    End Structure

    ''' <summary>A small square or circle that the user drags to reshape an entity.</summary>
    Public Class cSizingHandle
        Public X As Double
        Public Y As Double
        Public Size As Double
        Public Shape As BasicShapeTypes
        Public Direction As SizingDirectionTypes
        Public Selected As Boolean
        Public Visible As Boolean

        Public Sub SetPosition(ByVal inX As Double, ByVal inY As Double)
            X = inX
            Y = inY
        End Sub

        Public Function GetPoint() As sPoint2D
            Return New sPoint2D(X, Y)
        End Function

        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            Selected = Math.Abs(inX - X) <= Size / 2 AndAlso Math.Abs(inY - Y) <= Size / 2
            Return Selected
        End Function

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            If Not Visible Then Exit Sub
            Dim r As RectangleF = inViewer.DeviceRectFromRect2D(New cRectangle2D(X - Size / 2, Y - Size / 2, Size, Size))
            Dim aBrush As Brush = If(Selected, Brushes.Red, Brushes.Blue)
            If Shape = BasicShapeTypes.Circle Then inPaper.FillEllipse(aBrush, r) Else inPaper.FillRectangle(aBrush, r)
        End Sub
    End Class

    ''' <summary>The sizing handles of one entity, from index 0.</summary>
    Public Class cSizingHandles
        Private ReadOnly myItems As New List(Of cSizingHandle)

        Public Sub Clear()
            myItems.Clear()
        End Sub

        Public Function AddNew(ByVal inX As Double, ByVal inY As Double, ByVal inSize As Double, ByVal inShape As BasicShapeTypes,
                               Optional ByVal inDirection As SizingDirectionTypes = SizingDirectionTypes.All) As cSizingHandle
            Dim h As New cSizingHandle With {.X = inX, .Y = inY, .Size = inSize, .Shape = inShape, .Direction = inDirection}
            myItems.Add(h)
            Return h
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Integer) As cSizingHandle
            Get
                Return myItems(Index)
            End Get
        End Property

        Public Function Count() As Integer
            Return myItems.Count
        End Function

        Public Sub SetVisible(ByVal inVal As Boolean)
            For Each h In myItems
                h.Visible = inVal
            Next
        End Sub

        ''' <summary>Selects the first handle under the point and clears the others; True when one was hit.</summary>
        Public Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            Dim found As Boolean = False
            For Each h In myItems
                If found Then
                    h.Selected = False
                ElseIf h.SelectAtPoint(inX, inY) Then
                    found = True
                End If
            Next
            Return found
        End Function

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            For Each h In myItems
                h.Draw2D(inPaper, inViewer)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A drawing entity that the user can select and reshape: its class code and name, XML tag,
    ''' level, drawing order, draw and text properties and sizing handles.
    ''' </summary>
    Public Class cGraphicEntity
        Inherits cBaseObject

        Protected ClassCode As String
        Protected ClassName As String
        Public XMLTag As String
        Public LevelID As String = ""
        Public ZOrder As Integer
        Public Selected As Boolean
        Public SizingHandles As New cSizingHandles
        ''' <summary>Drawing units to model units, for the coordinates shown beside the handles.</summary>
        Protected myScaleFact As Double = 1
        Private myDrawProps As New sDrawProperties(Color.Black)
        Private myTextProps As New sTextProperties(Color.Black, "Arial", 8)

        Public Overridable Property DrawProperties As sDrawProperties
            Get
                Return myDrawProps
            End Get
            Set(value As sDrawProperties)
                myDrawProps = value
            End Set
        End Property

        Public Overridable Property TextProperties As sTextProperties
            Get
                Return myTextProps
            End Get
            Set(value As sTextProperties)
                myTextProps = value
            End Set
        End Property

        Public Overridable Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            If Selected Then
                LocateHandles()
                SizingHandles.SetVisible(True)
                SizingHandles.Draw2D(inPaper, inViewer)
            Else
                SizingHandles.SetVisible(False)
            End If
        End Sub

        Public Overridable Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            For i As Integer = 0 To SizingHandles.Count - 1
                SizingHandles(i).SetPosition(SizingHandles(i).X + inDx, SizingHandles(i).Y + inDy)
            Next
        End Sub

        ''' <summary>Places the sizing handles; the base entity has none.</summary>
        Protected Overridable Sub InitializeSizingHandles()
            SizingHandles.Clear()
        End Sub

        ''' <summary>Puts the sizing handles back on the entity's points; the base entity has none.</summary>
        Protected Overridable Function LocateHandles() As FunctionResponse
            Return FunctionResponse.OK
        End Function

        ''' <summary>A selected entity follows the mouse; a selected handle alone moves when one is held.</summary>
        Public Overridable Sub OnMouseMove(ByRef inArgs As sMouseMovement, ByVal inDrawMode As GrViewerModes)
            For i As Integer = 0 To SizingHandles.Count - 1
                If SizingHandles(i).Selected Then
                    SizingHandles(i).SetPosition(inArgs.SnapX(inArgs.X), inArgs.SnapY(inArgs.Y))
                    Exit Sub
                End If
            Next
            If Selected Then Move(inArgs.DeltaX, inArgs.DeltaY)
        End Sub

        ''' <summary>True when a visible sizing handle lies under the point.</summary>
        Public Overridable Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            If SizingHandles.Count = 0 OrElse Not SizingHandles(0).Visible Then Return False
            Return SizingHandles.SelectAtPoint(inX, inY)
        End Function

        Public Overridable Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer)
            inFile.WriteNodeStart(XMLTag, inTabs)
            inFile.WriteValueLine("Caption", Caption, inTabs + 1)
            DrawProperties.WriteToXML(inFile, inTabs + 1)
            inFile.WriteNodeEnd(XMLTag, inTabs)
        End Sub

        Public Overridable Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String)
            Do While Not inFile.EOF
                inFile.ReadNextLine()
                Select Case inFile.TagText
                    Case "Caption" : Caption = inFile.ValString
                    Case "DrawProperties" : DrawProperties = New sDrawProperties(inFile.AttributesString(","))
                    Case inEndTag, "/" & XMLTag : Exit Do
                End Select
            Loop
        End Sub
    End Class

    ''' <summary>A line entity with a sizing handle at each end.</summary>
    Public Class cGrEntLine
        Inherits cGraphicEntity
        Protected myLin As New cLine2D

        Public Sub New()
        End Sub

        Public Sub New(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D)
            myLin = New cLine2D(inPt1, inPt2)
            InitializeSizingHandles()
        End Sub

        Public Sub New(ByVal inLine As cLine2D)
            Me.New(inLine.Pt1, inLine.Pt2)
        End Sub

        Protected Overrides Sub InitializeSizingHandles()
            SizingHandles.Clear()
            SizingHandles.AddNew(myLin.Pt1.X, myLin.Pt1.Y, xApp.SizingHandleSize, BasicShapeTypes.Circle)
            SizingHandles.AddNew(myLin.Pt2.X, myLin.Pt2.Y, xApp.SizingHandleSize, BasicShapeTypes.Circle)
        End Sub

        Protected Overrides Function LocateHandles() As FunctionResponse
            If SizingHandles.Count < 2 Then Return FunctionResponse.NotOK
            SizingHandles(0).SetPosition(myLin.Pt1.X, myLin.Pt1.Y)
            SizingHandles(1).SetPosition(myLin.Pt2.X, myLin.Pt2.Y)
            Return FunctionResponse.OK
        End Function

        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            inPaper.DrawLine(DrawProperties.GetPen, inViewer.ProjectedToDevice(myLin.Pt1), inViewer.ProjectedToDevice(myLin.Pt2))
            MyBase.Draw2D(inPaper, inViewer)
        End Sub

        Public Overrides Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            myLin.Move(inDx, inDy)
            LocateHandles()
        End Sub

        ''' <summary>A held end handle drags that end; otherwise a selected line moves whole.</summary>
        Public Overrides Sub OnMouseMove(ByRef inArgs As sMouseMovement, ByVal inDrawMode As GrViewerModes)
            MyBase.OnMouseMove(inArgs, inDrawMode)
            If SizingHandles.Count >= 2 Then
                If SizingHandles(0).Selected Then myLin.Pt1 = SizingHandles(0).GetPoint
                If SizingHandles(1).Selected Then myLin.Pt2 = SizingHandles(1).GetPoint
            End If
        End Sub

        Public Overrides Function SelectAtPoint(ByVal inX As Double, ByVal inY As Double) As Boolean
            Return MyBase.SelectAtPoint(inX, inY) OrElse myLin.SelectAtPoint(inX, inY)
        End Function
    End Class

    ''' <summary>A dimension line entity: the measured points, the offset point and the caption.</summary>
    Public Class cGrEntDimLine
        Inherits cGraphicEntity
        Public DimLine As cDimLine2D

        Public Sub New()
            DimLine = New cDimLine2D
            XMLTag = "GrEntDimLine"
        End Sub

        Public Sub New(ByVal inDimLine As cDimLine2D)
            DimLine = inDimLine
            XMLTag = "GrEntDimLine"
        End Sub

        Public Sub New(ByVal inPt1 As sPoint2D, ByVal inPt2 As sPoint2D, ByVal inPt3 As sPoint2D, ByVal inCaption As String)
            Me.New(New cDimLine2D(inPt1, inPt2, inPt3, inCaption))
        End Sub

        Public Overrides Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            DimLine.Move(inDx, inDy)
        End Sub

        ''' <summary>Draws the line parallel to Pt1-Pt2 through Pt3, its two extension lines and the caption at its middle.</summary>
        Public Overrides Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            With DimLine
                Dim dx As Double = .Pt2.X - .Pt1.X, dy As Double = .Pt2.Y - .Pt1.Y
                Dim l As Double = Math.Sqrt(dx * dx + dy * dy)
                If l = 0 Then Exit Sub
                Dim nx As Double = -dy / l, ny As Double = dx / l
                Dim off As Double = (.Pt3.X - .Pt1.X) * nx + (.Pt3.Y - .Pt1.Y) * ny
                Dim a As New sPoint2D(.Pt1.X + nx * off, .Pt1.Y + ny * off)
                Dim b As New sPoint2D(.Pt2.X + nx * off, .Pt2.Y + ny * off)
                Dim aPen As Pen = DrawProperties.GetPen
                inPaper.DrawLine(aPen, inViewer.ProjectedToDevice(.Pt1), inViewer.ProjectedToDevice(a))
                inPaper.DrawLine(aPen, inViewer.ProjectedToDevice(.Pt2), inViewer.ProjectedToDevice(b))
                inPaper.DrawLine(aPen, inViewer.ProjectedToDevice(a), inViewer.ProjectedToDevice(b))
                inViewer.DrawTextAtPoint(inPaper, .Caption, TextProperties, New sPoint2D((a.X + b.X) / 2, (a.Y + b.Y) / 2), False, DrawProperties)
            End With
            MyBase.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    ''' <summary>A section cut mark: a line with its caption and the tag of the member it cuts.</summary>
    Public Class sSectionCut2D
        Public CLine As cLine2D
        Public MembTag As String
        Public Caption As String
        Public DispTag As String
        Public Alive As Boolean
        Public TextProps As sTextProperties
        Public DrawProps As sDrawProperties

        Public Property TextProperties As sTextProperties
            Get
                Return TextProps
            End Get
            Set(value As sTextProperties)
                TextProps = value
            End Set
        End Property

        Public Property DrawProperties As sDrawProperties
            Get
                Return DrawProps
            End Get
            Set(value As sDrawProperties)
                DrawProps = value
            End Set
        End Property

        ''' <summary>Draws the cut line and the caption at both ends.</summary>
        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            If Not Alive OrElse CLine Is Nothing Then Exit Sub
            inPaper.DrawLine(DrawProps.GetPen, inViewer.ProjectedToDevice(CLine.Pt1), inViewer.ProjectedToDevice(CLine.Pt2))
            inViewer.DrawTextAtPoint(inPaper, Caption, TextProps, CLine.Pt1, False, DrawProps)
            inViewer.DrawTextAtPoint(inPaper, Caption, TextProps, CLine.Pt2, False, DrawProps)
        End Sub
    End Class

    ''' <summary>A callout: a leader through Points (from index 1) and its text box, placed at TextOffset along the first leg.</summary>
    Public Class cCallOut2D
        Public Points As New cPoints2D(0)
        Public TextPt As New cTextBox(True)
        ''' <summary>The text position as fractions of the first leg's length, along it (X) and across it (Y).</summary>
        Public TextOffset As sPoint2D
        Public DrawProps As New sDrawProperties(Color.Black)

        Public Sub Move(ByVal inDx As Double, ByVal inDy As Double)
            Points.Move(inDx, inDy)
            TextPt.Move(inDx, inDy)
        End Sub

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            Dim aPen As Pen = DrawProps.GetPen
            For i As Integer = 1 To Points.Count - 1
                inPaper.DrawLine(aPen, inViewer.ProjectedToDevice(Points(i)), inViewer.ProjectedToDevice(Points(i + 1)))
            Next
            TextPt.Draw2D(inPaper, inViewer)
        End Sub
    End Class

    ''' <summary>The editable text of a selected callout: its box drawn with a frame while selected.</summary>
    Public Class cGrEntText
        Public Selected As Boolean
        Public Editable As Boolean
        Public TextBox As cTextBox

        Public Sub Draw2D(ByVal inPaper As Graphics, ByVal inViewer As cGraphicViewerGDI)
            If TextBox Is Nothing Then Exit Sub
            TextBox.Draw2D(inPaper, inViewer)
            If Selected AndAlso TextBox.DrawnRect IsNot Nothing Then
                Dim r As RectangleF = inViewer.DeviceRectFromRect2D(TextBox.DrawnRect)
                Using aPen As New Pen(If(Editable, Color.Blue, Color.Gray)) With {.DashStyle = Drawing2D.DashStyle.Dash}
                    inPaper.DrawRectangle(aPen, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>The base of the callout entities: the callout, what the user may change, and its text.</summary>
    Public Class cGrEntCOTextPointer
        Inherits cGraphicEntity
        Protected myCO As cCallOut2D
        Protected myAllowTextEdit As Boolean = True
        Protected myAllowMarkMove As Boolean = True
        Protected myText As New cGrEntText
    End Class
End Namespace
