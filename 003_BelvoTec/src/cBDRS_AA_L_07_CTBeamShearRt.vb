Imports System.Runtime.InteropServices

''' <summary>
''' T-beam shear rating has the same four-member layout as T-beam shear, under its own Guid. Double
''' values use DispIds 1 and 3, and Strings use 2 and 4.
''' </summary>
<Guid("D26BA439-1700-4DB9-B1DB-21618FB70A1E")>
Public Interface cBDRS_AA_L_07_CTBeamShearRt


    '<Summary>Return a capacity parameter used in a T-beam shear rating object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary> Return a capacity parameter of type String used in a T-beam shear rating object</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a T-beam shear rating object</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a T-beam shear rating object </Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
