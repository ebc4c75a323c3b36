Partial Public Class fParametricView
    ''' <summary>The stay cable pattern of the template the view is opened for.</summary>
    Public Property CableLayout As StayCablePatternTypes
End Class
