Imports System.Runtime.InteropServices

''' <summary>
''' Slab flexure parameters are numeric only, with Get at DispId 1 and Set at DispId 2. Reordering
''' these would break late-bound callers.
''' </summary>
<Guid("D160DFFD-FF1F-4F54-A2DA-E499147BBA93")>
Public Interface cBDRS_AA_L_07_CSlabFlex


    '<Summary> Return a capacity parameter used in a concrete slab flexure capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter used in a concrete slab flexure capacity object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
