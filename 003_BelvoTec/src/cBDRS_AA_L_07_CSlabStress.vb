Imports System.Runtime.InteropServices

''' <summary>
''' Slab stress parameters are numeric only and are read and written through one pair of members
''' keyed by RequestName and Item.
''' </summary>
<Guid("A009734F-0759-48DE-BBC8-D6885FAFC0DC")>
Public Interface cBDRS_AA_L_07_CSlabStress


    '<Summary> Return a capacity parameter used in a concrete slab stress capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a concrete slab stress capacity object</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
