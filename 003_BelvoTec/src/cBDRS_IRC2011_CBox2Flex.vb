''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, each keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("BD0E1BF0-A74C-473D-9F68-6A81F7DD5ABE")>
Public Interface cBDRS_IRC2011_CBox2Flex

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
