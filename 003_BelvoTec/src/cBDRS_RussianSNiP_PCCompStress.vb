Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM callers bind to the Guid and DispIds. Set uses the same eight Item codes as Get.
''' Choice-type items such as WhatToCheck and ArmourType travel as Double like the rest.
''' </summary>
<Guid("14AE779B-2CED-49C3-A26F-A00E16D779F0")> _
Public Interface cBDRS_RussianSNiP_PCCompStress

  ' Get Item of Parameter for Compressive Stress Capacity
  '
  ' Item values are:
  '   1) WhatToCheck
  '   2) ArmourType
  '   3) YieldStress
  '   4) ConcreteModularRatio
  '   5) AddedAreaX
  '   6) AddedAreaY
  '   7) ConcreteCompressiveStress
  '   8) ComformanceRatio
  <DispId(1)> _
  Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

  ' Set Item  of Parameter for Compressive Stress Capacity
  '
  ' Item values are:
  '   Same as for Get function

  <DispId(2)> _
  Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
