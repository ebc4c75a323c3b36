''' <summary>
''' Declares a COM dispatch interface whose getter fills ByRef Value with a numeric capacity
''' parameter and whose setter stores one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("39741F16-321F-473E-95EC-DBD3254BD510")>
Public Interface cBDRS_EUROCODE_SteelUCompConstructibility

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
