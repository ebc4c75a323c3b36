Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Interface for Russian SNiP
<Guid("3308C569-8AE2-489D-A88B-2DF9476FB8C4")> _
Public Interface cBD_RussianSNiP

  ' Get Item of Preference
  '
  ' Item values are:
  '   1)  Compression_coeff_ru  
  '   2)  Compression_coeff_tr  
  <DispId(1)> _
  Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

  ' Set Item of Preference
  '
  ' Item values are:
  '   Same as for Get function
  <DispId(2)> _
  Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
