''' <summary>
''' Wraps the concrete shell design interface. Code get and set forward straight to the inner
''' object, while the ACI350_20 and DesignRequest sub-wrappers and the StartDesign, ResetOverwrites
''' and DeleteResults calls are gated by version checks with thresholds 2.002, 2.002, 2.002, 0, 0.
''' Sub-wrappers are built once on first read and cached in private fields.
''' </summary>
Friend Class wDesignConcreteShell
    Inherits cWrapper(Of cDesignConcreteShell)
    Implements cDesignConcreteShell

    Private ReadOnly Property Eurocode_2_2004 As cDConcShellEurocode_2_2004 Implements cDesignConcreteShell.Eurocode_2_2004
        Get
            ' Eurocode_2_2004 has no gate, so this wrapper is created on first read even when
            ' ACI350_20 and DesignRequest return Nothing.
            If m_Eurocode_2_2004 Is Nothing Then m_Eurocode_2_2004 = New wDConcShellEurocode_2_2004(SafeProp(Function(t) t.Eurocode_2_2004), OAPIVersionNumberGUI)
            Return m_Eurocode_2_2004
        End Get
    End Property
    Private m_Eurocode_2_2004 As wDConcShellEurocode_2_2004

    Private ReadOnly Property ACI350_20 As cDConcShellACI350_20 Implements cDesignConcreteShell.ACI350_20
        Get
            If CheckVersionProperty(2.002, 2.002, 2.002, 0, 0) Then Return Nothing
            If m_ACI350_20 Is Nothing Then m_ACI350_20 = New wDConcShellACI350_20(SafeProp(Function(t) t.ACI350_20), OAPIVersionNumberGUI)
            Return m_ACI350_20
        End Get
    End Property
    Private m_ACI350_20 As wDConcShellACI350_20

    Private ReadOnly Property DesignRequest As cDConcreteShellDesignRequest Implements cDesignConcreteShell.DesignRequest
        Get
            ' Uses the same thresholds as ACI350_20. The check precedes the cache test, so a
            ' blocked read returns Nothing without assigning m_DesignRequest.
            If CheckVersionProperty(2.002, 2.002, 2.002, 0, 0) Then Return Nothing
            If m_DesignRequest Is Nothing Then m_DesignRequest = New wDConcreteShellDesignRequest(SafeProp(Function(t) t.DesignRequest), OAPIVersionNumberGUI)
            Return m_DesignRequest
        End Get
    End Property
    Private m_DesignRequest As wDConcreteShellDesignRequest

    Private Function GetCode(ByRef CodeName As String) As Integer Implements cDesignConcreteShell.GetCode
        GetCode = ObjInner.GetCode(CodeName)
    End Function


    Private Function SetCode(CodeName As String) As Integer Implements cDesignConcreteShell.SetCode
        SetCode = ObjInner.SetCode(CodeName)
    End Function

    Private Function StartDesign() As Integer Implements cDesignConcreteShell.StartDesign
        ' A True check returns -99 before ObjInner.StartDesign is reached, so the inner design
        ' call never runs.
        If CheckVersionMethod(2.002, 2.002, 2.002, 0, 0) Then Return -99
        Return ObjInner.StartDesign()
    End Function

    Private Function ResetOverwrites() As Integer Implements cDesignConcreteShell.ResetOverwrites
        If CheckVersionMethod(2.002, 2.002, 2.002, 0, 0) Then Return -99
        Return ObjInner.ResetOverwrites()
    End Function

    Private Function DeleteResults() As Integer Implements cDesignConcreteShell.DeleteResults
        If CheckVersionMethod(2.002, 2.002, 2.002, 0, 0) Then Return -99
        ' Assigning to the function name instead of using Return still yields the inner result,
        ' since nothing follows before End Function.
        DeleteResults = ObjInner.DeleteResults()
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
