Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a concrete tee beam deck section, with separate slab and girder materials and
''' the KeepGirdersVertical flag in its general data. Exterior and interior girders are each
''' described by four Doubles, always in the same order: DepthAboveFlare, FlareDepth,
''' ThicknessAboveFlare, ThicknessBelowFlare. That order matches between the Get and the Set, so
''' values read from one girder can be passed straight to the other. The horizontal and vertical
''' fillet members both take exactly four values, F1 to F4, so the two lists stay the same length.
''' All dimensions are positional Doubles, so a transposition compiles without warning. The Guid,
''' the DispIds 1 to 16 and the member order are fixed for COM callers, and changing them breaks
''' existing clients.
''' </summary>
<Guid("30F8D44D-822C-4D1E-ABBC-0D99526855AE")> _
Public Interface cBMDeckSectionConcreteTeeBeam

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Slab Material
    '  Deck Section Slab Material
    '  Deck Section Girder Material
    '  Deck Section Girder Material
    '  Number of Interior Girders
    '  Number of Interior Girders
    '   Units for "TotalWidth", "TotalDepth", "SlabThickness", "DepthAboveFlare", "FlareDepth",
    '  "ThicknessAboveFlare", "ThicknessBelowFlare",  are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Total Depth at Centerline
    '  Deck Section Total Depth at Centerline
    '  Deck Section Girders kept vertical or sloped flush with exterior edge of bridge
    '  Deck Section Girders vertical or flush with exterior edge of bridge

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef GirderMaterial As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double, ByRef TotalDepth As System.Double, ByRef KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal GirderMaterial As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double, ByVal TotalDepth As System.Double, ByVal KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetSlabThicknessData(ByVal Name As String, ByRef SlabThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetSlabThicknessData(ByVal Name As String, ByVal SlabThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetExteriorGirderData(ByVal Name As String, ByRef DepthAboveFlare As System.Double, ByRef FlareDepth As System.Double, ByRef ThicknessAboveFlare As System.Double, ByRef ThicknessBelowFlare As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetExteriorGirderData(ByVal Name As String, ByVal DepthAboveFlare As System.Double, ByVal FlareDepth As System.Double, ByVal ThicknessAboveFlare As System.Double, ByVal ThicknessBelowFlare As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetInteriorGirderData(ByVal Name As String, ByRef DepthAboveFlare As System.Double, ByRef FlareDepth As System.Double, ByRef ThicknessAboveFlare As System.Double, ByRef ThicknessBelowFlare As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetInteriorGirderData(ByVal Name As String, ByVal DepthAboveFlare As System.Double, ByVal FlareDepth As System.Double, ByVal ThicknessAboveFlare As System.Double, ByVal ThicknessBelowFlare As System.Double) As Integer

    '''<exclude/>

    <DispId(9)> _
    Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double) As Integer

    '''<exclude/>

    <DispId(10)> _
    Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double) As Integer

    '''<exclude/>

    <DispId(11)> _
    Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double) As Integer

    '''<exclude/>

    <DispId(12)> _
    Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double) As Integer

    '''<exclude/>

    <DispId(13)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(14)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(15)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(16)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer
End Interface
