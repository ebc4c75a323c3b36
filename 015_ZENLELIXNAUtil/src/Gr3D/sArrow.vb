' Builds a triangle mesh for a 3D arrow: a cylindrical shaft of diameter Dia1 with a cone of base
' diameter Dia2 and length LHead on top. GetLocalMesh lays the arrow along +Z starting at the
' origin. GetGlobalMesh then shifts it by Offset1, turns +Z onto the Pt1-to-Pt2 direction and
' moves it to Pt1.
Imports ZENLELIX.NAUtil.Gr2D
Imports ZENLELIX.NAUtil.Gr3D
Imports SharpDX

Namespace Gr3D
''' <summary>
''' 3D arrow data structure
''' </summary>
''' <remarks></remarks>
Public Structure sArrow
    Public Dia1 As Double
    Public Dia2 As Double
    Public Pt1 As sPoint3D
    Public Pt2 As sPoint3D
    Public LHead As Double
    Public Offset1 As Double
    Public Offset2 As Double
    Public Params As Common.sParameterInTextSet

    Public Sub New(inDia1 As Double, inDia2 As Double, inLTotal As Double, inLHead As Double)
        Dia1 = inDia1
        Dia2 = inDia2
        LHead = inLHead
        'Automatically assumed pts start at origin and in the positive Z direction
        Pt2 = New sPoint3D(0, 0, inLTotal)
    End Sub

    Public Sub New(inDia1 As Double, inDia2 As Double, inLHead As Double, inPt1 As sPoint3D, inPt2 As sPoint3D, inOffset1 As Double, inOffset2 As Double)
        Dia1 = inDia1
        Dia2 = inDia2
        LHead = inLHead
        Pt1 = inPt1
        Pt2 = inPt2
        Offset1 = inOffset1
        Offset2 = inOffset2
    End Sub

    ''' <summary>
    ''' Direction vector along the local Z axis
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DirVector() As sVector3
        Dim aVec As sVector3
        aVec = sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3)
        aVec.Normalize()
        Return aVec
    End Function

    Public Function Length() As Double
        Return sVector3.Subtract(Pt2.ToVector3, Pt1.ToVector3).Length
    End Function

    Public Function GetGlobalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim aEnts As cGMEntities = GetLocalMesh(inMeshPref)
        ' The Offset1 shift is made before the rotation, so it runs along the arrow's own axis
        ' rather than along global Z.
        aEnts.Move(0, 0, Offset1)
        Dim aZDir As sVector3 = DirVector()
        Dim aMatrix As sMatrix = sMatrix.GetMatrixForGlobalZToVector(aZDir)
        aEnts.Transform(aMatrix)
        aEnts.Move(Pt1.X, Pt1.Y, Pt1.Z)
        Return aEnts
    End Function

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences) As cGMEntities
        Dim aEnts As New cGMEntities(0)
        ' The shaft gets whatever length remains after the head and both offsets. For example,
        ' Length 100, LHead 10 and offsets of 5 and 5 give a shaft from 0 to 80 and a head from 80
        ' to 90, which GetGlobalMesh then places at 5 to 95.
        Dim atLen As Double = Length() - (LHead + Offset1 + Offset2)
        Dim arod As New sCylinder(Dia1 / 2.0, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, atLen))
        Dim aHead As New sCone(Dia2 / 2.0, Dia2 / 100.0, New sPoint3D(0, 0, atLen), New sPoint3D(0, 0, atLen + LHead))
        ' The shaft uses half the usual circumferential divisions and a single length division.
        aEnts.Add(arod.GetGlobalMesh(inMeshPref, inMeshPref.NPipeXSDiv / 2, 1))
        aEnts.Add(aHead.GetGlobalMesh(inMeshPref))
        Return aEnts
    End Function
End Structure
End Namespace
