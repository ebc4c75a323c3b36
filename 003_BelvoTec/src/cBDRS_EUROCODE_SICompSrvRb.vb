''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, whose two methods read a numeric capacity
''' parameter into ByRef Value and write one, both addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("763E2109-7F01-46B3-AE98-0FBAA5A4D4A6")>
Public Interface cBDRS_EUROCODE_SICompSrvRb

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
