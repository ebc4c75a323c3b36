Imports System.Runtime.InteropServices

''' <summary>
''' Precast composite shear rating splits values into a Double pair and a String pair. A value must
''' be written back through the Set member that matches how it was read.
''' </summary>
<Guid("CC7950A8-47BE-4877-92EE-6B2EDB7B0836")>
Public Interface cBDRS_AA_L_07_PCCShearRt

    '<Summary> Return a capacity parameter used in a precast composite shear rating member</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a precast composite shear rating member</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a precast composite shear rating member</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a precast composite shear rating member</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
