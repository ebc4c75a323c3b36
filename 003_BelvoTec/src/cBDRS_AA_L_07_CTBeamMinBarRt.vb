Imports System.Runtime.InteropServices

''' <summary>
''' This handles the minimum bar rating for T-beams as Doubles only. It has the same shape as the
''' box and precast minimum bar rating interfaces, but each is a distinct COM type.
''' </summary>
<Guid("222DDEC3-0DA2-4C9B-8870-0F9B6E7A48CF")>
Public Interface cBDRS_AA_L_07_CTBeamMinBarRt

    '<Summary>Return a capacity parameter used in a T-beam minimum bar for temperature and shrinkage rating object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a T-beam minimum bar for temperature and shrinkage rating object </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
