Imports System.Runtime.InteropServices

''' <summary>
''' CBox2 flexure parameters use the same Item and Double pattern as CBoxFlex. The Guid differs, so
''' COM treats the two as distinct types, and one cannot be cast to the other.
''' </summary>
<Guid("58B2B1FD-69FA-4B97-9EA3-7A00A3CB7365")>
Public Interface cBDRS_AA_L_07_CBox2Flex

    '<Summary> Return a capacity parameter used in a box flexure capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box flexure capacity member </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
