' Lists reinforcing-bar material grades as a COM-visible enum with a fixed Guid.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("a9458da7-582b-4b30-a456-8675b802f2a5")> _
Public Enum eMatTypeRebar
    ''' <summary>
    ''' Values run 1 to 11 and equal each DispId, so zero is not a defined member.
    ''' </summary>
    <DispId(1)> ASTM_A615Gr40 = 1
    <DispId(2)> ASTM_A615Gr60 = 2
    <DispId(3)> ASTM_A615Gr75 = 3
    <DispId(4)> ASTM_A706 = 4
    <DispId(5)> Chinese_HPB235 = 5
    <DispId(6)> Chinese_HRB335 = 6
    <DispId(7)> Chinese_HRB400 = 7
    <DispId(8)> Indian_Mild250 = 8
    <DispId(9)> Indian_HYSD415 = 9
    <DispId(10)> Indian_HYSD500 = 10
    <DispId(11)> Indian_HYSD550 = 11
End Enum
