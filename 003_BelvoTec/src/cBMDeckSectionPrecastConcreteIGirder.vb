Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("F31004EC-9748-41D4-ACA9-C341443F2458")> _
Public Interface cBMDeckSectionPrecastConcreteIGirder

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
    Function GetSlabThicknessData(ByVal Name As String, ByRef TopSlabThickness As System.Double, ByRef ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As System.Double) As Integer

    '''<exclude/>

    <DispId(6)> _
    Function SetSlabThicknessData(ByVal Name As String, ByVal TopSlabThickness As System.Double, ByVal ConstantHaunchHeight As Boolean, ByRef HaunchHeight() As System.Double) As Integer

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

    <DispId(9)> _
    Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef LeftFillet As System.Double, ByRef RightFillet As System.Double) As Integer

    '''<exclude/>

    <DispId(10)> _
    Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal LeftFillet As System.Double, ByVal RightFillet As System.Double) As Integer

    '''<exclude/>

    <DispId(11)> _
    Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef DistanceToFillet As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(12)> _
    Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal DistanceToFillet As System.Double, ByVal OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(13)> _
    Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As System.Double, ByRef DistanceToFillet As System.Double, ByRef OuterThickness As System.Double) As Integer

    '''<exclude/>

    <DispId(14)> _
    Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As System.Double, ByVal DistanceToFillet As System.Double, ByVal OuterThickness As System.Double) As Integer
End Interface
