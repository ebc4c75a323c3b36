Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Only Item codes 1 and 2, Klux and Kluy, are listed. The AASHTO LRFD service crack interface
''' also has 3 and 4, so code-neutral callers must limit the range here.
''' </summary>
<Guid("0D105418-A153-45F7-863B-0210F0EDF668")> _
Public Interface cBDRSub_IRC_112_ColumnServiceCrack

    ' Get Item of Parameter for Column Serviceability by Crack Width
    '
    ' Item values are:
    '   1)  User column effective length factor, Klux
    '   2)  User column effective length factor, Kluy
    <DispId(1)> _
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Parameter for Column Serviceability by Crack Width
    '
    ' Item values are:
    '   Same as for Get
    <DispId(2)> _
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
