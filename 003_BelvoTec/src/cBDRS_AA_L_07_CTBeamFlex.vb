Imports System.Runtime.InteropServices

''' <summary>
''' T-beam flexure parameters are Doubles only. The rating counterpart is a separate interface,
''' CTBeamFlexRt, with its own Guid.
''' </summary>
<Guid("02C24D3D-DA32-4A98-8CC4-F6BFACB45108")>
Public Interface cBDRS_AA_L_07_CTBeamFlex


    '<Summary> Return a capacity parameter used in a T-beam flexure capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a T-beam flexure capacity object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer


End Interface
