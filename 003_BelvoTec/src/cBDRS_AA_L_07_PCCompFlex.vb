Imports System.Runtime.InteropServices

''' <summary>
''' This is declared as cBDRS_AA_L_07_PCCompFlex in the PCompFlex file, so a search by file name
''' will not find it by its interface name. It exposes numeric parameters only.
''' </summary>
<Guid("126B6109-7CC4-48B5-BE8C-664E173BBE23")>
Public Interface cBDRS_AA_L_07_PCCompFlex

    '<Summary>Return a capacity parameter used in a precast composite flexure capacity member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a precast composite flexure capacity member</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
