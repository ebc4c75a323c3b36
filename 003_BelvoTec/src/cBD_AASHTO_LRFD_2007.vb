Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for AASHTO LRFD 2007
<Guid("6869B939-1A56-4160-8C2E-5E5DC6DFA12F")> _
Public Interface cBD_AASHTO_LRFD_2007

    ' Get Item of Preference
    '
    ' Item values are:
    '   1)  ReductionFactor_Compression_Tied
    '   2)  ReductionFactor_Compression_Spiral
    '   3)  ReductionFactor_Shear_ArmouredCrossSection
    '   4)  ReductionFactor_Shear_UnarmouredCrossSection
    '   5)  ReductionFactor_Shear_Concrete
    '   6)  ReductionFactor_Bearing_Concrete
    '   7)  ReductionFactor_Flexure
    '   8)  ReductionFactor_Tension_StructuralSteel
    '   9)  ReductionFactor_Tension_NetArea_HighStrengthSteel
    '   10) ReductionFactor_Tension_GrossArea_HighStrengthSteel
    '   11) ReductionFactor_YieldStrength_StructuralSteel
    <DispId(1)> _
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Preference
    '
    ' Item values are:
    '   Same as for Get function
    <DispId(2)> _
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
