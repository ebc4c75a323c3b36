Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' ColumnStrength and ColumnServiceCrack hand out the parameter objects, and CheckType picks
''' the specification edition, 1 or 2 as listed. ColumnServiceCrack has DispId 4, after the
''' CheckType pair, so keep each DispId as it is when regrouping members.
''' </summary>
<Guid("2937CC19-8AC1-4F90-8B1D-0FAB10C99E99")> _
Public Interface cBDRSub_AASHTO_LRFD

    ' Access object for column strength parameters
    <DispId(1)> ReadOnly Property ColumnStrength() As cBDRSub_AASHTO_LRFD_ColumnStrength

    'Get check type for bridge design
    '
    '   1) 2007 Specifications plus 2008 Interim Revisions
    '   2) 2010 Specifications plus 2011 Interim Revisions
    <DispId(2)> Function GetCheckType(ByVal RequestName As String, ByRef CheckType As Integer) As Integer

    'Set check type for bridge design
    '
    '   1) 2007 Specifications plus 2008 Interim Revisions
    '   2) 2010 Specifications plus 2011 Interim Revisions
    <DispId(3)> Function SetCheckType(ByVal RequestName As String, ByVal CheckType As Integer) As Integer

    ' Access object for column serviceability by crack width parameters
    <DispId(4)> ReadOnly Property ColumnServiceCrack() As cBDRSub_AASHTO_LRFD_ColumnServiceCrack

End Interface
