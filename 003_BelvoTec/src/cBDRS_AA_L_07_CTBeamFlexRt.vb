Imports System.Runtime.InteropServices

''' <summary>
''' T-beam flexure rating values are exchanged by Item through a single Double Get and Set pair.
''' This interface has no String members.
''' </summary>
<Guid("72C5C026-9455-4F9A-AE3A-FC299F62B0E4")>
Public Interface cBDRS_AA_L_07_CTBeamFlexRt

    '<Summary> Return a capacity parameter used in a T-beam flexure rating object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary> Modify a capacity parameter used in a T-beam flexure rating object </Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
