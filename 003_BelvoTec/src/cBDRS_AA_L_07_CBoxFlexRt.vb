Imports System.Runtime.InteropServices

''' <summary>
''' This flexure rating parameter object is numeric only. Its Item values are read and written
''' through the same pair of members at DispIds 1 and 2.
''' </summary>
<Guid("A73F5C76-4FBC-4A62-AD09-FCBDECA25811")>
Public Interface cBDRS_AA_L_07_CBoxFlexRt

    '<Summary> Return a capacity parameter used in a box flexure rating object </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    ' <Summary> Modify a capacity parameter used in a box flexure rating object </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
