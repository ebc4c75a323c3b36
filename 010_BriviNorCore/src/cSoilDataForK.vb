' Describes a layered soil stiffness profile as a list of layers, each with a thickness, a K value
' and a shear factor, plus a QuickStart summary. The constructors generate layers whose K varies
' linearly around a central value. FixLayers pads the last layer to reach a total depth, and Clone
' makes an independent copy. Layers can also be rebuilt from a DataTable or written to and read
' from pipe-separated text.
Imports System.Data

Public Class cSoilDataForK
    Public Layers As List(Of cSoilKVal)
    Public UseAsDefult As Boolean
    Public SoilProperties As QuickStart
    Public Sub New()
        SoilProperties = New QuickStart()
    End Sub
    ''' <summary>
    ''' Scales K linearly around inKVal so the layer mean equals inKVal. For three layers, the
    ''' factors are 1 − 0.5/3 ≈ 0.833, then 1, then ≈ 1.167. A count of zero gives no layers.
    ''' </summary>
    Public Sub New(ByVal inNLayer As Integer, ByVal inTh As Double, ByVal inKVal As Double, ByVal inShearFactor As Double)
        Dim tmpInc As Double = 1
        Layers = New List(Of cSoilKVal)
        SoilProperties = New QuickStart(inNLayer, inTh * inNLayer, inKVal)
        For i As Integer = 0 To inNLayer - 1
            tmpInc = 1 + 0.5 * (i + 1 - (inNLayer + 1) / 2) / inNLayer
            Layers.Add(New cSoilKVal(inTh, inKVal * tmpInc, inShearFactor))
        Next i
    End Sub
    ''' <summary>
    ''' tmpAlfa is chosen so that the last layer's K divided by the first layer's K equals inRatio,
    ''' while the mean stays inKVal. For two layers with ratio 3, tmpAlfa is 2, giving factors 0.5
    ''' and 1.5. For one layer, tmpAlfa stays 1 and the only factor is 1.
    ''' </summary>
    Public Sub New(ByVal inRatio As Double, ByVal inNLayer As Integer, ByVal inTh As Double, ByVal inKVal As Double, ByVal inShearFactor As Double)
        '\frac{k_n}{k_1}=\frac{n\left(r-1\right)}{\left(x-1\right)\left(r+1\right)}
        Dim tmpAlfa As Double = 1
        Dim tmpInc As Double = 1


        If inNLayer > 1 Then
            tmpAlfa = 2 * inNLayer * (inRatio - 1) / (((inNLayer - 1) * (inRatio + 1)))
        End If
        Layers = New List(Of cSoilKVal)
        For i As Integer = 0 To inNLayer - 1
            tmpInc = 1 + tmpAlfa * (i + 1 - (inNLayer + 1) / 2) / inNLayer
            Layers.Add(New cSoilKVal(inTh, inKVal * tmpInc, inShearFactor))
        Next i
        SoilProperties = New QuickStart(inNLayer, inTh * inNLayer, inKVal)
    End Sub
    ''' <summary>
    ''' Only ever thickens the last layer; a stack already at or beyond the total is left alone. For
    ''' example, layers of 2 and 3 with a total of 10 become 2 and 8. An empty list stays empty, and
    ''' Nothing becomes an empty list.
    ''' </summary>
    Public Sub FixLayers(ByVal inTotalThickness As Double)
        If Layers IsNot Nothing Then
            Dim tmpTh As Double = 0
            Dim tmpN = Layers.Count - 1
            If tmpN >= 0 Then
                For i As Integer = 0 To tmpN
                    tmpTh += Layers(i).Thickness
                Next i
                If tmpTh < inTotalThickness Then
                    Layers(tmpN).Thickness += (inTotalThickness - tmpTh)
                End If
            End If
        Else
            Layers = New List(Of cSoilKVal)
        End If
    End Sub
    Public Function Clone() As cSoilDataForK
        Dim mySoiL As New cSoilDataForK()
        mySoiL.UseAsDefult = Me.UseAsDefult
        ' A new QuickStart and new cSoilKVal objects are built, so editing the clone never changes
        ' this instance; Layers that is Nothing comes back as an empty list.
        mySoiL.SoilProperties = New QuickStart(Me.SoilProperties)
        mySoiL.Layers = New List(Of cSoilKVal)
        If Me.Layers IsNot Nothing Then
            For i As Integer = 0 To Me.Layers.Count - 1
                mySoiL.Layers.Add(New cSoilKVal(Me.Layers(i).Thickness, Me.Layers(i).KVal, Me.Layers(i).ShearFactor))
            Next i
        End If
        Return mySoiL
    End Function
    Public Overrides Function ToString() As String
        Return String.Format("<Click to Modify ({0} values)>", If(Layers Is Nothing, 0, Layers.Count))
    End Function
    Public Sub UpdateFromDataTable(ByVal inDataTable As DataTable)
        ' Replaces all existing layers rather than merging with them, once every row has converted.
        Dim lLayers As New List(Of cSoilKVal)
        For i As Integer = 0 To inDataTable.Rows.Count - 1
            ' A caption of a single space marks a leading extra column, so the three values shift
            ' one column right. Either way, the order read is thickness, K, shear factor. CDbl
            ' throws on a non-numeric cell.
            If inDataTable.Columns(0).Caption = " " Then
                lLayers.Add(New cSoilKVal(CDbl(inDataTable.Rows(i)(1)), CDbl(inDataTable.Rows(i)(2)), CDbl(inDataTable.Rows(i)(3))))
            Else
                lLayers.Add(New cSoilKVal(CDbl(inDataTable.Rows(i)(0)), CDbl(inDataTable.Rows(i)(1)), CDbl(inDataTable.Rows(i)(2))))
            End If
        Next i
        Layers = lLayers
    End Sub
    ''' <summary>The layers as "KVal,Thickness,ShearFactor|...", as the templates' XML streams keep them.</summary>
    Public Function LayersText() As String
        Return String.Join("|", Layers.Select(Function(k) String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", k.KVal, k.Thickness, k.ShearFactor)))
    End Function

    ''' <summary>The layers that LayersText wrote.</summary>
    Public Shared Function LayersFrom(ByVal inText As String) As List(Of cSoilKVal)
        ' Each segment is K first, but the cSoilKVal constructor takes thickness first, hence
        ' L(1), L(0), L(2). For example, "100,2,1" gives thickness 2, K 100 and shear 1. An empty
        ' string or a segment with fewer than three numbers throws.
        Return inText.Split("|"c).Select(Function(t) Array.ConvertAll(t.Split(","c), Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture))).Select(Function(L) New cSoilKVal(L(1), L(0), L(2))).ToList()
    End Function
End Class
''' <summary>
''' A plain layer record; its constructor takes thickness, then K, then shear factor.
''' </summary>
Public Class cSoilKVal
    Public KVal As Double
    Public Thickness As Double
    Public ShearFactor As Double
    Public Sub New(ByVal inThicknes As Double, ByVal inK As Double, ByVal inShearFactor As Double)
        Thickness = inThicknes
        KVal = inK
        ShearFactor = inShearFactor
    End Sub
End Class
