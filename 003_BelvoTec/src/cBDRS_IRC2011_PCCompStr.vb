''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, that gets a numeric capacity parameter
''' into ByRef Value and sets one, each keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("228E8D04-BE61-43C1-925C-1F6D039EA8F3")>
Public Interface cBDRS_IRC2011_PCCompStr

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
