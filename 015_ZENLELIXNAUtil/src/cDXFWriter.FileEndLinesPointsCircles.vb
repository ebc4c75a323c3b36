Option Strict Off
Option Explicit On

Imports System.IO
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr3D

Partial Public Class cDXFWriter
    Inherits Gr2D.cGraphicFileWriter

    ''' <summary>
    ''' This closes the open section in both the dimension file and the output file, then writes the
    ''' closing parts into the output file and closes it. Writing after this call fails because f2n
    ''' is closed.
    ''' </summary>
    Private Function MakeZ6FinalDXFfile(ByRef f2n As Integer) As Integer

        'Close the section in the dimension file
        PrintLine(DimFileNumber, "  0")
        PrintLine(DimFileNumber, "ENDSEC")

        'Close the section in the output file
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDSEC")

        '	'Now write all the stuff between END OF SECTION and END OF FILE
        Make6OBJECTS(f2n)

        '	'Now write all the stuff between END OF SECTION and END OF FILE
        '	'this is the starter file thumbnail image, xrecord, and sort handles.
        Make7THUMBNAILIMAGE(f2n)

        FileClose(f2n)

    End Function

    ''' <summary>
    ''' This builds EndFileName by copying OldFileName with one handle line replaced, then appends
    ''' the block, dimension and entity files from TempDirectory. It returns True only when every
    ''' step succeeds.
    ''' </summary>
    Private Function MakeZ8EndOfFile(ByRef OldFileName As String, ByRef EndFileName As String) As Boolean
        ' the end of file is an appendage of all the contents of the original files made in the first two passes.

        Dim lineread As String
        Dim i As Integer
        Dim OldfileNumber As Integer
        Dim ThumbNailNumber As Integer
        Dim CalcJhandle As Integer

        ' Any failure from here on makes the function return False rather than raise an error.
        On Error GoTo 1

        ' The handle is placed 10 past the current counter. For example, Jhandle 100 gives
        ' CalcJhandle 110, which is written as "6E".
        CalcJhandle = Jhandle + 10 ' this is for the end of file thumbnail, that will appear as handle 18

        ' The block and dimension files are closed here so their buffered lines reach disk before
        ' they are reopened for reading below.
        FileClose(BlockFileNumber)
        FileClose(DimFileNumber)
        FileClose(ThumbNailNumber)

        OldfileNumber = FreeFile()
        FileOpen(OldfileNumber, OldFileName, OpenMode.Input)


        ThumbNailNumber = FreeFile() + 1
        FileOpen(ThumbNailNumber, EndFileName, OpenMode.Output)

        '	 'copy down the first 495 lines of the original file
        For i = 1 To 495
            lineread = LineInput(OldfileNumber)
            PrintLine(ThumbNailNumber, lineread)

        Next i


        lineread = LineInput(OldfileNumber)
        PrintLine(ThumbNailNumber, Hex(CalcJhandle))

        'copy in the rest of the original file
        Do Until EOF(OldfileNumber)
            lineread = LineInput(OldfileNumber)
            PrintLine(ThumbNailNumber, lineread)
        Loop


        FileClose(OldfileNumber)

        'open the block file
        OldfileNumber = FreeFile()
        FileOpen(OldfileNumber, TempDirectory & "BlkFile.txt", OpenMode.Input)
        'copy in the block file
        Do Until EOF(OldfileNumber)
            lineread = LineInput(OldfileNumber)
            PrintLine(ThumbNailNumber, lineread)
        Loop
        FileClose(OldfileNumber)


        'open the dimension file
        OldfileNumber = FreeFile()
        FileOpen(OldfileNumber, TempDirectory & "DimFile.txt", OpenMode.Input)
        'copy in the dimension file
        Do Until EOF(OldfileNumber)
            lineread = LineInput(OldfileNumber)
            PrintLine(ThumbNailNumber, lineread)
        Loop
        FileClose(OldfileNumber)


        'open the entities file
        OldfileNumber = FreeFile()
        FileOpen(OldfileNumber, TempDirectory & "EntitiesFile.txt", OpenMode.Input)
        'copy in the entities file
        Do Until EOF(OldfileNumber)
            lineread = LineInput(OldfileNumber)
            PrintLine(ThumbNailNumber, lineread)
        Loop
        FileClose(OldfileNumber)

        'the Z7 thumbnail image is a big problem for DXFs - skip it!

        FileClose(ThumbNailNumber)

        MakeZ8EndOfFile = True
        On Error Resume Next
        Exit Function

