''' <summary>
''' Implements cCaseBuckling by handing every call to the same-named member of ObjInner, the object
''' exposed by the cWrapper base, with the arguments in the same order, and returning that member's
''' Integer result unchanged. The class keeps no state of its own and does not check any argument.
''' It also enforces no order between SetCase and the other setters, so any sequencing a caller
''' relies on comes from ObjInner.
''' </summary>
Friend Class wCaseBuckling
    Inherits cWrapper(Of cCaseBuckling)
    Implements cCaseBuckling
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseBuckling.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' NumberLoads and the three arrays are ByRef. Whatever the inner call writes into them, including
''' a replacement array, is what the caller sees. The count is not compared with the array lengths
''' here.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseBuckling.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, SF)
End Function
Private Function GetParameters(ByVal Name As String, ByRef NumBucklingModes As Integer, ByRef EigenTol As Double) As Integer Implements cCaseBuckling.GetParameters
    Return Me.ObjInner.GetParameters(Name, NumBucklingModes, EigenTol)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseBuckling.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseBuckling.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' The arrays stay ByRef even on this setter, so a reassignment made by the inner call would reach
''' the caller's variables.
''' </summary>
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseBuckling.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, SF)
End Function
''' <summary>
''' NumBucklingModes and EigenTol pass through as given; no range is applied to them here.
''' </summary>
Private Function SetParameters(ByVal Name As String, ByVal NumBucklingModes As Integer, ByVal EigenTol As Double) As Integer Implements cCaseBuckling.SetParameters
    Return Me.ObjInner.SetParameters(Name, NumBucklingModes, EigenTol)
End Function
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
