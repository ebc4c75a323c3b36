Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Only Item codes 1 to 3 are listed, and they share meanings with the first three of the
''' AASHTO and IRC column strength lists. Choices such as Uniaxial or Biaxial and 3D or 2D pass
''' as Double codes.
''' </summary>
<Guid("607AB8DA-A74F-473C-A699-9CB8F80772CF")> _
Public Interface cBDRSub_Eurocode2_ColumnStrength

  ' Get Item of Parameter for Column Strength
  '
  ' Item values are:
  '   1)  WhatToCheck
  '   2)  Method for Compression Capacity of bridge column (Uniaxial or Biaxial)
  '   3)  Design Method (3D / 2D)
  <DispId(1)> _
  Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

  ' Set Item of Parameter for Column Strength
  '
  ' Item values are:
  '   Same as for Get function
  <DispId(2)> _
  Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
