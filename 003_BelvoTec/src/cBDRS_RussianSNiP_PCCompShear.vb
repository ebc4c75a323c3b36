Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM clients bind by this Guid and the DispIds below, so neither may change. Items 1 to 21
''' are numeric and go through GetCapacityParam and SetCapacityParam. Items 22 to 26 are text
''' and go through the String variants. Both kinds draw on one Item number sequence, so a new
''' parameter needs a number not used by either kind. Items 1 to 3 are listed with the values 0
''' to 3 only, passed as Double. The Set comments point back to the matching Get list for their
''' codes.
''' </summary>
<Guid("2EAA2F79-7DC6-4695-B11F-7D13E22F5AC6")> _
Public Interface cBDRS_RussianSNiP_PCCompShear

  ' Get Item of Parameter for Compressive Shear Capacity
  '
  ' Item values are:
  '   1)  Setting the section position to check the shear capacity (0, 1, 2, 3)
  '   2)  Setting the calculation position of longitudinal and transverse steel (0, 1, 2, 3)
  '   3)  Setting the reinforcement direction relative to stresses (0, 1, 2, 3)
  '   4)  Setting yield strength of longitudinal reinforcement
  '   5)  Setting yield strength of shear steel
  '   6)  Setting yield strength of transverse steel
  '   7)  Setting distance between the longitudinal steel (s) 
  '   8)  Limit the ratio of shear localization (s/z)
  '   9)  Setting the distance between the centers of precast concrete blocks of longitudinal reinforcement (A)
  '   10) Limit the ratio of area (A / Av)
  '   11) Setting the spacing of transverse steel (t) 
  '   12) Limit the ratio of distance (t/ f)
  '   13) Setting a limit (H-t) from the top of the total longitudinal steel (H) to the upper transverse steel (b-t)
  '   14) Setting the length of the shear plane tubes (Ah)
  '   15) Limit the ratio of distance (t/ h)
  '   16) Setting a limit a[?]s from a projected total longitudinal reinforcement (H) crack to supports
  '   17) Limit the ratio of length (a/ H)
  '   18) Limit the ratio of developing strength of transverse reinforcement (s/h)
  '   19) Setting longitudinal reinforcement width (b)
  '   20) Setting section height (h)
  '   21) Setting longitudinal reinforcement height (H)
  <DispId(1)> _
  Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

  ' Get Item of Parameter for Compressive Shear Capacity
  '
  ' Item values are:
  '   22)  Setting shear reinforcement
  '   23)  Setting transversal reinforcement
  '   24)  Setting Orientation
  '   25)  Setting Section location for shear calculation
  '   26)  Setting Longitudinal and transvers reinforcement location for calculation
  <DispId(2)> _
  Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer


  ' Set Item of Parameter for Compressive Shear Capacity
  '
  ' Item values are:
  '   Same as for Get function

  <DispId(3)> _
  Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

  ' Set Item of Parameter for Compressive Shear Capacity
  '
  ' Item values are:
  '   Same as for Get function

  <DispId(4)> _
  Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer

End Interface
