' Rebar layer kinds for wall piers, exposed to COM callers with values equal to their DispIds.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("fe4fe6e0-27c9-4736-966d-d50fa5314374")> _
Public Enum eWallPierRebarLayerType
    <DispId(1)> Vertical_Distributed_MiddleZone_Eachface = 1
    <DispId(2)> Horizontal_Distributed_MiddleZone_Eachface = 2
    ''' <summary>
    ''' EndZoneI and EndZoneJ members are separate values, one for each end.
    ''' </summary>
    <DispId(3)> Vertical_Distributed_EndZoneI_Total = 3
    <DispId(4)> Vertical_Distributed_EndZoneJ_Total = 4
    <DispId(5)> Confinement_EndZoneI = 5
    <DispId(6)> Confinement_EndZoneJ = 6
    <DispId(7)> Diagonal_Each = 7
End Enum
