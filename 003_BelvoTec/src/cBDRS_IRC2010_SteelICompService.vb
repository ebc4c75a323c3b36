''' <summary>
''' Declares a COM dispatch interface, fixed by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, each addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("48375271-B9F6-4C30-B5C3-13766BED01CC")>
Public Interface cBDRS_IRC2010_SteelICompService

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
