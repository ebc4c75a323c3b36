Imports System.Runtime.InteropServices

''' <summary>
''' Precast minimum bar rating for temperature and shrinkage is numeric only. It has no String pair,
''' unlike the precast shear and service rating interfaces.
''' </summary>
<Guid("BA3799BE-024E-473F-952C-D51DD2B7C6BE")>
Public Interface cBDRS_AA_L_07_PCCMinBarRt

    '<Summary>Return a capacity parameter used in a precast minimum bar for temperature and shrinkage rating object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a precast minimum bar for temperature and shrinkage rating object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
