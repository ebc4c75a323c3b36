Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for Eurocode
<Guid("C00FA41C-5F85-4797-A4F8-42B765CB1358")> _
Public Interface cBD_EUROCODE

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
