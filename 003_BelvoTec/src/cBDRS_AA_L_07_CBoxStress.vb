Imports System.Runtime.InteropServices

''' <summary>
''' This exposes only numeric stress parameters for box sections. It has the same layout as
''' CBox2Stress under a different Guid.
''' </summary>
<Guid("3D4581F2-3E16-45C2-9A26-A0F7808B507D")>
Public Interface cBDRS_AA_L_07_CBoxStress


    '<Summary>Return a capacity parameter used in a box stress capacity member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary> Modify a capacity parameter used in a box stress capacity member</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
