' Declares cut queries that use no WebIndex or GirderIndex. Rebar, stress points, tendons and
' section values are all addressed by Name and CutIndex alone.
Imports System.Runtime.InteropServices

<Guid("e6f45484-a411-4ccd-a1f6-b0b6c6b966f4")> _
Public Interface cBASConcSlab

    ''' <summary>
    ''' Returns CountPoint for the whole cut. GetSuperCutStressPoint then reads a point by
    ''' PointIndex under the same Name and CutIndex.
    ''' </summary>
    <DispId(1)> Function CountSuperCutStressPoint(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByRef CountPoint As System.Int32) As System.Int32
    ''' <summary>
    ''' Keeps the GetSuperCutGirderRebarLong name and DispId 2 but has no GirderIndex, so argument
    ''' lists built for cBASConcBox cannot be passed unchanged.
    ''' </summary>
    <DispId(2)> Function GetSuperCutGirderRebarLong(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByRef Mat As System.String, ByRef RebarCount As System.Int32, ByRef RebarX As System.Double(), ByRef RebarY As System.Double(), ByRef DType As System.Int32(), ByRef RebarSize As System.String(), ByRef NumberBars As System.Int32()) As System.Int32
    <DispId(3)> Function GetSuperCutGirderRebarTransv(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal DistBefore As System.Double, ByVal DistAfter As System.Double, ByRef Mat As System.String, ByRef RebarTransV As System.Double) As System.Int32
    <DispId(4)> Function GetSuperCutSectionPropsAtY(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Y As System.Double, ByVal AboveY As System.Boolean, ByRef YCG As System.Double, ByRef Area As System.Double, ByRef Inertia As System.Double) As System.Int32
    <DispId(5)> Function GetSuperCutSectionValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    <DispId(6)> Function GetSuperCutSlabCoordsAtX(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal X As System.Double, ByRef Status As System.Int32, ByRef Y1 As System.Double, ByRef Y2 As System.Double, ByRef Y3 As System.Double, ByRef Y4 As System.Double) As System.Int32
    <DispId(7)> Function GetSuperCutStressPoint(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal PointIndex As System.Int32, ByRef X As System.Double, ByRef Y As System.Double, ByRef MatProp As System.String, ByRef Location As System.Int32, ByRef Note As System.String) As System.Int32
    <DispId(8)> Function GetSuperCutTendonNames(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal TendonIndex As System.Int32, ByRef BridgeTendon As System.String, ByRef TendonObj As System.String) As System.Int32
    <DispId(9)> Function GetSuperCutTendonValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal TendonIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
End Interface
