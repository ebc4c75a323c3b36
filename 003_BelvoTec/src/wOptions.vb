''' <summary>
''' Passes each cOptions call on to the program's options unchanged.
''' </summary>
Friend Class wOptions
    Inherits cWrapper(Of cOptions)
    Implements cOptions

    ''' <summary>
    ''' The base constructor receives both values unchanged, and this class keeps no state of its
    ''' own.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Path is ByRef and is filled by the inner call.
    ''' </summary>
    Private Function GetDefaultFunctionFolder(ByRef Path As String) As Integer Implements cOptions.GetDefaultFunctionFolder
        Return ObjInner.GetDefaultFunctionFolder(Path)
    End Function

    Private Function SetDefaultFunctionFolder(Path As String) As Integer Implements cOptions.SetDefaultFunctionFolder
        Return ObjInner.SetDefaultFunctionFolder(Path)
    End Function

    ''' <summary>
    ''' All twelve values are ByRef outputs filled in one inner call, in the same order that
    ''' SetDimensions takes them.
    ''' </summary>
    Private Function GetDimensions(ByRef CuttingPlaneTol As Double, ByRef WorldSpacing As Double, ByRef NudgeValue As Double, ByRef PixelClickSize As Integer, ByRef PixelSnapSize As Integer, ByRef ScrLinThk As Integer, ByRef PrtLinThk As Integer, ByRef MaxFont As Integer, ByRef MinFont As Integer, ByRef ZoomStep As Integer, ByRef ShrinkFact As Integer, ByRef TextFileMaxChar As Integer) As Integer Implements cOptions.GetDimensions
        Return ObjInner.GetDimensions(CuttingPlaneTol, WorldSpacing, NudgeValue, PixelClickSize, PixelSnapSize, ScrLinThk, PrtLinThk, MaxFont, MinFont, ZoomStep, ShrinkFact, TextFileMaxChar)
    End Function

    ''' <summary>
    ''' Each argument defaults to 0 and is forwarded even when left out. So a call that names only
    ''' ZoomStep still sends zeros for the other eleven, and how a 0 is read is decided by the inner
    ''' object.
    ''' </summary>
    Private Function SetDimensions(Optional CuttingPlaneTol As Double = 0, Optional WorldSpacing As Double = 0, Optional NudgeValue As Double = 0, Optional PixelClickSize As Integer = 0, Optional PixelSnapSize As Integer = 0, Optional ScrLinThk As Integer = 0, Optional PrtLinThk As Integer = 0, Optional MaxFont As Integer = 0, Optional MinFont As Integer = 0, Optional ZoomStep As Integer = 0, Optional ShrinkFact As Integer = 0, Optional TextFileMaxChar As Integer = 0) As Integer Implements cOptions.SetDimensions
        Return ObjInner.SetDimensions(CuttingPlaneTol, WorldSpacing, NudgeValue, PixelClickSize, PixelSnapSize, ScrLinThk, PrtLinThk, MaxFont, MinFont, ZoomStep, ShrinkFact, TextFileMaxChar)
    End Function
End Class
