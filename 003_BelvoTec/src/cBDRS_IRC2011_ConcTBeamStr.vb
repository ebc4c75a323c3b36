''' <summary>
''' Declares a COM dispatch interface whose getter returns a numeric capacity parameter through
''' ByRef Value and whose setter stores one, both keyed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("5805BCD2-DC53-4DB1-A79B-98DFCD655451")>
Public Interface cBDRS_IRC2011_ConcTBeamStr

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
