' Stands in for the AutoCAD application's automation object (ProgID "AutoCAD.Application.19", the
' first one the DWG writer asks for through CreateObject). It keeps the drawing in memory and SaveAs
' writes it as a plain text listing: one line a layer, line type and entity, with what is set on it.
Imports System.Runtime.InteropServices

<ProgId("AutoCAD.Application.19"), ComVisible(True)>
Public Class AcadApplication
    Public ReadOnly Property ActiveDocument As New AcadDocument

    ''' <summary>
    ''' Quit does nothing in this stub, unlike AutoCAD, where it closes the application.
    ''' </summary>
    Public Sub Quit()
    End Sub
End Class

Public Class AcadDocument
    Public ReadOnly Property Layers As New AcadLayers
    Public ReadOnly Property Linetypes As New AcadLinetypes
    Public ReadOnly Property ModelSpace As New AcadModelSpace

    Public Sub SaveAs(ByVal inFileName As String)
        Dim lines As New List(Of String) From {"AutoCAD stand-in drawing"}
        For Each l As AcadLayer In Layers.Items
            lines.Add("LAYER " & l.Name & " " & l.Color)
        Next
        For Each t As String In Linetypes.Loaded
            lines.Add("LINETYPE " & t)
        Next
        For Each e As AcadEntity In ModelSpace.Items
            lines.Add(e.Describe)
        Next
        IO.File.WriteAllLines(inFileName, lines)
    End Sub
End Class

Public Class AcadLayer
    Public Name As String
    Public Property Color As Integer
End Class

Public Class AcadLayers
    Public ReadOnly Items As New List(Of AcadLayer)

    Public Function Add(ByVal inName As String) As AcadLayer
        Dim l As AcadLayer = Items.Find(Function(x) x.Name = inName)
        If l Is Nothing Then
            l = New AcadLayer With {.Name = inName, .Color = 7}
            Items.Add(l)
        End If
        Return l
    End Function
End Class

Public Class AcadLinetypes
    Public ReadOnly Loaded As New List(Of String)

    ''' <summary>
    ''' This stub ignores inFile and only records the name, unlike AutoCAD, which reads the line
    ''' type's definition from that .lin file.
    ''' </summary>
    Public Sub Load(ByVal inName As String, ByVal inFile As String)
        If Not Loaded.Contains(inName) Then Loaded.Add(inName)
    End Sub
End Class

Public Class AcadAcCmColor
    Public Property ColorIndex As Integer = 256
End Class

Public Class AcadEntity
    Public ReadOnly Kind As String
    Public ReadOnly Coordinates As Double()
    Public Property Layer As String = "0"
    Public Property Linetype As String = "ByLayer"
    Public ReadOnly Property TrueColor As New AcadAcCmColor
    Public Property Closed As Boolean
    Public Property TextString As String = ""
    Public Property Height As Double
    Public Property Rotation As Double
    Public Property TextHeight As Double
    Public Property TextOverride As String = ""
    Public Property TextRotation As Double
    Public Property AttachmentPoint As Integer

    Public Sub New(ByVal inKind As String, ByVal ParamArray inCoords() As Double)
        Kind = inKind
        Coordinates = inCoords
    End Sub

    ''' <summary>Kind, layer, colour, line type, coordinates, Closed and each of the sizes, turns and attachment set, then the text.</summary>
    Public Function Describe() As String
        Dim f As Func(Of Double, String) = Function(v) v.ToString("R", Globalization.CultureInfo.InvariantCulture)
        Dim c As String = String.Join(" ", Coordinates.Select(f))
        If Closed Then c &= " Closed"
        If Height <> 0 Then c &= " Height=" & f(Height)
        If Rotation <> 0 Then c &= " Rotation=" & f(Rotation)
        If TextHeight <> 0 Then c &= " TextHeight=" & f(TextHeight)
        If AttachmentPoint <> 0 Then c &= " AttachmentPoint=" & AttachmentPoint
        Dim t As String = If(TextOverride <> "", TextOverride, TextString)
        Return Kind & " " & Layer & " " & TrueColor.ColorIndex & " " & Linetype & " " & c & If(t <> "", " """ & t & """", "")
    End Function
End Class

Public Class AcadModelSpace
    Public ReadOnly Items As New List(Of AcadEntity)

    Private Function Keep(ByVal e As AcadEntity) As AcadEntity
        Items.Add(e)
        Return e
    End Function

    Public Function AddPoint(ByVal inPt As Double()) As AcadEntity
        Return Keep(New AcadEntity("POINT", inPt))
    End Function

    Public Function AddLine(ByVal inPt1 As Double(), ByVal inPt2 As Double()) As AcadEntity
        Return Keep(New AcadEntity("LINE", inPt1.Concat(inPt2).ToArray))
    End Function

    Public Function Add3DPoly(ByVal inPts As Double()) As AcadEntity
        Return Keep(New AcadEntity("POLYLINE", inPts))
    End Function

    Public Function AddCircle(ByVal inCenter As Double(), ByVal inRadius As Double) As AcadEntity
        Return Keep(New AcadEntity("CIRCLE", inCenter.Concat({inRadius}).ToArray))
    End Function

    Public Function AddText(ByVal inText As String, ByVal inPt As Double(), ByVal inHeight As Double) As AcadEntity
        Return Keep(New AcadEntity("TEXT", inPt) With {.TextString = inText, .Height = inHeight})
    End Function

    Public Function AddMText(ByVal inPt As Double(), ByVal inWidth As Double, ByVal inText As String) As AcadEntity
        Return Keep(New AcadEntity("MTEXT", inPt.Concat({inWidth}).ToArray) With {.TextString = inText})
    End Function

    ''' <summary>An aligned dimension from inPtA to inPtB, its line through inPtL; its text is the distance.</summary>
    Public Function AddDimAligned(ByVal inPtA As Double(), ByVal inPtB As Double(), ByVal inPtL As Double()) As AcadEntity
        ' This stub formats the text to at most three decimals in the invariant culture, unlike
        ' AutoCAD, which formats a dimension's measured text by the dimension style in force.
        Dim d As Double = Math.Sqrt(Enumerable.Range(0, 3).Sum(Function(i) (inPtB(i) - inPtA(i)) ^ 2))
        Return Keep(New AcadEntity("DIMALIGNED", inPtA.Concat(inPtB).Concat(inPtL).ToArray) With {.TextString = d.ToString("0.###", Globalization.CultureInfo.InvariantCulture)})
    End Function
End Class
