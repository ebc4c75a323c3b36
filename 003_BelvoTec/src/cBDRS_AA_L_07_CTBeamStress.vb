Imports System.Runtime.InteropServices

''' <summary>
''' T-beam stress parameters are numeric only and are selected by Item for both reading and writing.
''' </summary>
<Guid("2E25D826-61D5-4136-AF4B-E0B61C039726")>
Public Interface cBDRS_AA_L_07_CTBeamStress

    '<Summary>Return a capacity parameter used in a T-beam stress capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a T-beam stress capacity object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
