Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' No CheckType values are listed here. Members and DispIds line up with cBDRSub_AASHTO_LRFD,
''' so a client can drive both through the same sequence of calls.
''' </summary>
<Guid("C57C599E-8D54-4A60-98DF-4CFD4FA19AEB")> _
Public Interface cBDRSub_IRC_112

    ' Access object for column strength parameters
    <DispId(1)> ReadOnly Property ColumnStrength() As cBDRSub_IRC_112_ColumnStrength

    ' Get check type for bridge design
    <DispId(2)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer

    ' Set check type for bridge design
    <DispId(3)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer

    ' Access object for column serviceability by crack width parameters
    <DispId(4)> ReadOnly Property ColumnServiceCrack() As cBDRSub_IRC_112_ColumnServiceCrack

End Interface
