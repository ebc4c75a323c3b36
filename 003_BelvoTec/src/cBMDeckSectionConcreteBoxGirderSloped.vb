' Declares the COM contract for a box girder deck section whose exterior girders have bottom
' offsets, as Get/Set pairs keyed by section name. General data carries material, interior girder
' count, width, depth, separate left and right exterior girder bottom offsets, and a
' KeepGirdersVertical flag. The remaining pairs cover slab and girder thicknesses, eight fillet
' dimensions in each direction, overhangs per side and design cut lines. Setters take every value
' ByVal.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("909AE55B-56B3-464E-82EB-B449620F6BCC")>
Public Interface cBMDeckSectionConcreteBoxGirderSloped

' Methods 
    <DispId(1)> Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef NumberInteriorGirders As Integer, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef LeftExteriorGirderBottomOffset As Double, ByRef RightExteriorGirderBottomOffset As Double, ByRef KeepGirdersVertical As Boolean) As Integer
    ''' <summary>
    ''' Left and right exterior girder bottom offsets are separate Doubles, so each side takes its
    ''' own value in the same call.
    ''' </summary>
    <DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal Material As String, ByVal NumberInteriorGirders As Integer, ByVal TotalWidth As Double, ByVal TotalDepth As Double, ByVal LeftExteriorGirderBottomOffset As Double, ByVal RightExteriorGirderBottomOffset As Double, ByVal KeepGirdersVertical As Boolean) As Integer
    <DispId(3)> Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef ExteriorGirderThickness As Double, ByRef InteriorGirderThickness As Double) As Integer
    <DispId(4)> Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal TopSlabThickness As Double, ByVal BottomSlabThickness As Double, ByVal ExteriorGirderThickness As Double, ByVal InteriorGirderThickness As Double) As Integer
    ''' <summary>
    ''' Eight fillet values, the same count as the radius section. The setter has no optional
    ''' parameters, so all eight are passed on every call.
    ''' </summary>
    <DispId(5)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer
    <DispId(6)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer
    <DispId(7)> Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double, ByRef F4 As Double, ByRef F5 As Double, ByRef F6 As Double, ByRef F7 As Double, ByRef F8 As Double) As Integer
    <DispId(8)> Function SetFilletVerticalDimensions(ByVal Name As String, ByVal F1 As Double, ByVal F2 As Double, ByVal F3 As Double, ByVal F4 As Double, ByVal F5 As Double, ByVal F6 As Double, ByVal F7 As Double, ByVal F8 As Double) As Integer
    ''' <summary>
    ''' The overhang signatures match the other box girder interfaces: a length and an outer
    ''' thickness for each side.
    ''' </summary>
    <DispId(9)> Function GetLeftOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer
    <DispId(10)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer
    <DispId(11)> Function GetRightOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double, ByRef OuterThickness As Double) As Integer
    <DispId(12)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal OverhangLength As Double, ByVal OuterThickness As Double) As Integer
    <DispId(13)> Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer
    <DispId(14)> Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer

End Interface
