Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a concrete box girder deck section whose girders may slope; every call names
''' the deck section through Name. The Guid is the interface's identity for COM clients, and the
''' DispId values and member order fix each call's dispatch number and vtable slot, so changing,
''' reusing or reordering them breaks callers already built against it. Each Get returns its values
''' through ByRef arguments, and the matching Set takes the same values in the same order, so a
''' read, change and write round trip keeps argument positions unchanged. Most arguments are plain
''' Doubles passed by position, so swapping two of them still compiles and goes unnoticed. Unlike
''' the vertical box girder interface, general data here includes ExteriorBayWidth, and the fillet
''' members take seven values, F1 to F7, rather than eight. Code shared between the two box types
''' must not assume one argument count.
''' </summary>
<Guid("71F9AC09-67CE-43BB-B5FF-5EF82F22AFA9")> _
Public Interface cBMDeckSectionConcreteBoxGirderSlopedMax

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Material
    '  Deck Section Material
    '  Number of Interior Girders
    '  Number of Interior Girders
    '   Units for "TotalWidth", "TotalDepth", "ExteriorBayWidth", "TopSlabThickness", "BottomSlabThickness", "ExteriorGirderThickness" and "InteriorGirderThickness" are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Total Depth at Centerline
    '  Deck Section Total Depth at Centerline
    '  Deck Section Exterior Bay Width
    '  Deck Section Exterior Bay Width
    '  Deck Section Girders kept vertical or sloped flush with exterior edge of bridge
    '  Deck Section Girders vertical or flush with exterior edge of bridge

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double, ByRef TotalDepth As System.Double, ByRef ExteriorBayWidth As System.Double, ByRef KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double, ByVal TotalDepth As System.Double, ByRef ExteriorBayWidth As System.Double, ByVal KeepGirdersVertical As Boolean) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As System.Double, ByRef BottomSlabThickness As System.Double, ByRef ExteriorGirderThickness As System.Double, ByRef InteriorGirderThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As System.Double, ByVal BottomSlabThickness As System.Double, ByVal ExteriorGirderThickness As System.Double, ByVal InteriorGirderThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double, ByRef F5 As System.Double, ByRef F6 As System.Double, ByRef F7 As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double, ByVal F5 As System.Double, ByVal F6 As System.Double, ByVal F7 As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As System.Double, ByRef F2 As System.Double, ByRef F3 As System.Double, ByRef F4 As System.Double, ByRef F5 As System.Double, ByRef F6 As System.Double, ByRef F7 As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As System.Double, ByVal F2 As System.Double, ByVal F3 As System.Double, ByVal F4 As System.Double, ByVal F5 As System.Double, ByVal F6 As System.Double, ByVal F7 As System.Double) As Integer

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
