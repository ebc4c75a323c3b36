''' <summary>
''' Extends iFoundation with a bridge object name, span and foundation indices, and a column range.
''' </summary>
Public Interface iBridgeFoundation
    Inherits iFoundation

    Property BridgeObject() As String

    Property SpanIndex() As Integer

    Property FoundationIndex() As Integer

    Property ColumnFirst() As Integer

    Property ColumnLast() As Integer

End Interface
