Imports System.Runtime.InteropServices

''' <summary>
''' Shear rating parameters use the same four-member layout as CBoxShear. Both interfaces are kept
''' under separate Guids, so the rating and capacity objects remain distinct COM types.
''' </summary>
<Guid("6D51CAC6-633C-4DCB-AEB9-BF59B711C9CA")>
Public Interface cBDRS_AA_L_07_CBoxShearRt

    '<Summary>Return a capacity parameter used in a box shear rating member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return a capacity parameter of type String used in a box shear rating member</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a box shear rating member</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box shear rating member</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
