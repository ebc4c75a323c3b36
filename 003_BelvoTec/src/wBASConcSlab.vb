''' <summary>
''' Forwards cut queries for a second section family and its results to inner objects, returning
''' each inner Integer status unchanged. Most of wBASConcSlab's members share names with those of
''' wBASConcBox but drop the GirderIndex argument, and it has no web queries. wBASConcSlabResult
''' adds one longitudinal stress query and a BASConcSlab property that builds a wBASConcSlab on
''' first use and then reuses it. Arguments go to ObjInner in declared order, and outputs return
''' only through ByRef parameters.
''' </summary>
Friend Class wBASConcSlab
    Inherits cWrapper(Of cBASConcSlab)
    Implements cBASConcSlab
    ''' <summary>
    ''' The count is returned through CountPoint; no web or girder index is involved.
    ''' </summary>
    Private Function CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcSlab.CountSuperCutStressPoint
        Return ObjInner.CountSuperCutStressPoint(Name, CutIndex, CountPoint)
    End Function
    ''' <summary>
    ''' Unlike the box version there is no GirderIndex; Mat, RebarCount and the five ByRef arrays
    ''' all come from one inner call.
    ''' </summary>
    Private Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASConcSlab.GetSuperCutGirderRebarLong
        Return ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    ''' <summary>
    ''' Same as GetSuperCutGirderRebarLong with AreaFactor appended.
    ''' </summary>
    Private Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASConcSlab.GetSuperCutGirderRebarLong_1
        Return ObjInner.GetSuperCutGirderRebarLong_1(Name, CutIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars, AreaFactor)
    End Function
    ''' <summary>
    ''' DistBefore and DistAfter are ByVal inputs; only Mat and RebarTransV are written back.
    ''' </summary>
    Private Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer Implements cBASConcSlab.GetSuperCutGirderRebarTransv
        Return ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, DistBefore, DistAfter, Mat, RebarTransV)
    End Function
    Private Function GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer Implements cBASConcSlab.GetSuperCutSectionPropsAtY
        Return ObjInner.GetSuperCutSectionPropsAtY(Name, CutIndex, Y, AboveY, YCG, Area, Inertia)
    End Function
    ''' <summary>
    ''' Item is passed through with no range check; the value arrives in Value.
    ''' </summary>
    Private Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSlab.GetSuperCutSectionValues
        Return ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Status and the four Y values are all outputs of the inner call and are not interpreted here.
    ''' </summary>
    Private Function GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer Implements cBASConcSlab.GetSuperCutSlabCoordsAtX
        Return ObjInner.GetSuperCutSlabCoordsAtX(Name, CutIndex, X, Status, Y1, Y2, Y3, Y4)
    End Function
    ''' <summary>
    ''' PointIndex is forwarded unchecked; X, Y, MatProp, Location and Note come back.
    ''' </summary>
    Private Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcSlab.GetSuperCutStressPoint
        Return ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' TendonIndex matches the position used by GetSuperCutTendonValues for the same Name and
    ''' CutIndex.
    ''' </summary>
    Private Function GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcSlab.GetSuperCutTendonNames
        Return ObjInner.GetSuperCutTendonNames(Name, CutIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    Private Function GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSlab.GetSuperCutTendonValues
        Return ObjInner.GetSuperCutTendonValues(Name, CutIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
Friend Class wBASConcSlabResult
    Inherits cWrapper(Of cBASConcSlabResult)
    Implements cBASConcSlabResult
    ''' <summary>
    ''' Cache filled on the first read of BASConcSlab and not cleared anywhere in this class.
    ''' </summary>
    Private m_BASConcSlab As wBASConcSlab
    Private ReadOnly Property BASConcSlab() As cBASConcSlab Implements cBASConcSlabResult.BASConcSlab
        Get
            ' Only the first read creates the wrapper, so every later read returns the same
            ' instance.
            If m_BASConcSlab Is Nothing Then
                ' The inner object comes through SafeProp reading BASConcSlab from a
                ' cBASConcSlabResult, and the version given is OAPIVersionNumberGUI.
                m_BASConcSlab = New wBASConcSlab(SafeProp(Function(t As cBASConcSlabResult) t.BASConcSlab), OAPIVersionNumberGUI)
            End If
            Return m_BASConcSlab
        End Get
    End Property
    ''' <summary>
    ''' PointIndex is forwarded unchecked; NumberResults and the four arrays all come back from one
    ''' inner call.
    ''' </summary>
    Private Function BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASConcSlabResult.BridgeSuperCutLongitStress
        Return ObjInner.BridgeSuperCutLongitStress(Name, CutIndex, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
