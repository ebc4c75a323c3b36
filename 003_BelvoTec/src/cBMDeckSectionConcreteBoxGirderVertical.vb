Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a concrete box girder deck section. It pairs with the sloped box girder
''' interface, but its general data has no ExteriorBayWidth and its fillet members take eight
''' values, F1 to F8, instead of seven. DispIds 1 to 14 line up by purpose across the two
''' interfaces, but the argument lists differ in length. A caller moving from one section type to
''' the other must therefore rewrite the general data and fillet calls, not only switch the
''' interface it casts to. KeepGirdersVertical is still carried in the general data here. Get
''' members fill ByRef arguments, and Set members take the same values in the same order. The fillet
''' and thickness values are positional Doubles, so a transposed argument compiles without warning.
''' The Guid, the DispIds and the member order are the contract with COM clients, and altering any
''' of them breaks existing callers.
''' </summary>
<Guid("E5BA2527-B037-42CB-9F57-8DB62C50BAAB")> _
Public Interface cBMDeckSectionConcreteBoxGirderVertical

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Material
    '  Deck Section Material
    '  Number of Interior Girders
    '  Number of Interior Girders
    '   Units for "TotalWidth", "TotalDepth", "TopSlabThickness", "BottomSlabThickness", "ExteriorGirderThickness" and "InteriorGirderThickness" are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Total Depth at Centerline
    '  Deck Section Total Depth at Centerline
    '  Deck Section Girders kept vertical or sloped flush with exterior edge of bridge
    '  Deck Section Girders vertical or flush with exterior edge of bridge

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double, ByRef TotalDepth As System.Double, ByRef KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double, ByVal TotalDepth As System.Double, ByVal KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As System.Double, ByRef BottomSlabThickness As System.Double, ByRef ExteriorGirderThickness As System.Double, ByRef InteriorGirderThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As System.Double, ByVal BottomSlabThickness As System.Double, ByVal ExteriorGirderThickness As System.Double, ByVal InteriorGirderThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double, ByRef F5 As System.Double, ByRef F6 As System.Double, ByRef F7 As System.Double, ByRef F8 As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double, ByVal F5 As System.Double, ByVal F6 As System.Double, ByVal F7 As System.Double, ByVal F8 As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double, ByRef F5 As System.Double, ByRef F6 As System.Double, ByRef F7 As System.Double, ByRef F8 As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double, ByVal F5 As System.Double, ByVal F6 As System.Double, ByVal F7 As System.Double, ByVal F8 As System.Double) As Integer

    '''<exclude/>

    <DispId(9)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(10)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(11)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(12)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(13)> _
    Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As System.Double, ByRef BottomSlabCutLineDistance As System.Double) As Integer

    '''<exclude/>

    <DispId(14)> _
    Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As System.Double, ByVal BottomSlabCutLineDistance As System.Double) As Integer
End Interface
