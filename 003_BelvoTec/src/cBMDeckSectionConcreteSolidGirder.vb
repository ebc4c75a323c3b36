Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM interface for a concrete deck on solid girders, with the slab material and girder material
''' given separately. Spacing is a Double array passed ByRef to both the Get and the Set member. On
''' Get, the callee can therefore replace the caller's array rather than only fill it. Exterior and
''' interior girders are read and written through separate members that take the same three values
''' in the same order: GirderDepth, TopWidth, BottomWidth. Because these are positional Doubles,
''' swapping top and bottom width compiles silently. The general data has no depth argument. The
''' Guid, the DispIds 1 to 14 and the member order are fixed for COM callers.
''' </summary>
<Guid("AA26A801-7021-4877-8B74-7F4F9DB9CD48")> _
Public Interface cBMDeckSectionConcreteSolidGirder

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
    '   Units for "TotalWidth", "SlabThickness", "Spacing", "GirderDepth", "TopWidth", "BottomWidth" are
    '    defined by the item LengthUnit.
    '  Deck Section Total Width
    '  Deck Section Total Width

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef GirderMaterial As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal GirderMaterial As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetGirderSpacingData(ByVal Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetGirderSpacingData(ByVal Name As String, ByVal ConstantSpacing As Boolean, ByRef Spacing() As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetSlabThicknessData(ByVal Name As String, ByRef SlabThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetSlabThicknessData(ByVal Name As String, ByVal SlabThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(7)> _
    Function GetExteriorGirderData(ByVal Name As String, ByRef GirderDepth As System.Double, ByRef TopWidth As System.Double, ByRef BottomWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(8)> _
    Function SetExteriorGirderData(ByVal Name As String, ByVal GirderDepth As System.Double, ByVal TopWidth As System.Double, ByVal BottomWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(9)> _
    Function GetInteriorGirderData(ByVal Name As String, ByRef GirderDepth As System.Double, ByRef TopWidth As System.Double, ByRef BottomWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(10)> _
    Function SetInteriorGirderData(ByVal Name As String, ByVal GirderDepth As System.Double, ByVal TopWidth As System.Double, ByVal BottomWidth As System.Double) As Integer

    '''<exclude/>

    <DispId(11)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(12)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(13)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(14)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double) As Integer
End Interface
