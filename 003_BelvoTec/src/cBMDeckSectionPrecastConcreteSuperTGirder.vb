Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("EAA6E1A9-2501-48F5-8F92-6C5A1EB15A78")> _
Public Interface cBMDeckSectionPrecastConcreteSuperTGirder

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Deck Section Slab Material
    '  Deck Section Slab Material
    '  Number of Interior Girders
    '  Number of Interior Girders
    '  Deck Section Total Width
    '  Deck Section Total Width
    '  Deck Section Girder Longitudinal Direction Layout - accordion variable
    '   When GirderLongitudinalLayout is 1, girders are normal to the centerline (Skewed Ends)
    '   When GirderLongitudinalLayout is 2, girders are parallel to a centerline reference (Parallel Girders)
    '  Deck Section Normal Girders (Skewed Ends)
    '  Deck Section Normal Girders (Skewed Ends)
    '  Deck Section Parallel Girders
    '  Deck Section Parallel Girders

    <DispId(1)> _
    Function GetGeneralData(ByVal Name As String, ByRef SlabMaterial As String, ByRef NumberInteriorGirders As System.Int32, ByRef TotalWidth As System.Double, ByRef GirderLongitudinalLayout As System.Int32) As Integer

    '''<exclude/>

    <DispId(2)> _
    Function SetGeneralData(ByVal Name As String, ByVal SlabMaterial As String, ByVal NumberInteriorGirders As System.Int32, ByVal TotalWidth As System.Double, ByVal GirderLongitudinalLayout As System.Int32) As Integer

    '''<exclude/>

    <DispId(3)> _
    Function GetGirderSpacingData(ByVal Name As String, ByRef ConstantSpacing As Boolean, ByRef Spacing() As System.Double) As Integer

    '''<exclude/>

    <DispId(4)> _
    Function SetGirderSpacingData(ByVal Name As String, ByVal ConstantSpacing As Boolean, ByRef Spacing() As System.Double) As Integer

    '''<exclude/>

    <DispId(5)> _
    Function GetSlabThicknessData(ByVal Name As String, ByRef InteriorGirderSlabThickness As System.Double, ByRef ExteriorGirderSlabThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetSlabThicknessData(ByVal Name As String, ByVal InteriorGirderSlabThickness As System.Double, ByVal ExteriorGirderSlabThickness As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder constant name
    '  Girder constant name
    '  Girder name
    '  Girder name

    <DispId(7)> _
    Function GetGirderSectionProperties(ByVal Name As String, ByRef ConstantGirderSection As Boolean, ByRef GirderSection() As System.String) As Integer

    '''<exclude/>
    'REMARKS:
    '  Deck Section Name
    '  Deck Section Name
    '  Girder constant name
    '  Girder constant name
    '  Girder name
    '  Girder name

    <DispId(8)> _
    Function SetGirderSectionProperties(ByVal Name As String, ByVal ConstantGirderSection As Boolean, ByRef GirderSection() As System.String) As Integer

    '''<exclude/>
    'REMARKS:
    '   Returned where "ModelingType" = 1 for standard modeling and 2 for thin wall modeling.
    '   Units for "MaxElementWidthFlange" and "MaxElementHeightWeb" are defined by item LengthUnit.

    <DispId(9)> _
    Function GetGirderModelingForAreaObjectModels(ByVal Name As String, ByRef ModelingType As System.Int32, ByRef MaxElementWidthFlange As System.Double, ByRef MaxElementHeightWeb As System.Double) As Integer

    '''<exclude/>
    'REMARKS:
    '   Returned where "ModelingType" = 1 for standard modeling and 2 for thin wall modeling.
    '   Units for "MaxElementWidthFlange" and "MaxElementHeightWeb" are defined by item LengthUnit.

    <DispId(10)> _
    Function SetGirderModelingForAreaObjectModels(ByVal Name As String, ByVal ModelingType As System.Int32, ByVal MaxElementWidthFlange As System.Double, ByVal MaxElementHeightWeb As System.Double) As Integer

    '''<exclude/>

    <DispId(11)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double, ByRef InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(12)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double, ByVal InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(13)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef OuterThickness As System.Double, ByRef InnerThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(14)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal OuterThickness As System.Double, ByVal InnerThickness As System.Double) As Integer
End Interface
