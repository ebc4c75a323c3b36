Imports System.Runtime.InteropServices

''' <summary>
''' This exposes only numeric stress parameters, selected by Item. It is separate from the
''' CBoxStress interface because the Guid differs, even though the members match.
''' </summary>
<Guid("F3A37529-F4F6-4ED9-9080-B5E3756BAE33")>
Public Interface cBDRS_AA_L_07_CBox2Stress


    '<Summary>Return a capacity parameter used in a box stress capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary>Modify a capacity parameter used in a box stress capacity object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
