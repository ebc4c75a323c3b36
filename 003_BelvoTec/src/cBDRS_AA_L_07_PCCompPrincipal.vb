Imports System.Runtime.InteropServices

''' <summary>
''' This is declared as cBDRS_AA_L_07_PCCompPrincipal in the PCompPrincipal file. Unlike the box
''' principal interface, it has String members at DispIds 2 and 4 alongside the Double pair at 1 and
''' 3.
''' </summary>
<Guid("DE1415E8-C7ED-49AE-9157-D1E26AE85AE4")>
Public Interface cBDRS_AA_L_07_PCCompPrincipal


    '<Summary> Return a capacity parameter used in a precast composite principal stress capacity member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a precast composite principal stress capacity member</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary>Modify a capacity parameter used in a precast composite principal stress capacity member</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a precast composite principal stress capacity member</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
