Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' CheckType has a single listed value, 1 for EN 1992-1-1. Unlike the AASHTO and IRC
''' counterparts, there is no ColumnServiceCrack member here.
''' </summary>
<Guid("8BD80DD3-DEEC-4E98-B640-01FFE4420D07")> _
Public Interface cBDRSub_Eurocode2

    ' Access object for column strength parameters
    <DispId(1)> ReadOnly Property ColumnStrength() As cBDRSub_Eurocode2_ColumnStrength

    ' Get check type for bridge design
    '
    '   1) EN 1992-1-1 (EC2)
    <DispId(2)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer

    ' Set check type for bridge design
    '
    '   1) EN 1992-1-1 (EC2)
    <DispId(3)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer

End Interface
