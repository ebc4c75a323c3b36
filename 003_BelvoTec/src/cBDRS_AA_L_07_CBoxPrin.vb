Imports System.Runtime.InteropServices

''' <summary>
''' Principal stress parameters for box sections are numeric only here. The precast principal
''' interface, by contrast, also has String members.
''' </summary>
<Guid("05C8BE47-1F55-4D7D-968F-6D7A061EF3EE")>
Public Interface cBDRS_AA_L_07_CBoxPrin

    '<Summary> Return a capacity parameter used in a box principal stress capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter used in a box principal stress capacity member </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
