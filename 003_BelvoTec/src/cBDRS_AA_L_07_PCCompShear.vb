Imports System.Runtime.InteropServices

''' <summary>
''' This is declared as cBDRS_AA_L_07_PCCompShear in the PCompShear file. Double values use DispIds
''' 1 and 3, and Strings use 2 and 4, each pair keyed by RequestName and Item.
''' </summary>
<Guid("9021C8EF-3863-461C-A9AF-E63AC1947291")>
Public Interface cBDRS_AA_L_07_PCCompShear


    '<Summary> Return a capacity parameter used in a precast composite shear capacity member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a precast composite shear capacity member</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a precast composite shear capacity member</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a precast composite shear capacity member</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
