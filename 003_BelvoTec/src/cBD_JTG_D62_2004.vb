Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for JTG D62 2004 
<Guid("AAF25D8C-2AEC-47AE-BEB0-7319149CDF11")> _
Public Interface cBD_JTG_D62_2004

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
