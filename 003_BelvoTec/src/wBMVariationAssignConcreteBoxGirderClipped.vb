''' <summary>
''' Forwards the clipped box girder variation interface to the inner object held by the cWrapper
''' base, with one Get/Set pair per data group, each keyed by Name and SpanName. The groups are
''' general size, slab and girder thickness, nine horizontal and nine vertical fillet values, and
''' left and right overhangs, each with a length and an outer thickness. Values travel as strings in
''' fixed positional order, and the inner call's Integer result comes back unchanged. The wrapper
''' stores nothing, so it adds no checks and needs no call order of its own. Its members are Private
''' and reachable only through the cBMVariationAssignConcreteBoxGirderClipped interface.
''' </summary>
Friend Class wBMVariationAssignConcreteBoxGirderClipped
    Inherits cWrapper(Of cBMVariationAssignConcreteBoxGirderClipped)
    Implements cBMVariationAssignConcreteBoxGirderClipped

    ''' <summary>
    ''' Two general values, TotalWidth and TotalDepth, come back through ByRef strings handed
    ''' straight to the inner call.
    ''' </summary>
    Private Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetGeneralData
        Return ObjInner.GetGeneralData(Name, SpanName, TotalWidth, TotalDepth)
    End Function

    ''' <summary>
    ''' The order of TotalWidth and TotalDepth matches the getter, so a read-then-write round trip
    ''' needs no reordering.
    ''' </summary>
    Private Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal TotalDepth As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetGeneralData
        Return ObjInner.SetGeneralData(Name, SpanName, TotalWidth, TotalDepth)
    End Function

    ''' <summary>
    ''' Girder thickness is split into exterior and interior values, giving four outputs in the
    ''' order top slab, bottom slab, exterior girder, interior girder.
    ''' </summary>
    Private Function GetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness As String, ByRef BottomSlabThickness As String, ByRef ExteriorGirderThickness As String, ByRef InteriorGirderThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetSlabAndGirderThicknessData
        Return ObjInner.GetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' The four thicknesses are forwarded ByVal in the getter's order, so the inner call cannot
    ''' alter the caller's copies.
    ''' </summary>
    Private Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByVal TopSlabThickness As String, ByVal BottomSlabThickness As String, ByVal ExteriorGirderThickness As String, ByVal InteriorGirderThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetSlabAndGirderThicknessData
        Return ObjInner.SetSlabAndGirderThicknessData(Name, SpanName, TopSlabThickness, BottomSlabThickness, ExteriorGirderThickness, InteriorGirderThickness)
    End Function

    ''' <summary>
    ''' Nine fillet values, F1 to F9, travel by position. The signature has no optional parameters,
    ''' so every slot needs a variable even when only one value is wanted.
    ''' </summary>
    Private Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetFilletHorizontalDimensions
        Return ObjInner.GetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    ''' <summary>
    ''' All nine horizontal values are set in one call. The wrapper does not check any of them
    ''' before forwarding.
    ''' </summary>
    Private Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetFilletHorizontalDimensions
        Return ObjInner.SetFilletHorizontalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    ''' <summary>
    ''' This is the vertical counterpart of the nine-value horizontal getter, with the same slot
    ''' order.
    ''' </summary>
    Private Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetFilletVerticalDimensions
        Return ObjInner.GetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    ''' <summary>
    ''' Passes F1 to F9 ByVal in the order the vertical getter returns them.
    ''' </summary>
    Private Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetFilletVerticalDimensions
        Return ObjInner.SetFilletVerticalDimensions(Name, SpanName, F1, F2, F3, F4, F5, F6, F7, F8, F9)
    End Function

    ''' <summary>
    ''' The left overhang returns a length and an outer thickness, in that order.
    ''' </summary>
    Private Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetLeftOverhangDimensions
        Return ObjInner.GetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Forwards the left overhang length and outer thickness ByVal, unchanged.
    ''' </summary>
    Private Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetLeftOverhangDimensions
        Return ObjInner.SetLeftOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Has the same two-value layout as the left side, for the right overhang.
    ''' </summary>
    Private Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.GetRightOverhangDimensions
        Return ObjInner.GetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Takes the right side's length first and its outer thickness second.
    ''' </summary>
    Private Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer Implements cBMVariationAssignConcreteBoxGirderClipped.SetRightOverhangDimensions
        Return ObjInner.SetRightOverhangDimensions(Name, SpanName, OverhangLength, OuterThickness)
    End Function

    ''' <summary>
    ''' Both constructor values go only to the cWrapper base constructor, which holds the inner
    ''' object every method forwards to.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
