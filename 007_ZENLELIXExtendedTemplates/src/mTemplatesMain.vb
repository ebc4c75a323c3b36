' Appends mesh triangles and lines to flat parallel arrays of coordinates, colours and normals,
' with every vertex stored at one shared running index K1. Callers size the arrays beforehand and
' pass K1 by reference, so successive calls fill consecutive slots.
Option Strict On
Option Explicit On
Imports System.Drawing
Imports System.Math

Imports ZENLELIX.NAUtil.Gr3D
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Module mTemplatesMain


    ''' <summary>
    ''' Writes three vertices at K1, K1 + 1 and K1 + 2 and advances K1 by 3, e.g. from 6 to 9. The
    ''' arrays are not resized, so any that is too short throws IndexOutOfRangeException.
    ''' Coordinates and normals are narrowed to Single without scaling.
    ''' </summary>
    Sub AddTrinagleToArrays(ByVal tTri As cGMTriangle, ByVal inColor As Integer, ByRef K1 As Integer, ByRef tClr() As Integer, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single, ByRef tNX() As Single, ByRef tNy() As Single, ByRef tNz() As Single, Optional ByVal inUsePointColor As Boolean = False)
        tX(K1) = CSng(tTri.Pt1.X)
        ty(K1) = CSng(tTri.Pt1.Y)
        tz(K1) = CSng(tTri.Pt1.Z)

        tX(K1 + 1) = CSng(tTri.Pt2.X)
        ty(K1 + 1) = CSng(tTri.Pt2.Y)
        tz(K1 + 1) = CSng(tTri.Pt2.Z)

        tX(K1 + 2) = CSng(tTri.Pt3.X)
        ty(K1 + 2) = CSng(tTri.Pt3.Y)
        tz(K1 + 2) = CSng(tTri.Pt3.Z)

        ' Takes per-vertex colours from the triangle when requested, otherwise uses inColor for
        ' all three vertices.
        If inUsePointColor Then
            tClr(K1) = tTri.Pt1.Color
            tClr(K1 + 1) = tTri.Pt2.Color
            tClr(K1 + 2) = tTri.Pt3.Color
        Else
            tClr(K1) = inColor
            tClr(K1 + 1) = inColor
            tClr(K1 + 2) = inColor
        End If


        Dim tNorm1 As New sVector3(CSng(tTri.N1.X), CSng(tTri.N1.Y), CSng(tTri.N1.Z))
        Dim tNorm2 As New sVector3(CSng(tTri.N2.X), CSng(tTri.N2.Y), CSng(tTri.N2.Z))
        Dim tNorm3 As New sVector3(CSng(tTri.N3.X), CSng(tTri.N3.Y), CSng(tTri.N3.Z))

        tNX(K1) = tNorm1.X
        tNy(K1) = tNorm1.Y
        tNz(K1) = tNorm1.Z

        tNX(K1 + 1) = tNorm2.X
        tNy(K1 + 1) = tNorm2.Y
        tNz(K1 + 1) = tNorm2.Z

        tNX(K1 + 2) = tNorm3.X
        tNy(K1 + 2) = tNorm3.Y
        tNz(K1 + 2) = tNorm3.Z

        K1 = K1 + 3
    End Sub
    Sub AddLineToArrays(ByVal tTri As cGMLine, ByVal inColor As Integer, ByRef K1 As Integer, ByRef tClr() As Integer, ByRef tX() As Single, ByRef ty() As Single, ByRef tz() As Single)
        ' Unlike triangle coordinates, line coordinates are divided by xApp.CordFactor, e.g. a
        ' factor of 1000 turns 2500 into 2.5. K1 advances by 2, and no normals are written.
        Dim tF As Double = 1 / xApp.CordFactor
        tX(K1) = CSng(tTri.Pt1.X * tF)
        ty(K1) = CSng(tTri.Pt1.Y * tF)
        tz(K1) = CSng(tTri.Pt1.Z * tF)

        tX(K1 + 1) = CSng(tTri.Pt2.X * tF)
        ty(K1 + 1) = CSng(tTri.Pt2.Y * tF)
        tz(K1 + 1) = CSng(tTri.Pt2.Z * tF)

        tClr(K1) = inColor
        tClr(K1 + 1) = inColor

        K1 = K1 + 2
    End Sub


End Module
