Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for IRC 112 2011
<Guid("C3C26B8D-1B0F-4FAF-955D-81AA56C28B89")> _
Public Interface cBD_IRC2011

    'Get Item of Preference
    '
    '   1) GirderLoadDistributionFactor 
    '   2) GirderDeflectionLimit_AASHTO_Standard_2002 
    '   3) SlabDeflectionLimit_AASHTO_Standard_2002 
    <DispId(1)> _
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'Set Item of Preference
    '
    '   Same as for Get function
    <DispId(2)> _
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
