Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for Canada CSA 6-06 
<Guid("A14CF8B2-AB3A-4716-A6D6-0C9E0F78AB1C")> _
Public Interface cBD_CAN_CSA_S6_06

    ' Get Item of Preference
    '
    ' Item values are:
    '   1)  GirderLoadDistributionFactor      
    '   2)  GirderDeflectionLimit_AASHTO_Standard_2002 
    '   3)  SlabDeflectionLimit_AASHTO_Standard_2002 
    <DispId(1)> _
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Preference
    '
    ' Item values are:
    '   Same as for Get function
    <DispId(2)> _
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
