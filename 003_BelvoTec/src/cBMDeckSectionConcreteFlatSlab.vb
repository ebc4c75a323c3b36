Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a flat slab deck section. It has no slab or girder thickness members, so
''' TotalDepth in the general data is the only depth it carries. Fillets are a single left and right
''' horizontal pair, with no vertical set. DispIds run from 1 to 8, with each Get directly followed
''' by its Set. The Guid, the DispIds and the member order are fixed for COM callers.
''' </summary>
<Guid("92BBE38B-3F36-4F62-BCD3-628C44B9E1C2")> _
Public Interface cBMDeckSectionConcreteFlatSlab

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Slab Material
    '  Deck Section Slab Material
    '  Number of Interior Girders
    '  Number of Interior Girders
    '   Units for "TotalWidth" and "TotalDepth" are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Total Depth
    '  Deck Section Total Depth

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double, ByRef TotalDepth As System.Double) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double, ByVal TotalDepth As System.Double) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef LeftFillet As System.Double, ByRef RightFillet As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal LeftFillet As System.Double, ByVal RightFillet As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer
End Interface
