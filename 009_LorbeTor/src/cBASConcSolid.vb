' Declares the same ten members as cBASConcBox2, with identical names, signatures and DispIds, but
' under its own Guid. COM therefore treats the two as distinct interfaces, and a client bound to
' one is not bound to the other.
Imports System.Runtime.InteropServices

''' <summary>
''' This Guid separates the interface from cBASConcBox2, whose member list is the same. Reusing
''' either value for the other would merge their identities for COM clients.
''' </summary>
<Guid("e3c44cc2-7288-453e-a369-38e388edb95b")> _
Public Interface cBASConcSolid

    ''' <summary>
    ''' CountPoint is returned per girder and shares its Name, CutIndex and GirderIndex addressing
    ''' with GetSuperCutStressPointGirder.
    ''' </summary>
    <DispId(1)> Function CountSuperCutStressPointGirder(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByRef CountPoint As System.Int32) As System.Int32
    <DispId(2)> Function GetSuperCutGirderNames(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal Item As System.Int32, ByRef sname As System.String) As System.Int32
    <DispId(3)> Function GetSuperCutGirderRebarLong(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByRef mat As System.String, ByRef RebarCount As System.Int32, ByRef RebarX As System.Double(), ByRef RebarY As System.Double(), ByRef DType As System.Int32(), ByRef RebarSize As System.String(), ByRef NumberBars As System.Int32()) As System.Int32
    <DispId(4)> Function GetSuperCutGirderRebarTransv(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal DistBefore As System.Double, ByVal DistAfter As System.Double, ByRef mat As System.String, ByRef RebarTransv As System.Double) As System.Int32
    <DispId(5)> Function GetSuperCutGirderTendonNames(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal TendonIndex As System.Int32, ByRef BridgeTendon As System.String, ByRef TendonObj As System.String) As System.Int32
    <DispId(6)> Function GetSuperCutGirderTendonValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal TendonIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    <DispId(7)> Function GetSuperCutGirderValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    <DispId(8)> Function GetSuperCutSectionValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    <DispId(9)> Function GetSuperCutStressPointGirder(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal PointIndex As System.Int32, ByRef x As System.Double, ByRef y As System.Double, ByRef MatProp As System.String, ByRef Location As System.Int32, ByRef Note As System.String) As System.Int32
    ''' <summary>
    ''' Stays cut-wide even among girder-indexed members: it returns NumberWebs with the WebIsCut,
    ''' WebLeft and WebRight arrays for the given y.
    ''' </summary>
    <DispId(10)> Function GetSuperCutWebCoordsAtY(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal y As System.Double, ByRef NumberWebs As System.Int32, ByRef WebIsCut As System.Boolean(), ByRef WebLeft As System.Double(), ByRef WebRight As System.Double()) As System.Int32
End Interface
