Namespace Common
Public Class cItemVisible
 
    Public Visible As Boolean
    Public Fill As Boolean
    Public Outline As Boolean
    Public LengthDim As Boolean
    Public ThickDim As Boolean
    Public Label As Boolean
    Public CLine As Boolean

    ''' <summary>
    ''' All seven flags start at inDef. Set individual fields afterwards for a mixed state.
    ''' </summary>
    Sub New(ByVal inDef As Boolean)
        Visible = inDef
        Fill = inDef
        LengthDim = inDef
        Label = inDef
        ThickDim = inDef
        CLine = inDef
        Outline = inDef
    End Sub

    ''' <summary>
    ''' Overwrites every flag, so any part hidden on its own, such as Label, takes inVal again.
    ''' </summary>
    Public Sub SetVisible(ByVal inVal As Boolean)
        Visible = inVal
        Fill = inVal
        LengthDim = inVal
        Label = inVal
        ThickDim = inVal
        CLine = inVal
        Outline = inVal
    End Sub

End Class
End Namespace
