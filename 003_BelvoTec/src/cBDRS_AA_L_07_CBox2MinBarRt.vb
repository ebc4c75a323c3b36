Imports System.Runtime.InteropServices

''' <summary>
''' This has the same member layout as the CBoxMinBarRt interface but its own Guid. It exposes only
''' Double values, so a String parameter cannot be set through it.
''' </summary>
<Guid("45EA7F12-90A1-45BA-831D-0C10EE827CBD")>
Public Interface cBDRS_AA_L_07_CBox2MinBarRt

    '<Summary> Return a capacity parameter used in a box minimum bar for temperature and shrinkage capacity member </Summary>
    <DispId(1)>
    Function GetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByRef Value As Double
    ) As Integer


    '<Summary>Modify a capacity parameter used in a box minimum bar for temperature and shrinkage capacity member</Summary>
    <DispId(2)>
    Function SetCapacityParam(
        ByVal RequestName As String,
        ByVal Item As Integer,
        ByVal Value As Double
    ) As Integer

End Interface
