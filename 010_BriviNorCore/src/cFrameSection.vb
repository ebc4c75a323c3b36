' Records a frame section's name, shape, material usage and dimensions, with constructors that
' each fix the shape or copy a given one. IsSameWith compares two sections by every stored field
' except Name.
Option Explicit On
Option Strict On

Imports ZENLELIX.NAUtil.Global.Common

''' <summary>
''' This class holds frame section property information
''' </summary>
''' <remarks></remarks>
Public Class cFrameSection
    Public Name As String
    Public Shape As eFrameSectionTypes
    Public MaterialType As eStandardMatUsage
    Public TotalD As Double
    Public TotalB As Double
    Public WallT As Double


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Always rectangular; WallT stays 0.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                        ByVal inMat As eStandardMatUsage, _
                        ByVal inTotalD As Double, ByVal inTotalB As Double)

        Name = inName
        Shape = eFrameSectionTypes.Rectanglular
        MaterialType = inMat
        TotalD = inTotalD
        TotalB = inTotalB
    End Sub

    ''' <summary>
    ''' Always circular; the diameter fills both TotalD and TotalB and WallT stays 0.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                        ByVal inMat As eStandardMatUsage, _
                        ByVal inDia As Double)

        Name = inName
        Shape = eFrameSectionTypes.Circular
        MaterialType = inMat
        TotalD = inDia
        TotalB = inDia

    End Sub

    ''' <summary>
    ''' The single diameter is stored as both TotalD and TotalB whatever shape inType is.
    ''' </summary>
    Public Sub New(ByVal inName As String, _
                        ByVal inMat As eStandardMatUsage, _
                        ByVal inType As eFrameSectionTypes, _
                        ByVal inDia As Double, ByVal inWallThickness As Double)

        Name = inName
        Shape = inType
        MaterialType = inMat
        TotalD = inDia
        TotalB = inDia
        WallT = inWallThickness

    End Sub

    Public Sub New(ByVal inName As String, _
                        ByVal inMat As eStandardMatUsage, _
                        ByVal inType As eFrameSectionTypes, _
                        ByVal inTotalD As Double, ByVal inTotalB As Double, _
                        ByVal inWallT As Double)

        Name = inName
        Shape = inType
        MaterialType = inMat
        TotalD = inTotalD
        TotalB = inTotalB
        WallT = inWallT
    End Sub

    ''' <summary>
    ''' Check if section is same with other
    ''' </summary>
    ''' <param name="inXS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSameWith(ByVal inXS As cFrameSection) As Boolean
        ' Name is excluded, so differently named sections with equal data match. Doubles are
        ' compared exactly, so 12.0 and 12.0000001 differ. And evaluates all five tests, and a
        ' Nothing inXS throws a NullReferenceException.
        Dim vRet As Boolean = False

        'Compare material, shape and dimensions
        If Me.MaterialType = inXS.MaterialType And _
            Me.Shape = inXS.Shape And _
            Me.TotalB = inXS.TotalB And _
            Me.TotalD = inXS.TotalD And _
            Me.WallT = inXS.WallT Then
            vRet = True
        End If

        Return vRet
    End Function

End Class
