''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, each addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("FD56D996-04A2-4E1B-8FE2-277E2BBDCAD7")>
Public Interface cBDRS_EUROCODE_SteelUCompService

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
