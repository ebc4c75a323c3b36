''' <summary>
''' Declares a COM dispatch interface, pinned by its Guid, that gets a numeric capacity parameter
''' into ByRef Value and sets one, both selected by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("D54566F5-63F7-4621-8794-0042496B9571")>
Public Interface cBDRS_IRC2010_SteelICompConstructibility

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
