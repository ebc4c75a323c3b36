''' <summary>
''' Declares a COM dispatch interface whose two methods read a numeric capacity parameter through
''' ByRef Value and write one, each addressed by request name and integer item.
''' </summary>
<System.Runtime.InteropServices.Guid("87B8647E-E43C-467B-BA0D-F0578CD70582")>
Public Interface cBDRS_IRC2011_ConcSlabFlex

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
