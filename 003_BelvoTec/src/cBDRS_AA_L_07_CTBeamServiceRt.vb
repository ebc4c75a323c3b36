Imports System.Runtime.InteropServices

''' <summary>
''' T-beam service rating values come in two types. Doubles use DispIds 1 and 3, and Strings use
''' DispIds 2 and 4, so each value goes through the pair matching its type.
''' </summary>
<Guid("39B59F94-93EF-4468-8173-0420D3EE6FD0")>
Public Interface cBDRS_AA_L_07_CTBeamServiceRt

    '<Summary> Return a capacity parameter used in a T-beam service load rating object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary>Return a capacity parameter of type String used in a T-beam service load rating object</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a T-beam service load rating object</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a T-beam service load rating object</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
