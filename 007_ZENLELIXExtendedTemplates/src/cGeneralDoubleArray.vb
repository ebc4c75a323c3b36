''' <summary>
''' Wraps a Double array with a StartIndex to EndIndex range. Setting Data fills EndIndex only while
''' it is still 0, and ReDimPreserveArray resets it to the last index. New(5) creates 6 elements but
''' leaves both indexes at 0, so ToString reports 1 value.
''' </summary>
Public Class cGeneralDoubleArray

    Public Property Data As Double()
        Get
            Return m_Data
        End Get
        Set(value As Double())
            m_Data = value
            If EndIndex = 0 Then EndIndex = m_Data.Length - 1
        End Set
    End Property

    Private m_Data() As Double

    Public StartIndex As Int32
    Public EndIndex As Int32

    Public Sub New(ByVal inCount As Integer)
        ReDim m_Data(inCount)
    End Sub

    Public Sub ReDimArray(ByVal inCount As Integer)
        ReDim m_Data(inCount)
    End Sub

    Public Sub ReDimPreserveArray(ByVal inCount As Integer)
        ReDim Preserve m_Data(inCount)
        EndIndex = m_Data.Length - 1
    End Sub

    Public Overrides Function ToString() As String
        Return $"<Click to Modify ({EndIndex - StartIndex + 1} values)>"
    End Function


End Class
