' Declares queries on a section cut, each addressed by Name and CutIndex, with a WebIndex or
' GirderIndex added for per-web or per-girder data. The queries cover section values, slab and web
' coordinates, stress points, tendons and rebar. Single values come back through ByRef arguments
' alongside the Integer return. List data comes back as a count plus ByRef arrays that the callee
' can replace.
Imports System.Runtime.InteropServices

<Guid("313ac807-364e-4f22-937e-416ab101b9b9")> _
Public Interface cBASConcBox

    ''' <summary>
    ''' Shares the Name, CutIndex, WebIndex addressing with GetSuperCutWebStressPoint, which adds a
    ''' PointIndex. Unlike GetSuperCutStressPoint, the web variant returns no Location.
    ''' </summary>
    <DispId(1)> Function CountSuperCutWebStressPoint(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal WebIndex As System.Int32, ByRef Count As System.Int32) As System.Int32
    ''' <summary>
    ''' Returns one Mat string and RebarCount together with five arrays: RebarX, RebarY, DType,
    ''' RebarSize and NumberBars.
    ''' </summary>
    <DispId(2)> Function GetSuperCutGirderRebarLong(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByRef Mat As System.String, ByRef RebarCount As System.Int32, ByRef RebarX As System.Double(), ByRef RebarY As System.Double(), ByRef DType As System.Int32(), ByRef RebarSize As System.String(), ByRef NumberBars As System.Int32()) As System.Int32
    <DispId(3)> Function GetSuperCutGirderRebarTransv(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal GirderIndex As System.Int32, ByVal DistBefore As System.Double, ByVal DistAfter As System.Double, ByRef Mat As System.String, ByRef RebarTransV As System.Double) As System.Int32
    <DispId(4)> Function GetSuperCutSectionPropsAtY(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Y As System.Double, ByVal AboveY As System.Boolean, ByRef YCG As System.Double, ByRef Area As System.Double, ByRef Inertia As System.Double) As System.Int32
    <DispId(5)> Function GetSuperCutSectionValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    ''' <summary>
    ''' The _1 form takes Ct, Cw and Cb as extra inputs before the ByRef Value. In both forms, Item
    ''' chooses which value is returned.
    ''' </summary>
    <DispId(6)> Function GetSuperCutSectionValues_1(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Item As System.Int32, ByVal Ct As System.Double, ByVal Cw As System.Double, ByVal Cb As System.Double, ByRef Value As System.Double) As System.Int32
    <DispId(7)> Function GetSuperCutSlabCoordsAtX(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal X As System.Double, ByRef Status As System.Int32, ByRef Y1 As System.Double, ByRef Y2 As System.Double, ByRef Y3 As System.Double, ByRef Y4 As System.Double) As System.Int32
    <DispId(8)> Function GetSuperCutStressPoint(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal PointIndex As System.Int32, ByRef X As System.Double, ByRef Y As System.Double, ByRef MatProp As System.String, ByRef Location As System.Int32, ByRef Note As System.String) As System.Int32
    <DispId(9)> Function GetSuperCutTendonNames(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal TendonIndex As System.Int32, ByRef BridgeTendon As System.String, ByRef TendonObj As System.String) As System.Int32
    <DispId(10)> Function GetSuperCutTendonValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal TendonIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
    ''' <summary>
    ''' For the given Y, returns NumberWebs together with the WebIsCut, WebLeft and WebRight arrays.
    ''' </summary>
    <DispId(11)> Function GetSuperCutWebCoordsAtY(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal Y As System.Double, ByRef NumberWebs As System.Int32, ByRef WebIsCut As System.Boolean(), ByRef WebLeft As System.Double(), ByRef WebRight As System.Double()) As System.Int32
    <DispId(12)> Function GetSuperCutWebStressPoint(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal WebIndex As System.Int32, ByVal PointIndex As System.Int32, ByRef X As System.Double, ByRef Y As System.Double, ByRef MatProp As System.String, ByRef Note As System.String) As System.Int32
    <DispId(13)> Function GetSuperCutWebValues(ByVal Name As System.String, ByVal CutIndex As System.Int32, ByVal WebIndex As System.Int32, ByVal Item As System.Int32, ByRef Value As System.Double) As System.Int32
End Interface
