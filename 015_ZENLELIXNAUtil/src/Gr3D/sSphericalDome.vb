' Meshes part of a sphere as a surface of revolution. A circular arc of the sphere's radius,
' between two angles, is laid in the XZ plane, and each of its segments is swept about Z from
' AngZ1 to AngZ2. Triangle normals point from the origin through each vertex.
Namespace Gr3D
    Public Structure sSphericalDome
        Public Dia As Double
        Public AngY1 As Double
        Public AngY2 As Double
        Public AngZ1 As Double
        Public AngZ2 As Double
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet
        ''' <summary>
        ''' The sweep defaults to a full turn, from 0 to 360.
        ''' </summary>
        Sub New(ByVal inDia As Double, ByVal inAngY1 As Double, ByVal inAngY2 As Double)
            Dia = inDia
            AngY1 = inAngY1
            AngY2 = inAngY2
            AngZ1 = 0
            AngZ2 = 360
        End Sub

        Public Function GetLocalMesh(ByVal inMeshPref As cMeshPreferences, Optional ByVal inReverseDirCos As Boolean = False) As cGMEntities

            Dim rad As Double = Dia / 2.0
            ' The counts are fixed at 16 arc segments and 32 sweep steps, so a full turn gives
            ' 11.25 degree steps.
            Dim adiv As Integer = 16
            Dim zdiv As Integer = 32
            Dim tdiv As Double = (AngZ2 - AngZ1) / zdiv
            Dim pathpts() As sPoint3D = mPipingMeshing.GenPathCircleArcXY(rad, AngY1, AngY2, adiv)

            ' Moves each arc point's Y into Z, which puts the arc in the XZ plane so that sweeping
            ' about Z traces the sphere.
            For i = 1 To pathpts.GetUpperBound(0)
                pathpts(i).Z = pathpts(i).Y
                pathpts(i).Y = 0
            Next

            Dim pathlins() As cGMLine = mPipingMeshing.ConvertPointsToLines(pathpts)
            Dim cmp As New cGMEntities(0)
            For i = 1 To pathlins.GetUpperBound(0)
                Dim mycmp As cGMEntities = mPipingMeshing.ExtrudeLineToAreaMeshInPolarZ(pathlins(i), AngZ1, AngZ2, tdiv, inMeshPref.MeshEtityType, True, False)

                Select Case inMeshPref.MeshEtityType
                    ' The sphere is centred at the origin, so each vertex position scaled to unit
                    ' length points outward from the centre. Other entity types keep the normals
                    ' the extrusion gave them.
                    Case eMeshEnitityTypes.RbarsAndPlates, eMeshEnitityTypes.Triangles
                        For j = 1 To mycmp.Count
                            Dim mynt As cGMTriangle = CType(mycmp.Items(j), cGMTriangle)
                            mynt.N1 = mynt.Pt1
                            mynt.N2 = mynt.Pt2
                            mynt.N3 = mynt.Pt3
                            mynt.N1.Normalize()
                            mynt.N2.Normalize()
                            mynt.N3.Normalize()
                            mycmp.Items(j) = mynt
                        Next
                End Select

                cmp.Add(mycmp)
            Next

            Return cmp

        End Function
    End Structure
End Namespace
