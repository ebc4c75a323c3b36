Imports System.Runtime.InteropServices

''' <summary>
''' This mirrors the CBoxShear interface under a separate Guid. Double values use DispIds 1 and 3,
''' and String values use DispIds 2 and 4. The Get and Set pair of one type shares the same
''' RequestName and Item.
''' </summary>
<Guid("7117313F-8FE1-4C73-94BF-2A5899ECC0F2")>
Public Interface cBDRS_AA_L_07_CBox2Shear

    '<Summary>Return a capacity parameter used in a box shear capacity object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return a capacity parameter of type String used in a box shear capacity object </Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box shear capacity object </Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box shear capacity object </Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
