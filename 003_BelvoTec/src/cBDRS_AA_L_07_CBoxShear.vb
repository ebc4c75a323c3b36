Imports System.Runtime.InteropServices

''' <summary>
''' This interface has four members: a Double Get and Set pair and a String Get and Set pair. Which
''' pair applies depends on the parameter's type, not on the Item alone.
''' </summary>
<Guid("9F366549-72B8-40C8-A636-6543E80F11DD")>
Public Interface cBDRS_AA_L_07_CBoxShear

    '<Summary>Return a capacity parameter used in a box shear capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Return a capacity parameter of type String used in a box shear capacity member </Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a box shear capacity member </Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter of type String used in a box shear capacity member</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
