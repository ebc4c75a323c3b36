Imports System.Runtime.InteropServices

''' <summary>
''' Slab shear uses a Double pair at DispIds 1 and 3 and a String pair at DispIds 2 and 4. The Get
''' and Set of each pair must use the same RequestName and Item.
''' </summary>
<Guid("9756F90C-3238-4292-9EFF-FFE0D291EE50")>
Public Interface cBDRS_AA_L_07_CSlabShear


    '<Summary> Return a capacity parameter used in a concrete slab shear capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a concrete slab shear capacity object</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a concrete slab shear capacity object</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a concrete slab shear capacity object</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
