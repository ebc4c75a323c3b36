' Temperature scale codes for COM callers.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("b09d0994-2d8c-456b-a6b7-9f910f816c8d")> _
Public Enum eTemperature
    ''' <summary>
    ''' Each value here is one below its DispId.
    ''' </summary>
    <DispId(1)> NotApplicable = 0
    <DispId(2)> F = 1
    <DispId(3)> C = 2
End Enum
