Imports System.Runtime.InteropServices

''' <summary>
''' Get and Set share one signature shape: RequestName and Item select the parameter, and Value
''' carries it ByRef on read and ByVal on write.
''' </summary>
<Guid("2CE806D6-27E0-4C58-B742-CB0CE5C0B881")>
Public Interface cBDRS_AA_L_07_CBoxFlex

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
