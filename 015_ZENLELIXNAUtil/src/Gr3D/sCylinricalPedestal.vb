' Builds one mesh from two sPlateRectangle parts. The first is made from W1, H1 and T1 with points
' at the origin and (100, 0, 0), meshed through GetGlobalMesh and raised by H1/2 along Z. The
' second is made from WX2, LY2 and T2 and meshed locally. Both parts are added to the same
' collection.
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.NAUtil.Common.xApp
Imports ZENLELIX.NAUtil.Common.xMath
Imports System.Drawing
Imports System.Math
Namespace Gr3D

  Public Structure sCylinricalPedestal
    Public R1 As Double
    Public W1 As Double
    Public H1 As Double
    Public WX2 As Double
    Public LY2 As Double
    Public T1 As Double
    Public T2 As Double
    Public Params As sParameterInTextSet
#Region "Methods"

    Public Function GetLocalMesh(inMeshPref As cMeshPreferences, Optional inReverseDirCos As Boolean = False) As cGMEntities
      Dim T As New cGMEntities(0)

      Dim P As New sPlateRectangle(W1, H1, T1, New sPoint3D(0, 0, 0), New sPoint3D(100, 0, 0), 0)

      Dim P1 As cGMEntities = P.GetGlobalMesh(inMeshPref)
      P1.Move(0, 0, H1 / 2)
      T.Add(P1)

      Dim C As New sPlateRectangle(WX2, LY2, T2, New sPoint3D(0, 0, 0), New sPoint3D(0, 0, 0), 0)
      Dim C1 As cGMEntities = C.GetLocalMesh(inMeshPref)
      T.Add(C1)
      Return T
    End Function
#End Region
  End Structure
#Region "MeshedBody"

#End Region
End Namespace
