Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM clients find this interface by its Guid and call members by DispId, so changing either
''' breaks existing callers. The Item numbers are fixed codes shared by Get and Set, and
''' renumbering them sends a caller to a different parameter.
''' </summary>
<Guid("2B106812-097A-458A-A701-A7D22493AE8D")> _
Public Interface cBDRS_RussianSNiP_PCCompFlexure

    ' Get Item of Parameter for Compressive Flexure Capacity
    '
    ' Item values are:
    '   1)  AccidentalEccentricityRatioX
    '   3)  AxialForce
    '   4)  ExtremeCompressionFiberOverrideStress
    '   5)  ExtremeCompressionFiberRatio
    '   6)  ExtremeTensionFiberOverrideStress
    '   7)  ExtremeTensionFiberRatio
    '   8)  FlexureX
    '   9)  FlexureY
    '   10) ModificationCm
    <DispId(1)> _
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Parameter for Compressive Flexure Capacity
    '
    ' Item values are:
    '   Same as for Get function
    <DispId(2)> _
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
