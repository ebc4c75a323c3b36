Imports System.Runtime.InteropServices

''' <summary>
''' Precast composite flexure rating parameters are exchanged as Doubles through one Get and Set
''' pair at DispIds 1 and 2.
''' </summary>
<Guid("A31DCDAA-CE5D-4D04-A6DF-729B8A8E2BE3")>
Public Interface cBDRS_AA_L_07_PCCFlexRt

    '<Summary> Return a capacity parameter used in a precast composite flexure rating member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a precast composite flexure rating object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
