' Declares the COM-visible contract for this design code's numbered Preference items, which are
' global, and Overwrite items, which are read and set per named object.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("41eadbba-05b2-4378-8add-75c22b93a4b3")> _
Public Interface cDAlAA_LRFD_2000

  <DispId(1)> _
  Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer

  <DispId(2)> _
  Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

  ''' <summary>
  ''' Leaving out ItemType is the same as passing eItemType.Objects.
  ''' </summary>
  <DispId(3)> _
  Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

  <DispId(4)> _
  Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface
