' Declares a COM-visible interface for general geometry edits: moving, extruding points to frames,
' frames to areas and areas to solids, and replicating linearly, by mirror or radially. Extrusions
' take a named object and a property name. Move and the replicate methods take no object name. The
' members that create objects report them through a ByRef count and name array, and the replicate
' methods also return an integer type per object. Several members end with an Optional Remove flag
' that defaults to False.
Imports System.Runtime.InteropServices

<Guid("705FDDD4-79E9-4F4B-A227-62C5D21C2C5B")> _
Public Interface cEditGeneral

    ''' <summary>
    ''' Move takes only the three offsets and no object name.
    ''' </summary>
    <DispId(5)> Function Move(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double) As Integer

    ''' <summary>
    ''' NumberAreas is ByVal here, while AreaName is ByRef. Remove is Optional with a default of
    ''' False, compiled into callers.
    ''' </summary>
    <DispId(1)> Function ExtrudeFrameToAreaLinear(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberAreas As Integer, ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer

    <DispId(2)> Function ExtrudeFrameToAreaRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberAreas As Integer, ByRef AreaName() As String, Optional ByVal Remove As Boolean = False) As Integer

    <DispId(3)> Function ExtrudePointToFrameLinear(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal NumberFrames As Integer, ByRef FrameName() As String) As Integer

    <DispId(4)> Function ExtrudePointToFrameRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal NumberFrames As Integer, ByRef FrameName() As String) As Integer

    ''' <summary>
    ''' Unlike the frame-to-area extrusions, NumberSolids is ByRef, so the count comes back from the
    ''' call along with SolidName.
    ''' </summary>
    <DispId(9)> Function ExtrudeAreaToSolidLinearNormal(ByVal Name As String, ByVal PropName As String, ByVal NPlus3 As Integer, ByVal TPlus3 As Double, ByVal NMinus3 As Integer, ByVal TMinus3 As Double, ByRef NumberSolids As Integer, ByRef SolidName() As String, _
        Optional ByVal Remove As Boolean = False) As Integer

    <DispId(10)> Function ExtrudeAreaToSolidLinearUser(ByVal Name As String, ByVal PropName As String, ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String, Optional ByVal Remove As Boolean = False) As Integer

    <DispId(11)> Function ExtrudeAreaToSolidRadial(ByVal Name As String, ByVal PropName As String, ByVal RotateAxis As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal IncrementAng As Double, ByVal TotalRise As Double, ByVal Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName() As String, Optional ByVal Remove As Boolean = False) As Integer

    ''' <summary>
    ''' ObjectName and ObjectType are returned ByRef and paired by index, with one integer type per
    ''' replicated object name.
    ''' </summary>
    <DispId(6)> Function ReplicateLinear(ByVal DX As Double, ByVal DY As Double, ByVal DZ As Double, ByVal Number As Integer, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer

    <DispId(7)> Function ReplicateMirror(ByVal Plane As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal X3 As Double, ByVal Y3 As Double, ByVal Z3 As Double, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer

    <DispId(8)> Function ReplicateRadial(ByVal RotateAxis As Integer, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal Number As Integer, ByVal Ang As Double, ByRef NumberObjects As Integer, ByRef ObjectName() As String, ByRef ObjectType() As Integer, Optional ByVal Remove As Boolean = False) As Integer
End Interface
