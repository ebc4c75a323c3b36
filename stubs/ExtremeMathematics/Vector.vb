' Stand-in for Extreme.Mathematics (commercial maths library, not served by any registry):
' the dense vector and matrix that 016_CytaBex builds its quadratic program from.

''' <summary>
''' A dense vector of doubles.
''' </summary>
Public Class Vector
    Private ReadOnly _values As Double()

    Private Sub New(ByVal values As Double())
        _values = values
    End Sub

    Public Shared Function Create(ByVal values As Double()) As Vector
        Return New Vector(DirectCast(values.Clone(), Double()))
    End Function

    Public ReadOnly Property Length As Integer
        Get
            Return _values.Length
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As Double
        Get
            Return _values(index)
        End Get
        Set(ByVal value As Double)
            _values(index) = value
        End Set
    End Property

    Public Function ToArray() As Double()
        Return DirectCast(_values.Clone(), Double())
    End Function
End Class

''' <summary>
''' A dense matrix of doubles.
''' </summary>
Public Class Matrix
    Private ReadOnly _values As Double(,)

    Private Sub New(ByVal values As Double(,))
        _values = values
    End Sub

    Public Shared Function Create(ByVal values As Double(,)) As Matrix
        Return New Matrix(DirectCast(values.Clone(), Double(,)))
    End Function

    Public ReadOnly Property RowCount As Integer
        Get
            Return _values.GetLength(0)
        End Get
    End Property

    Public ReadOnly Property ColumnCount As Integer
        Get
            Return _values.GetLength(1)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As Double
        Get
            Return _values(row, column)
        End Get
    End Property
End Class
