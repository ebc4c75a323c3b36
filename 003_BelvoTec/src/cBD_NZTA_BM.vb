Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for New Zealand Transport Agency Bridge Manual 
<Guid("0D3E6115-45E1-4F2D-847C-0644400DF416")> _
Public Interface cBD_NZTA_BM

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
