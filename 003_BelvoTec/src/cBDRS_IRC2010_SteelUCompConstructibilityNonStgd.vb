''' <summary>
''' Declares a COM dispatch interface with separate numeric accessor pairs for capacity and for
''' demand parameters, each getter answering through ByRef Value under dispatch numbers one to four.
''' </summary>
<System.Runtime.InteropServices.Guid("D63BBF0C-FD2B-43F3-BC5F-8A205009A1BF")>
Public Interface cBDRS_IRC2010_SteelUCompConstructibilityNonStgd

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' The demand pair is addressed by RequestName, DemandName and Item together, one key more than
    ''' the capacity pair uses.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(3)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetDemandParam( _
        ByVal RequestName As String, _
        ByVal DemandName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

End Interface
