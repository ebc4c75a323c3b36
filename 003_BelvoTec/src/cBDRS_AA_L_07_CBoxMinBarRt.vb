Imports System.Runtime.InteropServices

''' <summary>
''' This handles minimum bar rating values for temperature and shrinkage as Doubles only. It has no
''' String pair, unlike the service and shear rating objects.
''' </summary>
<Guid("3E621B65-3D1C-4D61-8703-7F404D83898D")>
Public Interface cBDRS_AA_L_07_CBoxMinBarRt

    '<Summary> Return a capacity parameter used in a box minimum bar for temperature and shrinkage capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box minimum bar for temperature and shrinkage capacity member</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
