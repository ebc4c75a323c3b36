Imports Xunit
Imports ZENLELIX.LegacyFrameworkMethods

Public Class LegacySerializationTests

    <Fact>
    Public Sub SerializeDeserializeAndCloneGiveTheSameData()
        Dim data As New List(Of Double) From {1.5, -2.0, 3.25}
        Dim bytes As Byte() = data.SerializeBinaryFormatterByteArray()
        ' Deserializing the bytes must give back a list equal to the original, item by item.
        Assert.Equal(data, bytes.DeserializeBinaryFormatterByteArray(Of List(Of Double))())
        Dim copy As List(Of Double) = data.BinaryFormatterClone()
        Assert.NotSame(data, copy)
        Assert.Equal(data, copy)
        ' An empty byte array gives back Nothing instead of raising an exception.
        Assert.Null(New Byte() {}.DeserializeBinaryFormatterByteArray(Of List(Of Double))())
    End Sub

End Class
