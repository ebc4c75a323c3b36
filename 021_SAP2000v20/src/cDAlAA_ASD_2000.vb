' Declares the COM-visible contract for one design code's settings. Preference items apply without
' an object Name, while Overwrite items are read and set per named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("bebd0710-4be3-4e98-bb04-5386f9a644d3")> _
Public Interface cDAlAA_ASD_2000

  <DispId(1)> _
  Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

  <DispId(2)> _
  Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

  ''' <summary>
  ''' SetPreference holds DispId 3 and SetOverwrite holds 4, the reverse of the other design-code
  ''' interfaces, and late-bound callers depend on these numbers.
  ''' </summary>
  <DispId(3)> _
  Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

  <DispId(4)> _
  Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
End Interface
