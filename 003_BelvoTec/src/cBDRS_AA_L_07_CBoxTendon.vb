Imports System.Runtime.InteropServices

''' <summary>
''' Tendon prestress parameters are exchanged as Doubles by Item. This is the only tendon object
''' returned by the LRFD interface.
''' </summary>
<Guid("68F50FA5-8E85-4267-A04E-68C93240A1F7")>
Public Interface cBDRS_AA_L_07_CBoxTendon

    '<Summary>Return a capacity parameter used in a box tendon prestress stress capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary>Modify a capacity parameter used in a box tendon prestress stress capacity member </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
