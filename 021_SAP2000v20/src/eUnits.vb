' Unit systems for COM callers, where each member name joins a force unit, a length unit and a
' temperature scale.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("8a4a376d-57bd-4a66-89ce-e4304dd9b8bc")> _
Public Enum eUnits
    ''' <summary>
    ''' Values equal their DispIds, and the cm systems occupy 13 through 16.
    ''' </summary>
    <DispId(1)> lb_in_F = 1
    <DispId(2)> lb_ft_F = 2
    <DispId(3)> kip_in_F = 3
    <DispId(4)> kip_ft_F = 4
    <DispId(5)> kN_mm_C = 5
    <DispId(6)> kN_m_C = 6
    <DispId(7)> kgf_mm_C = 7
    <DispId(8)> kgf_m_C = 8
    <DispId(9)> N_mm_C = 9
    <DispId(10)> N_m_C = 10
    <DispId(11)> Ton_mm_C = 11
    <DispId(12)> Ton_m_C = 12
    <DispId(13)> kN_cm_C = 13
    <DispId(14)> kgf_cm_C = 14
    <DispId(15)> N_cm_C = 15
    <DispId(16)> Ton_cm_C = 16
End Enum
