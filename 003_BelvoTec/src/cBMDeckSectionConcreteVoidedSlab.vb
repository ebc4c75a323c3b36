Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a voided concrete slab deck section. It counts voids through NumberVoids
''' rather than girders, and its general data carries left and right clip bottom offsets. Void
''' geometry is a separate trio of values: distance from the top slab to the void center, void
''' radius, and void center to center distance. Its overhang members take a third value,
''' InnerThickness, so their calls differ from the two-value overhang members of the other
''' cast-in-place sections. The four corner radii are passed in the fixed order top left, top right,
''' bottom left, bottom right. They are all Doubles, so mixing up corners compiles silently. The
''' Guid, the DispIds 1 to 10 and the member order are fixed for COM callers.
''' </summary>
<Guid("AEBA044C-E5B3-4880-981B-E3052E96B09D")> _
Public Interface cBMDeckSectionConcreteVoidedSlab

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Slab Girder Material
    '  Deck Section Slab Girder Material
    '  Number of Voids
    '  Number of Voids
    '   Units for "TotalWidth", "TotalDepth",  "LeftSideClipBottomOffset", "RightSideClipBottomOffset", 
    '  "TopSlabtoVoidCenterDist", "VoidRadius", "VoidCtoCDist", "OverhangLength", "OuterThickness", "InnerThickness", "TopLeftCRadius",
    '  "TopRightCRadius", "BottomLeftCRadius", and "BottomRightCRadius" are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Total Depth
    '  Deck Section Total Depth
    '  Left Side Clip Bottom Offset
    '  Left Side Clip Bottom Offset
    '  Right Side Clip Bottom Offset
    '  Right Side Clip Bottom Offset

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef NumberVoids As System.Int32, ByRef TotalWidth As System.Double, ByRef TotalDepth As System.Double, ByRef LeftSideClipBottomOffset As System.Double, ByRef RightSideClipBottomOffset As System.Double) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal NumberVoids As System.Int32, ByVal TotalWidth As System.Double, ByVal TotalDepth As System.Double, ByVal LeftSideClipBottomOffset As System.Double, ByVal RightSideClipBottomOffset As System.Double) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetVoidLocationAndSizeData(ByVal Name As String, ByRef TopSlabtoVoidCenterDist As System.Double, ByRef VoidRadius As System.Double, ByRef VoidCtoCDist As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetVoidLocationAndSizeData(ByVal Name As String, ByVal TopSlabtoVoidCenterDist As System.Double, ByVal VoidRadius As System.Double, ByVal VoidCtoCDist As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double, ByRef InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double, ByVal InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double, ByRef InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double, ByVal InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(9)> _
    Function GetSectionClipCornerRadius(ByVal Name As String, ByRef TopLeftCRadius As System.Double, ByRef TopRightCRadius As System.Double, ByRef BottomLeftCRadius As System.Double, ByRef BottomRightCRadius As System.Double) As Integer

    '''<exclude/>

    <DispId(10)> _
    Function SetSectionClipCornerRadius(ByVal Name As String, ByVal TopLeftCRadius As System.Double, ByVal TopRightCRadius As System.Double, ByVal BottomLeftCRadius As System.Double, ByVal BottomRightCRadius As System.Double) As Integer
End Interface
