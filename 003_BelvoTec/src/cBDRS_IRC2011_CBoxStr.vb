''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, that gets a numeric capacity parameter
''' into ByRef Value and sets one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("23BBBBCB-5AC1-4DC2-A25D-A77B05A42521")>
Public Interface cBDRS_IRC2011_CBoxStr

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
