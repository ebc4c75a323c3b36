' Builds parts of a DXF drawing file as group-code and value line pairs, using the Visual Basic
' file-number I/O functions. One routine splits a resource template into two temporary files and
' keeps their numbers in shared fields. The others write the fixed OBJECTS section and the closing
' EOF marker to a file number that the caller has already opened.
Option Strict Off
Option Explicit On
Imports ZENLELIX.NAUtil.Gr2D

Partial Public Class cDXFWriter
    Inherits cGraphicFileWriter

    ''' <summary>
    ''' Used as the linetype (group 6) of each multiline-style element, so each element takes the
    ''' linetype of its layer.
    ''' </summary>
    Private Const LineType_Layer As String = "BYLAYER"

    Private Sub Make42BLOCKS()

        Dim fn As Integer
        Try
            fn = FreeFile()

            ' TempPath is joined to the file names with no separator, so it must end with one.
            TempDirectory = Common.xApp.App.TempPath
            FileOpen(fn, Common.xApp.App.ResurcePath & "\General\DXFBlocks.ssf", OpenMode.Input)
            BlockFileNumber = FreeFile()
            FileOpen(BlockFileNumber, TempDirectory & "BlkFile.txt", OpenMode.Output)
            DimFileNumber = FreeFile()
            FileOpen(DimFileNumber, TempDirectory & "DimFile.txt", OpenMode.Output)

            ' first file line
            Dim ln As Integer = 1
            Dim Line As String
            ' Copies exactly the first 140 template lines to the block file. A template shorter
            ' than both counts together makes LineInput fail at end of file.
            Do
                Line = LineInput(fn)
                PrintLine(BlockFileNumber, Line)
                ln += 1
            Loop Until (ln > 140)

            ln = 1
            ' These lines continue where the first loop stopped, because both loops read the same
            ' open template.
            Do
                Line = LineInput(fn)
                PrintLine(DimFileNumber, Line)
                ln += 1
            Loop Until (ln > 7958)
        Finally
            ' Only the template is closed here. The block and dimension files stay open under
            ' their field numbers.
            FileClose(fn)
        End Try

    End Sub


    Private Sub Make6OBJECTS(ByRef f2n As Integer)
        ' Each pair is a group code and its value. Code 0 starts a section or object, and code 5
        ' gives its handle.
        PrintLine(f2n, "  0")
        PrintLine(f2n, "SECTION")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "OBJECTS")

        ' Root dictionary C points (code 350) to dictionaries D and E, which name C as owner (code
        ' 330) in their reactor blocks.
        PrintLine(f2n, "  0")
        PrintLine(f2n, "DICTIONARY")
        PrintLine(f2n, "  5")
        PrintLine(f2n, "C")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbDictionary")
        PrintLine(f2n, "  3")
        PrintLine(f2n, "ACAD_GROUP")
        PrintLine(f2n, "350")
        PrintLine(f2n, "D")
        PrintLine(f2n, "  3")
        PrintLine(f2n, "ACAD_MLINESTYLE")
        PrintLine(f2n, "350")
        PrintLine(f2n, "E")

        PrintLine(f2n, "  0")
        PrintLine(f2n, "DICTIONARY")
        PrintLine(f2n, "  5")
        PrintLine(f2n, "D")
        PrintLine(f2n, "102")
        PrintLine(f2n, "{ACAD_REACTORS")
        PrintLine(f2n, "330")
        PrintLine(f2n, "C")
        PrintLine(f2n, "102")
        PrintLine(f2n, "}")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbDictionary")

        PrintLine(f2n, "  0")
        PrintLine(f2n, "DICTIONARY")
        PrintLine(f2n, "  5")
        PrintLine(f2n, "E")
        PrintLine(f2n, "102")
        PrintLine(f2n, "{ACAD_REACTORS")
        PrintLine(f2n, "330")
        PrintLine(f2n, "C")
        PrintLine(f2n, "102")
        PrintLine(f2n, "}")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbDictionary")
        PrintLine(f2n, "  3")
        PrintLine(f2n, "STANDARD")
        PrintLine(f2n, "350")
        PrintLine(f2n, "1C")


        ' Style 1C, referenced from E, defines two elements (code 71) at offsets 0.5 and -0.5.
        PrintLine(f2n, "  0")
        PrintLine(f2n, "MLINESTYLE")
        PrintLine(f2n, "  5")
        PrintLine(f2n, "1C")
        PrintLine(f2n, "102")
        PrintLine(f2n, "{ACAD_REACTORS")
        PrintLine(f2n, "330")
        PrintLine(f2n, "E")
        PrintLine(f2n, "102")
        PrintLine(f2n, "}")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbMlineStyle")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "STANDARD")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "  3")
        PrintLine(f2n, "")
        PrintLine(f2n, " 62")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 51")
        PrintLine(f2n, "90.0")
        PrintLine(f2n, " 52")
        PrintLine(f2n, "90.0")
        PrintLine(f2n, " 71")
        PrintLine(f2n, "     2")
        PrintLine(f2n, " 49")
        PrintLine(f2n, "0.5")
        PrintLine(f2n, " 62")
        PrintLine(f2n, "   256")
        PrintLine(f2n, "  6")
        PrintLine(f2n, LineType_Layer)
        PrintLine(f2n, " 49")
        PrintLine(f2n, "-0.5")
        PrintLine(f2n, " 62")
        PrintLine(f2n, "   256")
        PrintLine(f2n, "  6")
        PrintLine(f2n, LineType_Layer)
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDSEC")

    End Sub

    Private Sub Make7THUMBNAILIMAGE(ByRef f2n As Integer)
        ' Writes the end-of-file marker, so this must be the last write to the file.
        PrintLine(f2n, "  0")
        PrintLine(f2n, "EOF")
    End Sub

End Class
