' Holds a sphere's radius, a reference point and a parameter set; no meshing is done here.
Namespace Gr3D
    Public Structure sSphere
        Public Radius As Double
        Public Pt1 As sPoint3D
        Public Params As ZENLELIX.NAUtil.Common.sParameterInTextSet

        Public Sub New(ByVal inRad As Double, ByVal inPt1 As sPoint3D)
            Radius = inRad
            Pt1 = inPt1
        End Sub
    End Structure
End Namespace
