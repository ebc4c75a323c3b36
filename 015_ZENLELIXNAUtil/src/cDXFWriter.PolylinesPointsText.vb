' Writes 2D drawing objects as DXF entity records into the already open temp file, one group code
' per line followed by its value. Polygons and polylines become LWPOLYLINE entities, points go to
' MakeZ51AddPoint, and text boxes become TEXT entities unless they ask to fit a rectangle. Each
' entity writer uses the shared Jhandle counter as the entity's hex handle and stores it
' incremented afterwards, so writes must run one after another for handles to stay distinct. All
' coordinates are multiplied by ScaleFactor before output.
Option Compare Text
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.ZenvoTia
Partial Public Class cDXFWriter
    Inherits cGraphicFileWriter

#Region "write in DXF format"

    ''' <summary>
    ''' Writes a closed LWPOLYLINE. Group 70 is 1, so readers join the last point back to the first
    ''' without it being repeated.
    ''' </summary>
    Public Overrides Function WritePolygon2D(ByVal inObj As cPolygon2D) As FunctionResponse
        Dim filno As Integer = Me.myTempFileNo
        Dim myLayer As String = inObj.DrawProps.Layer

        Dim LineType As String = GetACADLineType(inObj.DrawProps.LineStyle)
        Dim LineColor As Short = GetColorFromLayer(inObj.DrawProps.Layer, inObj.DrawProps.LineColor)

        ' LineColor was already looked up with the original layer, so an empty layer reaches
        ' GetColorFromLayer as empty, not as "General".
        If myLayer = "" Then myLayer = "General"
        Dim inFlag As Double = 0
        Dim elev As Double = 0
        Dim Scale As Double = Me.ScaleFactor
        Dim NumPts As Integer = inObj.Points.Count
        ' The current Jhandle becomes this entity's group 5 handle in hex.
        Dim myhandle As Integer = Jhandle

        '   THIS IS A NEW POLYLINE

        PrintLine(filno, "  0")
        PrintLine(filno, "LWPOLYLINE")
        PrintLine(filno, "  5")
        PrintLine(filno, Hex(myhandle))
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbEntity")
        PrintLine(filno, "  8")
        PrintLine(filno, myLayer)
        PrintLine(filno, "  6")                                                              ' line type
        PrintLine(filno, LineType)
        PrintLine(filno, " 62")
        PrintLine(filno, LineColor)
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbPolyline")
        PrintLine(filno, "90")
        PrintLine(filno, Str(NumPts))
        PrintLine(filno, "70")
        PrintLine(filno, Str(1))
        ' Group 38 (elevation) and group 39 (thickness) are both written as 0.
        PrintLine(filno, "38")
        PrintLine(filno, Str(inFlag))
        PrintLine(filno, "39")
        PrintLine(filno, Str(elev))

        Dim strTemp As String = ""
        Dim y As Single
        Dim x As Single
        ' Points are read by index 1 through Count.
        For ctr As Integer = 1 To NumPts
            ' Coordinates are scaled, then narrowed to Single before formatting.
            x = CSng(inObj.Points(ctr).X * Scale)
            y = CSng(inObj.Points(ctr).Y * Scale)
            PrintLine(filno, " 10")
            ' Str puts a leading space before non-negative numbers, which the Right call removes:
            ' Str(2.5) gives " 2.5", written as "2.5". Negative values keep their "-" sign
            ' untouched.
            If x < 0 Then
                strTemp = Str(x)
            Else
                strTemp = Right(Str(x), Len(Str(x)) - 1)
            End If
            PrintLine(filno, strTemp)
            PrintLine(filno, " 20")
            If y < 0 Then
                strTemp = Str(y)
            Else
                strTemp = Right(Str(y), Len(Str(y)) - 1)
            End If
            PrintLine(filno, strTemp)
        Next

        ' Advancing the shared counter keeps the next entity from reusing this handle.
        myhandle += 1
        Me.Jhandle = myhandle


    End Function

    ''' <summary>
    ''' Same record as WritePolygon2D except group 70 is 0, so the shape stays open.
    ''' </summary>
    Public Overrides Function WritePolyline2D(ByVal inObj As cPolyLine2D) As FunctionResponse
        Dim filno As Integer = Me.myTempFileNo
        Dim myLayer As String = inObj.DrawProps.Layer

        Dim LineType As String = GetACADLineType(inObj.DrawProps.LineStyle)
        Dim LineColor As Short = GetColorFromLayer(inObj.DrawProps.Layer, inObj.DrawProps.LineColor)

        If myLayer = "" Then myLayer = "General"
        Dim Scale As Double = Me.ScaleFactor
        Dim inFlag As Double = 0
        Dim elev As Double = 0
        Dim NumPts As Integer = inObj.Points.Count
        Dim myhandle As Integer = Jhandle
        PrintLine(filno, "  0")
        PrintLine(filno, "LWPOLYLINE")
        PrintLine(filno, "  5")
        PrintLine(filno, Hex(myhandle))
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbEntity")
        PrintLine(filno, "  8")
        PrintLine(filno, myLayer)
        PrintLine(filno, "  6")                                                              ' line type
        PrintLine(filno, LineType)
        PrintLine(filno, " 62")
        PrintLine(filno, LineColor)
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbPolyline")
        PrintLine(filno, "90")
        PrintLine(filno, Str(NumPts))
        PrintLine(filno, "70")
        PrintLine(filno, Str(0))
        PrintLine(filno, "38")
        PrintLine(filno, Str(inFlag))
        PrintLine(filno, "39")
        PrintLine(filno, Str(elev))

        Dim strTemp As String = ""
        Dim y As Single
        Dim x As Single
        For ctr As Integer = 1 To NumPts
            x = CSng(inObj.Points(ctr).X * Scale)
            y = CSng(inObj.Points(ctr).Y * Scale)
            PrintLine(filno, " 10")
            If x < 0 Then
                strTemp = Str(x)
            Else
                strTemp = Right(Str(x), Len(Str(x)) - 1)
            End If
            PrintLine(filno, strTemp)
            PrintLine(filno, " 20")
            If y < 0 Then
                strTemp = Str(y)
            Else
                strTemp = Right(Str(y), Len(Str(y)) - 1)
            End If
            PrintLine(filno, strTemp)
        Next

        myhandle += 1
        Me.Jhandle = myhandle

    End Function

    ''' <summary>
    ''' Scales the point, fixes z at 0 and passes the layer unchanged, with no "General" fallback
    ''' here.
    ''' </summary>
    Public Overrides Function WritePoint2D(ByVal inObj As sPoint2D) As FunctionResponse
        Dim Scale As Double = Me.ScaleFactor
        Dim LineColor As Short = GetColorFromLayer(inObj.DrawProps.Layer, inObj.DrawProps.LineColor)
        Call Me.MakeZ51AddPoint(Me.myTempFileNo, CSng(inObj.X * Scale), CSng(inObj.Y * Scale), 0, inObj.DrawProps.Layer, LineColor)
    End Function

    Public Overrides Function WriteTextBox2D(ByVal inObj As cTextBox) As FunctionResponse
        Dim myText As String = inObj.Text
        Dim myLayer As String = inObj.DrawProps.Layer
        If myLayer = "" Then myLayer = "General"
        ' A zero size is replaced by 8 on the caller's own object, so the change stays after this
        ' call.
        If inObj.TextProps.Size = 0.0 Then inObj.TextProps.Size = 8
        Dim textSize As Double = Me.GetTextSize(inObj.TextProps.Size)
        Dim LineColor As Integer = GetColorFromLayer(inObj.DrawProps.Layer, inObj.TextProperties.Color)
        Dim Angle As Double = inObj.Angle
        Dim Scale As Double = Me.ScaleFactor
        Dim BaseAtribute As String = "0"
        Dim TJustification As String = "0"
        ' Fit-in-rectangle text is handled entirely by WriteTextBox2DFitInRect and skips
        ' everything below.
        If inObj.FitInRect = True Then
            Me.WriteTextBox2DFitInRect(inObj)
            Return FunctionResponse.OK
        End If

        ' Int floors the angle, so 280.9 counts as 280 and is flipped, while 99.9 is not. Inside
        ' the range, 200 becomes 20.
        Dim tempDX As Double = Int(Angle)
        '   KLUDGE TO DEAL WITH UPSIDE-DOWN LETTERING BUG IN CAD CONVERT
        If tempDX >= 100 AndAlso tempDX <= 280 Then Angle -= 180

        '   to align more precisely
        '   changed definitions of CA_X and CA_Y
        Dim x As Double = inObj.RefPoint.X * Scale
        Dim y As Double = inObj.RefPoint.Y * Scale

        Dim z As Double = 0
        ' Rough text extent: 4 characters at size 2 give CA_X = 4*2+2 = 10 and CA_Y = 3.
        Dim CA_X As Double = inObj.Text.Length * textSize + textSize
        Dim CA_Y As Double = textSize * 1.5
        Dim CA_XUnRot As Double
        Dim CA_YUnRot As Double

        ' Only right alignment shifts along the baseline, by -CA_X/2 (-5 in the example above).
        ' Any other value leaves the offset at 0.
        Select Case inObj.TextProps.HAlign
            Case HorAlignTypes.FullAuto, HorAlignTypes.Mid
                CA_XUnRot = 0.0
            Case HorAlignTypes.Left, HorAlignTypes.OutLeft
                CA_XUnRot = 0.0
            Case HorAlignTypes.Right, HorAlignTypes.OutRight
                CA_XUnRot = -CA_X / 2
        End Select
        Select Case inObj.TextProps.VAlign
            Case VerAlignTypes.FullAuto, VerAlignTypes.Mid
                CA_YUnRot = 0.0
            Case VerAlignTypes.Bot, VerAlignTypes.OutBot
                ' Bottom alignment moves the point down a quarter of CA_Y, e.g. -0.75 for CA_Y =
                ' 3.
                CA_YUnRot = -CA_Y / 4
            Case VerAlignTypes.Top, VerAlignTypes.OutTop
                CA_YUnRot = 0.0
        End Select

        ' Fills BaseAtribute and TJustification, which are written later as groups 72 and 73.
        Call GetAllignment(inObj.TextProperties, BaseAtribute, TJustification)
        '   make relative adjustments
        '   rotate

        Dim rad As Double = Common.xApp.DegToRad(Angle)
        ' Rotates the offset by the angle left after the flip and adds it to the insertion point.
        ' At 90 degrees an offset of (-5, 0) leaves x unchanged and lowers y by 5.
        x += CA_XUnRot * Math.Cos(rad) - CA_YUnRot * Math.Sin(rad)
        y += CA_XUnRot * Math.Sin(rad) + CA_YUnRot * Math.Cos(rad)

        Dim myhandle As Integer = Jhandle
        Dim filno As Integer = Me.myTempFileNo
        Dim strTemp As String = ""
        PrintLine(filno, "  0")
        PrintLine(filno, "TEXT")
        PrintLine(filno, "5")
        PrintLine(filno, Hex(myhandle))
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbEntity")
        PrintLine(filno, "8")
        PrintLine(filno, myLayer)
        PrintLine(filno, "62")
        PrintLine(filno, LineColor)
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbText")
        PrintLine(filno, " 10")
        ' Same leading-space trimming as the polyline writers, applied here to Double values.
        If x < 0 Then
            strTemp = Str(x)
        Else
            strTemp = Right(Str(x), Len(Str(x)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, " 20")
        If y < 0 Then
            strTemp = Str(y)
        Else
            strTemp = Right(Str(y), Len(Str(y)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, " 30")
        If z < 0 Then
            strTemp = Str(z)
        Else
            strTemp = Right(Str(z), Len(Str(z)) - 1)
        End If
        PrintLine(filno, strTemp)
        ' Group 40 is the text height taken from GetTextSize.
        PrintLine(filno, "40")
        If textSize < 0 Then
            strTemp = Str(textSize)
        Else
            strTemp = Right(Str(textSize), Len(Str(textSize)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, "1")
        ' The value must sit on one line of the file, so line breaks become spaces.
        PrintLine(filno, Replace(Replace(Replace(myText, vbCrLf, " "), vbCr, " "), vbLf, " "))
        ' Group 50 is the rotation in degrees, after any flip made above.
        PrintLine(filno, "50")
        If Angle < 0 Then
            strTemp = Str(Angle)
        Else
            strTemp = Right(Str(Angle), Len(Str(Angle)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, " 72")
        PrintLine(filno, BaseAtribute)
        ' The alignment point (groups 11/21/31) is written equal to the insertion point.
        PrintLine(filno, " 11")
        If x < 0 Then
            strTemp = Str(x)
        Else
            strTemp = Right(Str(x), Len(Str(x)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, " 21")
        If y < 0 Then
            strTemp = Str(y)
        Else
            strTemp = Right(Str(y), Len(Str(y)) - 1)
        End If
        PrintLine(filno, strTemp)
        PrintLine(filno, " 31")
        If z < 0 Then
            strTemp = Str(z)
        Else
            strTemp = Right(Str(z), Len(Str(z)) - 1)
        End If
        PrintLine(filno, strTemp)
        ' Groups 210/220/230 give the extrusion direction (0, 0, 1), the plain 2D plane.
        PrintLine(filno, "210")
        PrintLine(filno, "0")
        PrintLine(filno, "220")
        PrintLine(filno, "0")
        PrintLine(filno, "230")
        PrintLine(filno, "1")
        ' The second AcDbText subclass marker comes before group 73, the vertical justification.
        PrintLine(filno, "100")
        PrintLine(filno, "AcDbText")
        PrintLine(filno, " 73")
        PrintLine(filno, TJustification)

        ' Advances the shared handle counter, as the polyline writers do.
        myhandle += 1
        Me.Jhandle = myhandle
    End Function

#End Region

End Class 'end class
