Imports ZENLELIX.Units

Namespace Serializer.Serializers.Binary

    ''' <summary>
    ''' Binary writer: each field is its name, a type code and its value. Write(String) alone puts
    ''' raw characters (a fixed-width header) with no name or length.
    ''' </summary>
    Public Class cWriteStream_Binary
        Inherits cWriteStream

        ''' <summary>
        ''' Type codes stored after each field name. The reader checks against these same constants,
        ''' so changing a value stops the reader from accepting files written with the old one.
        ''' </summary>
        Friend Const TypeInteger As Byte = 1
        Friend Const TypeString As Byte = 2
        Friend Const TypeDouble As Byte = 3
        Friend Const TypeObject As Byte = 4

        ''' <summary>
        ''' A BinaryWriter writes each String with a length prefix followed by its UTF-8 bytes.
        ''' Closing it also closes the output stream.
        ''' </summary>
        Private ReadOnly _writer As IO.BinaryWriter

        Public Sub New(ByVal output As IO.Stream, ByVal modelUnits As cUnitSet, ByVal fileUnits As cUnitSet)
            MyBase.New(modelUnits, fileUnits)
            _writer = New IO.BinaryWriter(output, Text.Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' Writing a char array puts only the UTF-8 bytes of the characters, with no name, type
        ''' code or length. The reader must therefore know the count: a header "ABCD" is read back
        ''' with Read(4, value).
        ''' </summary>
        Public Overloads Sub Write(ByVal rawText As String)
            _writer.Write(rawText.ToCharArray())
        End Sub

        ''' <summary>
        ''' Every named field starts with its length-prefixed name and then one type-code byte.
        ''' ReadHead reads these two in the same order.
        ''' </summary>
        Private Sub WriteHead(ByVal name As String, ByVal typeCode As Byte)
            _writer.Write(name)
            _writer.Write(typeCode)
        End Sub

        Public Overrides Sub Write(ByVal name As String, ByVal value As Integer)
            WriteHead(name, TypeInteger)
            _writer.Write(value)
        End Sub

        ''' <summary>
        ''' A Boolean flag comes before the text so that Nothing can be told apart from an empty
        ''' string. For Nothing, only the head and a False byte are written.
        ''' </summary>
        Public Overrides Sub Write(ByVal name As String, ByVal value As String)
            WriteHead(name, TypeString)
            _writer.Write(value IsNot Nothing)
            If value IsNot Nothing Then _writer.Write(value)
        End Sub

        Protected Overrides Sub WriteDouble(ByVal name As String, ByVal value As Double)
            WriteHead(name, TypeDouble)
            _writer.Write(value)
        End Sub

        ''' <summary>
        ''' The tag is written as a four-byte integer under its own type code, so ReadTag rejects a
        ''' plain integer field with the same name.
        ''' </summary>
        Protected Overrides Sub WriteTag(ByVal name As String, ByVal tag As Integer)
            WriteHead(name, TypeObject)
            _writer.Write(tag)
        End Sub

        Public Overrides Sub Close()
            _writer.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Reads what cWriteStream_Binary wrote.
    ''' </summary>
    Public Class cReadStream_Binary
        Inherits cReadStream

        Private ReadOnly _reader As IO.BinaryReader

        Public Sub New(ByVal input As IO.Stream)
            ' The encoding must match the writer's UTF-8, or names and raw text would decode
            ' differently.
            _reader = New IO.BinaryReader(input, Text.Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' Reads count raw characters, as put by cWriteStream_Binary.Write(String).
        ''' </summary>
        Public Overloads Sub Read(ByVal count As Integer, ByRef value As String)
            ' ReadChars counts characters, not bytes, and returns fewer than count if the stream
            ' ends first.
            value = New String(_reader.ReadChars(count))
        End Sub

        ''' <summary>
        ''' Fields must be read in the order and under the names they were written. A mismatch in
        ''' either name or type code throws InvalidDataException, and by then the head has already
        ''' been consumed from the stream.
        ''' </summary>
        Private Sub ReadHead(ByVal name As String, ByVal typeCode As Byte)
            Dim storedName As String = _reader.ReadString()
            Dim storedType As Byte = _reader.ReadByte()
            If storedName <> name OrElse storedType <> typeCode Then
                Throw New IO.InvalidDataException("Expected field '" & name & "' but found '" & storedName & "'.")
            End If
        End Sub

        Public Overrides Sub Read(ByVal name As String, ByRef value As Integer)
            ReadHead(name, cWriteStream_Binary.TypeInteger)
            value = _reader.ReadInt32()
        End Sub

        Public Overrides Sub Read(ByVal name As String, ByRef value As String)
            ReadHead(name, cWriteStream_Binary.TypeString)
            ' This follows the flag written by Write(name, String): False gives Nothing, and True
            ' is followed by the length-prefixed text.
            If _reader.ReadBoolean() Then value = _reader.ReadString() Else value = Nothing
        End Sub

        Protected Overrides Function ReadDouble(ByVal name As String) As Double
            ReadHead(name, cWriteStream_Binary.TypeDouble)
            Return _reader.ReadDouble()
        End Function

        Protected Overrides Function ReadTag(ByVal name As String) As Integer
            ReadHead(name, cWriteStream_Binary.TypeObject)
            Return _reader.ReadInt32()
        End Function

        Public Overrides Sub Close()
            _reader.Close()
        End Sub
    End Class

End Namespace
