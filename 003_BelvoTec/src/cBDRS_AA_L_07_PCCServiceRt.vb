Imports System.Runtime.InteropServices

''' <summary>
''' Precast service rating values come in Double and String forms. Each type has its own Get and Set
''' pair, at DispIds 1 and 3 and at 2 and 4.
''' </summary>
<Guid("4442A6B7-A962-4204-A3B8-C3FEF65D03E0")>
Public Interface cBDRS_AA_L_07_PCCServiceRt

    '<Summary> Return a capacity parameter used in a precast stress rating member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a precast stress rating member</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a precast stress rating member</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer


    '<Summary>Modify a capacity parameter of type String used in a precast stress rating member.</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
