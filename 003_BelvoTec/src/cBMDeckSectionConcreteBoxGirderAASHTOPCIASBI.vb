' Declares the COM contract for a catalog-based box girder deck section. Only the standard data
' and the design data have setters. The general, thickness, fillet and overhang getters report
' dimensions as Doubles, while SetStandardSectionData takes Integer codes for span range, depth
' and type, and width. Changing the geometry through this interface therefore goes through those
' codes.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("4E5E36EF-6EF6-4089-A35E-2F6B8792075F")>
Public Interface cBMDeckSectionConcreteBoxGirderAASHTOPCIASBI

' Methods 
    <DispId(1)> Function GetStandardSectionData(ByVal Name As String, ByRef SpanRange As Integer, ByRef DepthAndType As Integer, ByRef Width As Integer, ByRef Material As String, ByRef KeepGirdersVertical As Boolean) As Integer
    ''' <summary>
    ''' Every argument here is ByRef, Material and KeepGirdersVertical included, matching the
    ''' getter's signature.
    ''' </summary>
    <DispId(2)> Function SetStandardSectionData(ByVal Name As String, ByRef SpanRange As Integer, ByRef DepthAndType As Integer, ByRef Width As Integer, ByRef Material As String, ByRef KeepGirdersVertical As Boolean) As Integer
    <DispId(3)> Function GetGeneralData(ByVal Name As String, ByRef Material As String, ByRef TotalWidth As Double, ByRef TotalDepth As Double, ByRef BottomOffset As Double, ByRef KeepGirdersVertical As Boolean) As Integer
    <DispId(4)> Function GetSlabAndGirderThicknessData(ByVal Name As String, ByRef TopSlabThickness As Double, ByRef BottomSlabThickness As Double, ByRef GirderThickness As Double) As Integer
    <DispId(5)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double) As Integer
    <DispId(6)> Function GetFilletVerticalDimensions(ByVal Name As String, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Double) As Integer
    ''' <summary>
    ''' Unlike the other box girder interfaces, this returns one overhang length with no left/right
    ''' split and no outer thickness.
    ''' </summary>
    <DispId(7)> Function GetOverhangDimensions(ByVal Name As String, ByRef OverhangLength As Double) As Integer
    <DispId(8)> Function GetDesignData(ByVal Name As String, ByRef TopSlabCutLineDistance As Double, ByRef BottomSlabCutLineDistance As Double) As Integer
    <DispId(9)> Function SetDesignData(ByVal Name As String, ByVal TopSlabCutLineDistance As Double, ByVal BottomSlabCutLineDistance As Double) As Integer

End Interface
