Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' There are thirteen Item codes, 1 to 13, shared by Get and Set. The list matches
''' cBDRSub_IRC_112_ColumnStrength item for item, but each is its own COM interface with its own
''' Guid, so a change to one does not reach the other.
''' </summary>
<Guid("00A464ED-C3EA-4164-9B88-6529EE8F07DF")> _
Public Interface cBDRSub_AASHTO_LRFD_ColumnStrength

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