1:
        If OldfileNumber <> 0 Then FileClose(OldfileNumber)
        If ThumbNailNumber <> 0 Then FileClose(ThumbNailNumber)
        MakeZ8EndOfFile = False


    End Function
    ''' <summary>
    ''' This writes one LINE entity with its layer, line type, colour and both end points to f2n,
    ''' and consumes one handle.
    ''' </summary>
    Private Function MakeZ52AddLine(ByRef f2n As Integer, ByRef xx1cor As Single, ByRef yy1cor As Single, ByRef zz1cor As Single, ByRef xx2cor As Single, ByRef yy2cor As Single, ByRef zz2cor As Single, ByRef LineLayer As String, ByRef LineColor As Short, ByRef LineType As String) As Short
        '   This adds a line plus end points info to the dxf contents to enable completing
        '   this massive files in one pass
        Dim x1p As Single
        Dim y1p As Single
        Dim z1p As Single
        Dim x2p As Single
        Dim y2p As Single
        Dim z2p As Single
        Dim LineHandle As Integer

        Dim knt_s As String

        x1p = xx1cor
        y1p = yy1cor
        z1p = zz1cor
        x2p = xx2cor
        y2p = yy2cor
        z2p = zz2cor


        LineHandle = Jhandle

        PrintLine(f2n, "  0")
        PrintLine(f2n, "LINE")

        'the handle is absolutely necessary
        PrintLine(f2n, "  5")
        ' DXF group 5 handles are hexadecimal text. For example, Jhandle 26 is written as "1A".
        PrintLine(f2n, Hex(LineHandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")

        'the layer is necessary
        PrintLine(f2n, "  8")
        PrintLine(f2n, LineLayer)

        'the lineType  is necessary or the default is random

        PrintLine(f2n, "  6")
        PrintLine(f2n, LineType)

        'the color variable comes from the element itself
        PrintLine(f2n, " 62")
        PrintLine(f2n, LineColor)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLine")
        ' Groups 10, 20 and 30 hold the X, Y and Z of the first point, and groups 11, 21 and 31
        ' hold those of the second.
        PrintLine(f2n, " 10")

        If x1p < 0 Then
            knt_s = Str(x1p)
        Else
            ' Str puts a leading space before a non-negative number and none before a negative
            ' one, so this strips that space. For example, Str(2.5) gives " 2.5" and is written as
            ' "2.5", while Str(-2.5) is written unchanged as "-2.5". Str always uses a period as
            ' the decimal separator, whatever the machine's culture.
            knt_s = Right(Str(x1p), Len(Str(x1p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 20")

        If y1p < 0 Then
            knt_s = Str(y1p)
        Else
            knt_s = Right(Str(y1p), Len(Str(y1p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 30")

        If z1p < 0 Then
            knt_s = Str(z1p)
        Else
            knt_s = Right(Str(z1p), Len(Str(z1p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        PrintLine(f2n, " 11")

        If x2p < 0 Then
            knt_s = Str(x2p)
        Else
            knt_s = Right(Str(x2p), Len(Str(x2p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        PrintLine(f2n, " 21")

        If y2p < 0 Then
            knt_s = Str(y2p)
        Else
            knt_s = Right(Str(y2p), Len(Str(y2p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 31")

        If z2p < 0 Then
            knt_s = Str(z2p)
        Else
            knt_s = Right(Str(z2p), Len(Str(z2p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        ' Each entity takes the current counter as its handle, and the counter then advances by
        ' one. Skipping this step would give the next entity a duplicate handle.
        Jhandle = Jhandle + 1


    End Function
    ''' <summary>
    ''' This writes one XLINE entity with no line type group, so the reader uses its default for it.
    ''' </summary>
    Private Function MakeZ54AddGridLine(ByRef f2n As Short, ByRef xx1cor As Single, ByRef yy1cor As Single, ByRef zz1cor As Single, ByRef xx2cor As Single, ByRef yy2cor As Single, ByRef zz2cor As Single, ByRef GridLineLayer As String, ByRef GridLineColor As Short) As Short
        '   This adds a line plus end points info to the dxf contents to enable completing
        '   this massive files in one pass
        Dim x1p As Single
        Dim y1p As Single
        Dim z1p As Single
        Dim x2p As Single
        Dim y2p As Single
        Dim z2p As Single
        Dim LineHandle As Integer

        Dim knt_s As String

        x1p = xx1cor
        y1p = yy1cor
        z1p = zz1cor
        x2p = xx2cor
        y2p = yy2cor
        z2p = zz2cor


        LineHandle = Jhandle

        PrintLine(f2n, "  0")
        PrintLine(f2n, "XLINE")

        'the handle is absolutely necessary
        PrintLine(f2n, "  5")
        PrintLine(f2n, Hex(LineHandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")

        'the layer is necessary
        PrintLine(f2n, "  8")
        PrintLine(f2n, GridLineLayer)

        'the color variable comes from the element itself
        PrintLine(f2n, " 62")
        PrintLine(f2n, GridLineColor)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbXline")
        PrintLine(f2n, " 10")

        If x1p < 0 Then
            knt_s = Str(x1p)
        Else
            knt_s = Right(Str(x1p), Len(Str(x1p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 20")

        If y1p < 0 Then
            knt_s = Str(y1p)
        Else
            knt_s = Right(Str(y1p), Len(Str(y1p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 30")

        If z1p < 0 Then
            knt_s = Str(z1p)
        Else
            knt_s = Right(Str(z1p), Len(Str(z1p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        ' DXF reads group 11 of an XLINE as the line's direction vector, not as a second end
        ' point, so these values are taken as a direction.
        PrintLine(f2n, " 11")

        If x2p < 0 Then
            knt_s = Str(x2p)
        Else
            knt_s = Right(Str(x2p), Len(Str(x2p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        PrintLine(f2n, " 21")

        If y2p < 0 Then
            knt_s = Str(y2p)
        Else
            knt_s = Right(Str(y2p), Len(Str(y2p)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 31")

        If z2p < 0 Then
            knt_s = Str(z2p)
        Else
            knt_s = Right(Str(z2p), Len(Str(z2p)) - 1)
        End If
        PrintLine(f2n, knt_s)

        Jhandle = Jhandle + 1


    End Function
    ''' <summary>
    ''' This writes one POINT entity at the given coordinates and consumes one handle.
    ''' </summary>
    Private Function MakeZ51AddPoint(ByRef f2n As Integer, ByVal Xcor As Single, ByVal Ycor As Single, ByVal Zcor As Single, ByRef JointLayer As String, ByRef Jcolor As Short) As Short

        'There should be a POINT for every joint.

        Dim Sxcor As String
        Dim Sycor As String
        Dim Szcor As String
        Dim PointHandle As Integer

        PointHandle = Jhandle


        PrintLine(f2n, "  0")
        PrintLine(f2n, "POINT")

        'the handle is absolutely necessary
        PrintLine(f2n, "5")
        PrintLine(f2n, Hex(PointHandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbPoint")

        'the layer is necessary
        PrintLine(f2n, "8")
        PrintLine(f2n, JointLayer)

        'the color variable comes from the element itself
        PrintLine(f2n, " 62")
        PrintLine(f2n, Jcolor)


        PrintLine(f2n, "  10")

        If Xcor < 0 Then
            Sxcor = Str(Xcor)
        Else
            Sxcor = Right(Str(Xcor), Len(Str(Xcor)) - 1)
        End If
        PrintLine(f2n, Sxcor)

        PrintLine(f2n, "  20")

        If Ycor < 0 Then
            Sycor = Str(Ycor)
        Else
            Sycor = Right(Str(Ycor), Len(Str(Ycor)) - 1)
        End If
        PrintLine(f2n, Sycor)

        PrintLine(f2n, "  30")
        If Zcor < 0 Then
            Szcor = Str(Zcor)
        Else
            Szcor = Right(Str(Zcor), Len(Str(Zcor)) - 1)
        End If
        PrintLine(f2n, Szcor)

        Jhandle = Jhandle + 1

    End Function
    ''' <summary>
    ''' This writes one CIRCLE entity from its centre and radius and consumes one handle.
    ''' </summary>
    Private Function AddCircle(ByRef f2n As Short, ByRef center As sPoint3D, ByRef Radius As Single, ByRef CircleLayer As String, ByRef CircleColor As Short, ByRef CircleLineType As String) As Short
        '   This adds a circle

        Dim xx1cor As Double
        Dim yy1cor As Double
        Dim zz1cor As Double
        Dim CircleHandle As Integer

        Dim knt_s As String

        xx1cor = center.X
        yy1cor = center.Y
        zz1cor = center.Z

        CircleHandle = Jhandle

        PrintLine(f2n, "  0")
        PrintLine(f2n, "CIRCLE")
        'the handle is absolutely necessary
        PrintLine(f2n, "  5")
        PrintLine(f2n, Hex(CircleHandle))
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbEntity")

        'the layer is necessary
        PrintLine(f2n, "  8")
        PrintLine(f2n, CircleLayer)

        'the lineType  is necessary or the default is random

        PrintLine(f2n, "  6")
        PrintLine(f2n, CircleLineType)

        'the color variable comes from the element itself
        PrintLine(f2n, " 62")
        PrintLine(f2n, CircleColor)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbCircle")
        PrintLine(f2n, " 10")

        If xx1cor < 0 Then
            knt_s = Str(xx1cor)
        Else
            knt_s = Right(Str(xx1cor), Len(Str(xx1cor)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 20")

        If yy1cor < 0 Then
            knt_s = Str(yy1cor)
        Else
            knt_s = Right(Str(yy1cor), Len(Str(yy1cor)) - 1)
        End If
        PrintLine(f2n, knt_s)
        PrintLine(f2n, " 30")

        If zz1cor < 0 Then
            knt_s = Str(zz1cor)
        Else
            knt_s = Right(Str(zz1cor), Len(Str(zz1cor)) - 1)
        End If
        PrintLine(f2n, knt_s)

        ' Group 40 holds the radius. It gets the same leading-space stripping as the coordinates.
        PrintLine(f2n, " 40")
        If Radius < 0 Then
            knt_s = Str(Radius)
        Else
            knt_s = Right(Str(Radius), Len(Str(Radius)) - 1)
        End If
        PrintLine(f2n, knt_s)

        Jhandle = Jhandle + 1

    End Function

End Class
