Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Items 1 to 4 are the user effective length factors Klux, Kluy, Klvx and Klvy. The IRC 112
''' counterpart lists only 1 and 2, so a loop over 1 to 4 does not carry across.
''' </summary>
<Guid("06CA4061-DB75-4EE1-B248-35E55AD2C7AF")> _
Public Interface cBDRSub_AASHTO_LRFD_ColumnServiceCrack

    ' Get Item of Parameter for Column Serviceability by Crack Width
    '
    ' Item values are:
    '   1)  User column effective length factor, Klux
    '   2)  User column effective length factor, Kluy
    '   3)  User column effective length factor, Klvx
    '   4)  User column effective length factor, Klvy
    <DispId(1)> _
    Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer

    ' Set Item of Parameter for Column Serviceability by Crack Width
    '
    ' Item values are:
    '   Same as for Get
    <DispId(2)> _
    Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
