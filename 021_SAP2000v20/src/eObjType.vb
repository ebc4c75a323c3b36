' Identifies model object kinds for COM callers.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("3275fb3f-2581-440d-a0a7-8c04395ff87e")> _
Public Enum eObjType
    <DispId(1)> Point = 1
    <DispId(2)> Frame = 2
    <DispId(3)> Area = 3
    ''' <summary>
    ''' Value 6 differs from DispId 4, and values 4 and 5 are undefined.
    ''' </summary>
    <DispId(4)> Solid = 6
End Enum
