Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for AASHTO STD 2002
<Guid("F3571FEB-C0C8-4A3F-9D07-451358F854B8")> _
Public Interface cBD_AASHTO_STD_2002

    ' Get item of preference
    '
    ' Item values are:
    '   1)  ReductionFactor_Shear
    <DispId(1)> _
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set item of preference
    '
    ' Item values are:
    '   Same as for Get function
    <DispId(2)> _
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
