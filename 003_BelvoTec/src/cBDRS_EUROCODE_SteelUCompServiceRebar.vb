''' <summary>
''' Declares a COM dispatch interface whose getter returns a numeric capacity parameter through
''' ByRef Value and whose setter stores one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("A11FAC70-7C09-4668-9816-514A183BA551")>
Public Interface cBDRS_EUROCODE_SteelUCompServiceRebar

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer


    <System.Runtime.InteropServices.DispId(2)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

End Interface
