Namespace SAP2000UI
''' <summary>
''' The automatic area mesh of an area object: the mesh option and its sizes, numbers and rotation.
''' The Assign Area Automatic Area Mesh dialog names its text boxes after these members.
''' </summary>
Public Structure TYShMesh
    Public MeshOption As Integer
    Public MaxSizeGeneral As Double
    Public SubMeshSize As Double
    Public n1 As Integer
    Public n2 As Integer
    Public MaxSize1 As Double
    Public MaxSize2 As Double
    Public rotation As Double
End Structure
End Namespace
