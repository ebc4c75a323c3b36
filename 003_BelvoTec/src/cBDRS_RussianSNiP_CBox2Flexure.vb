''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, both addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("267B8F83-02E4-4AF1-BA32-B12EA2475C1C")>
Public Interface cBDRS_RussianSNiP_CBox2Flexure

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
