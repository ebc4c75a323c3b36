''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, that reads a numeric capacity parameter
''' into ByRef Value and writes one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("9FCFF4FC-6CB5-45C4-8CE1-67317AA6BF4E")>
Public Interface cBDRS_IRC2010_SteelUCompRebar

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
