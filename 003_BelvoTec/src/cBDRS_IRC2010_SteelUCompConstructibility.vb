''' <summary>
''' Declares a COM dispatch interface whose two methods get a numeric capacity parameter into ByRef
''' Value and set one, each selected by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("CC254CFB-33D2-4159-856D-871FD461FBF0")>
Public Interface cBDRS_IRC2010_SteelUCompConstructibility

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
