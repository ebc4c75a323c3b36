''' <summary>
''' Declares a COM dispatch interface exposing both numeric and string capacity parameter accessors,
''' with each getter answering through ByRef Value under dispatch numbers one to four.
''' </summary>
<System.Runtime.InteropServices.Guid("5012D062-034B-4696-873B-6C89BA2B4851")>
Public Interface cBDRS_NZTA_BM_PCSuperTShear

    <System.Runtime.InteropServices.DispId(1)>
    Function GetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As Double) As Integer

    ''' <summary>
    ''' Text parameters share the RequestName and Item keys of the numeric ones and differ only in
    ''' the String type of Value.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(2)>
    Function GetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByRef Value As String) As Integer


    <System.Runtime.InteropServices.DispId(3)>
    Function SetCapacityParam( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As Double) As Integer

    <System.Runtime.InteropServices.DispId(4)>
    Function SetCapacityParamString( _
        ByVal RequestName As String, _
        ByVal Item As Integer, _
        ByVal Value As String) As Integer

End Interface
