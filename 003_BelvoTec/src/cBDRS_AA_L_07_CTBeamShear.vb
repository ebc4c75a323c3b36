Imports System.Runtime.InteropServices

''' <summary>
''' T-beam shear has separate Double and String pairs. Values read through one pair can only be
''' written back through the Set member of that same pair.
''' </summary>
<Guid("1F505984-1F95-484D-8318-260F5938564B")>
Public Interface cBDRS_AA_L_07_CTBeamShear

    '<Summary> Return a capacity parameter used in a T-beam shear capacity object</Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer

    '<Summary> Return a capacity parameter of type String used in a T-beam shear capacity object</Summary>
    <DispId(2)>
    Function GetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As String
    ) As Integer

    '<Summary> Modify a capacity parameter used in a T-beam shear capacity object</Summary>
    <DispId(3)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

    '<Summary> Modify a capacity parameter of type String used in a T-beam shear capacity object</Summary>
    <DispId(4)>
    Function SetCapacityParamString(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As String
    ) As Integer

End Interface
