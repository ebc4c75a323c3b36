Option Strict On
Option Explicit On

Partial Public Class cDXFWriter
    Inherits ZENLELIX.NAUtil.Gr2D.cGraphicFileWriter

    ''' <summary>
    ''' f2n must be a file number already open for output.
    ''' </summary>
    Private Sub Make2CLASSES(ByRef f2n As Integer)
        '> In this section we write the  CLASSES
        PrintLine(f2n, "  0")
        PrintLine(f2n, "SECTION")
        ' Each group code line pairs with the value line below it; code 2 names the section.
        PrintLine(f2n, "  2")
        PrintLine(f2n, "CLASSES")
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDSEC")
    End Sub 'Private Sub Make2CLASSES
End Class 'Partial Class cDXFWriter
