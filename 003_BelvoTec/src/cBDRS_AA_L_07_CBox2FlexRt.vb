Imports System.Runtime.InteropServices

''' <summary>
''' This interface exposes only numeric parameters, read and written by Item through one Get and Set
''' pair. It has a different Guid from the CBoxFlexRt interface with the same layout.
''' </summary>
<Guid("E6991A2A-63FF-4666-88BB-F126ECE7AFAE")>
Public Interface cBDRS_AA_L_07_CBox2FlexRt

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
