Imports System.Runtime.InteropServices

''' <summary>
''' Like CBox2Shear, this splits values into Double and String pairs. Reading through
''' GetCapacityParam and writing through SetCapacityParamString mixes the two access paths.
''' </summary>
<Guid("92BDFFD4-3EB0-49B5-BE4A-88E32924E347")>
Public Interface cBDRS_AA_L_07_CBox2ShearRt

    '<Summary>Return a capacity parameter used in a box shear rating object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return a capacity parameter of type String used in a box shear rating object </Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box shear rating object </Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box shear rating object </Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
