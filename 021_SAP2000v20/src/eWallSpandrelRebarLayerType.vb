' Rebar layer kinds for wall spandrels, with values 1 to 5 equal to their DispIds.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("060d6536-e4da-4561-9cbe-8bde6ba7762c")> _
Public Enum eWallSpandrelRebarLayerType
    <DispId(1)> Horizontal_Top_Total = 1
    <DispId(2)> Horizontal_Bottom_Total = 2
    <DispId(3)> Horizontal_Distributed_Eachface = 3
    <DispId(4)> Vertical_Ties_Distributed = 4
    ''' <summary>
    ''' This member has value 5, unlike the same-named pier member's 7.
    ''' </summary>
    <DispId(5)> Diagonal_Each = 5
End Enum
