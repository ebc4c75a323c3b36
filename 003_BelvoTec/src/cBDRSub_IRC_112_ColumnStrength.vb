Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' This interface has the same thirteen Item codes and meanings as
''' cBDRSub_AASHTO_LRFD_ColumnStrength, under its own Guid. Lengths such as MemberLength and the
''' cap widths travel as plain Double values, with no unit argument on either call.
''' </summary>
<Guid("5BC42EEE-A533-4810-B0C7-BB420FCDCB56")> _
Public Interface cBDRSub_IRC_112_ColumnStrength

    ' Get Item of Parameter for Column Strength
    '
    ' Item values are:
    '   1)  WhatToCheck
    '   2)  Method for Compressive Strength of bridge column
    '   3)  Design Method
    '   4)  MemberLength
    '   5)  LengthXAboutLocalXaxis
    '   6)  LengthYAboutLocalYaxis
    '   7)  CapFromPierCapType_SameWidth
    '   8)  CapFromPierCapType_LowerWidth
    '   9)  CapFromPierCapType_UpperWidth
    '   10) CapFromPierCapType_UserCriticalDimension
    '   11) CapWidthParallelToObstacle
    '   12) CapWidthPerpendicularToObstacle
    '   13) ClearDistance
    <DispId(1)> _
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Parameter for Column Strength
    '
    ' Item values are:
    '   Same as for Get function
    <DispId(2)> _
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
