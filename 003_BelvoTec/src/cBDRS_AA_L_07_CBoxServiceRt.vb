Imports System.Runtime.InteropServices

''' <summary>
''' Double values use DispIds 1 and 3, and String values use DispIds 2 and 4. Each Set mirrors its
''' Get, so a value read by Item can be written back unchanged through the matching pair.
''' </summary>
<Guid("6CC27829-9274-4546-B660-4AE347C4E521")>
Public Interface cBDRS_AA_L_07_CBoxServiceRt

    '<Summary> Return a capacity parameter used in a box stress service rating object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a box stress service rating object </Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a box stress service rating object</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box stress service rating object</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
