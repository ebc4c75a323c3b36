Imports System.IO
Imports System.Reflection

''' <summary>
''' An object (class or structure) that saves and loads itself through the maker's streams.
''' </summary>
Partial Public Interface IFileIO
    ''' <summary>Identifies the kind of object in a file.</summary>
    ReadOnly Property ClassID As String
    ''' <summary>True when a reader that does not know the object may skip it.</summary>
    ReadOnly Property CanSkip As Boolean
    ''' <summary>
    ''' The binary reader calls this right after creating the object through
    ''' Activator.CreateInstance(t, True), so an implementing type needs a constructor without
    ''' parameters, though it may be non-public. It must read the same names, in the same order,
    ''' that WriteSelf wrote.
    ''' </summary>
    Sub ReadSelf(ByVal stream As IStreamRead)
    ''' <summary>
    ''' The binary writer calls this after the object's ObjectStart record and type name. No end
    ''' mark follows the object's records, so a reader finds the object's end only by reading those
    ''' records back in step.
    ''' </summary>
    Sub WriteSelf(ByVal stream As IStreamWrite)
End Interface

''' <summary>Writes named values, in order; the reader takes them back by the same names in the same order.</summary>
Partial Public Interface IStreamWrite
    ''' <summary>Opens a block (an object's data); closed by WriteEnd.</summary>
    Sub WriteStart(ByVal tag As String)
    ''' <summary>
    ''' The binary writer throws when no block is open.
    ''' </summary>
    Sub WriteEnd()
    ''' <summary>Writes a value: a number, text, date, colour, enum, an IFileIO object, or an array or list of these.</summary>
    Sub Write(Of T)(ByVal name As String, ByVal value As T)
    ''' <summary>Writes a structure (or an array of structures) that implements IFileIO.</summary>
    Sub WriteStr(Of T)(ByVal name As String, ByVal value As T)
End Interface

''' <summary>Reads what an IStreamWrite wrote, by name and in the same order.</summary>
Partial Public Interface IStreamRead
    ''' <summary>Enters the next block and returns the tag it was written with.</summary>
    Function ReadStart() As String
    ''' <summary>Leaves the current block, passing over anything in it that was not read.</summary>
    Sub ReadEnd()
    ''' <summary>
    ''' In the binary reader, the next record's name must equal name exactly (ordinal) or it throws.
    ''' The value is converted to T.
    ''' </summary>
    Sub Read(Of T)(ByVal name As String, ByRef value As T)
    ''' <summary>
    ''' The binary reader handles this exactly as it handles Read.
    ''' </summary>
    Sub ReadStr(Of T)(ByVal name As String, ByRef value As T)
End Interface

''' <summary>Record kinds of the binary stream format.</summary>
Friend Enum eStreamItem As Byte
    ''' <summary>
    ''' Each record is a kind byte, then a name string, then the payload for that kind. These byte
    ''' values are stored in the data, so changing a number makes bytes written before unreadable.
    ''' </summary>
    NullValue = 0
    BooleanValue = 1
    ByteValue = 2
    ShortValue = 3
    IntegerValue = 4
    LongValue = 5
    SingleValue = 6
    DoubleValue = 7
    DecimalValue = 8
    StringValue = 9
    CharValue = 10
    DateValue = 11
    ''' <summary>
    ''' Payload is an Int32 count, with -1 standing for a Nothing list, followed by that many
    ''' element records with empty names.
    ''' </summary>
    ListStart = 12
    ''' <summary>
    ''' Payload is the assembly-qualified type name, empty for Nothing. The object's own records
    ''' follow.
    ''' </summary>
    ObjectStart = 13
    ''' <summary>
    ''' The name is empty and the block's tag string follows it.
    ''' </summary>
    BlockStart = 14
    BlockEnd = 15
    ColorValue = 16
    ByteArray = 17
End Enum

''' <summary>
''' An IStreamWrite that writes to bytes (ToArray).
''' </summary>
Partial Public Class cBinaryStreamWrite
    Implements IStreamWrite

    Private ReadOnly m_Buffer As New MemoryStream()
    Private ReadOnly m_Writer As BinaryWriter
    ''' <summary>
    ''' Counts open blocks. It is used only to reject a WriteEnd that has no matching WriteStart.
    ''' </summary>
    Private m_Depth As Integer

    Public Sub New()
        ' Strings are length-prefixed in UTF-8. cBinaryStreamRead uses the same encoding, which is
        ' what lets the two match.
        m_Writer = New BinaryWriter(m_Buffer, Text.Encoding.UTF8)
    End Sub

    Public Sub WriteStart(ByVal tag As String) Implements IStreamWrite.WriteStart
        WriteHead(eStreamItem.BlockStart, "")
        m_Writer.Write(If(tag, ""))
        m_Depth += 1
    End Sub

    Public Sub WriteEnd() Implements IStreamWrite.WriteEnd
        If m_Depth <= 0 Then Throw New cException(cException.eType.StreamReadWriteError, "WriteEnd without WriteStart.")
        WriteHead(eStreamItem.BlockEnd, "")
        m_Depth -= 1
    End Sub

    Public Sub Write(Of T)(ByVal name As String, ByVal value As T) Implements IStreamWrite.Write
        ' GetType(T) matters only when value is Nothing. Otherwise the runtime type decides the
        ' record.
        WriteValue(name, value, GetType(T))
    End Sub

    Public Sub WriteStr(Of T)(ByVal name As String, ByVal value As T) Implements IStreamWrite.WriteStr
        ' Takes the same path as Write.
        WriteValue(name, value, GetType(T))
    End Sub

    ''' <summary>The bytes written so far.</summary>
    Public Function ToArray() As Byte()
        ' Flush pushes anything the writer still buffers into m_Buffer before it is copied.
        m_Writer.Flush()
        Return m_Buffer.ToArray()
    End Function

    Private Sub WriteHead(ByVal kind As eStreamItem, ByVal name As String)
        m_Writer.Write(CByte(kind))
        m_Writer.Write(If(name, ""))
    End Sub

    Private Sub WriteValue(ByVal name As String, ByVal value As Object, ByVal declared As Type)
        ' A Nothing value has no runtime type, so the declared type picks the record. For example,
        ' Write(Of Integer())("A", Nothing) gives ListStart "A" with count -1. String is tested
        ' first because String is IEnumerable and would otherwise come out as a list.
        If value Is Nothing Then
            If declared Is GetType(String) Then
                WriteHead(eStreamItem.NullValue, name)
            ElseIf GetType(IEnumerable).IsAssignableFrom(declared) AndAlso Not GetType(IFileIO).IsAssignableFrom(declared) Then
                WriteHead(eStreamItem.ListStart, name)
                m_Writer.Write(-1)
            Else
                ' an absent object: its type name is empty
                WriteHead(eStreamItem.ObjectStart, name)
                m_Writer.Write("")
            End If
            Return
        End If

        Dim t As Type = value.GetType()
        ' An enum is written as its underlying number, such as IntegerValue 2. ConvertTo on the
        ' reading side rebuilds it with Enum.ToObject.
        If t.IsEnum Then
            value = Convert.ChangeType(value, [Enum].GetUnderlyingType(t))
            t = value.GetType()
        End If

        ' The first matching case wins. String, Byte() and IFileIO come before IEnumerable so that
        ' they get their own record kinds rather than the generic list form.
        Select Case True
            Case TypeOf value Is Boolean : WriteHead(eStreamItem.BooleanValue, name) : m_Writer.Write(CBool(value))
            Case TypeOf value Is Byte : WriteHead(eStreamItem.ByteValue, name) : m_Writer.Write(CByte(value))
            Case TypeOf value Is Short : WriteHead(eStreamItem.ShortValue, name) : m_Writer.Write(CShort(value))
            Case TypeOf value Is Integer : WriteHead(eStreamItem.IntegerValue, name) : m_Writer.Write(CInt(value))
            Case TypeOf value Is Long : WriteHead(eStreamItem.LongValue, name) : m_Writer.Write(CLng(value))
            Case TypeOf value Is Single : WriteHead(eStreamItem.SingleValue, name) : m_Writer.Write(CSng(value))
            Case TypeOf value Is Double : WriteHead(eStreamItem.DoubleValue, name) : m_Writer.Write(CDbl(value))
            Case TypeOf value Is Decimal : WriteHead(eStreamItem.DecimalValue, name) : m_Writer.Write(CDec(value))
            Case TypeOf value Is String : WriteHead(eStreamItem.StringValue, name) : m_Writer.Write(CStr(value))
            Case TypeOf value Is Char : WriteHead(eStreamItem.CharValue, name) : m_Writer.Write(CChar(value))
            ' ToBinary keeps the Date's Kind together with its ticks, and Date.FromBinary reverses
            ' it.
            Case TypeOf value Is Date : WriteHead(eStreamItem.DateValue, name) : m_Writer.Write(CDate(value).ToBinary())
            Case TypeOf value Is Byte()
                WriteHead(eStreamItem.ByteArray, name)
                ' Writes the length as an Int32, then the raw bytes.
                m_Writer.Write(DirectCast(value, Byte()).Length)
                m_Writer.Write(DirectCast(value, Byte()))
            Case TypeOf value Is Drawing.Color : WriteHead(eStreamItem.ColorValue, name) : m_Writer.Write(DirectCast(value, Drawing.Color).ToArgb())
            Case TypeOf value Is IFileIO
                WriteHead(eStreamItem.ObjectStart, name)
                ' The reader resolves this name with Type.GetType to create the object.
                m_Writer.Write(t.AssemblyQualifiedName)
                DirectCast(value, IFileIO).WriteSelf(Me)
            Case TypeOf value Is IEnumerable
                ' The items are collected first because the count has to be written before them,
                ' and an IEnumerable cannot report its count.
                Dim items As New List(Of Object)
                For Each item As Object In DirectCast(value, IEnumerable)
                    items.Add(item)
                Next
                WriteHead(eStreamItem.ListStart, name)
                m_Writer.Write(items.Count)
                ' Element type taken from the runtime type. It matters only for Nothing elements.
                Dim elementType As Type = ElementTypeOf(t)
                For Each item As Object In items
                    WriteValue("", item, elementType)
                Next
            Case Else
                Throw New cException(cException.eType.StreamReadWriteError, "Cannot write '" & name & "' of type " & t.FullName & ".")
        End Select
    End Sub

    Friend Shared Function ElementTypeOf(ByVal t As Type) As Type
        ' For example, Double() gives Double and List(Of String) gives String.
        If t.IsArray Then Return t.GetElementType()
        For Each i As Type In t.GetInterfaces()
            If i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) Then Return i.GetGenericArguments()(0)
        Next
        ' Non-generic collections give Object, so a Nothing element is written as an ObjectStart
        ' with an empty type name.
        Return GetType(Object)
    End Function
End Class

''' <summary>
''' An IStreamRead over the bytes that a cBinaryStreamWrite wrote.
''' </summary>
Partial Public Class cBinaryStreamRead
    Implements IStreamRead

    Private ReadOnly m_Reader As BinaryReader

    Public Sub New(ByVal data As Byte())
        If data Is Nothing Then Throw New cException(cException.eType.NullStream)
        m_Reader = New BinaryReader(New MemoryStream(data), Text.Encoding.UTF8)
    End Sub

    Public Function ReadStart() As String Implements IStreamRead.ReadStart
        Dim head = ReadHead()
        ' The head's name is ignored, because WriteStart always writes it empty.
        If head.Kind <> eStreamItem.BlockStart Then Throw New cException(cException.eType.StreamReadWriteError, "A block start was expected.")
        Return m_Reader.ReadString()
    End Function

    Public Sub ReadEnd() Implements IStreamRead.ReadEnd
        ' passes over what the reader left unread in this block
        Dim depth As Integer = 0
        Do
            Dim head = ReadHead()
            Select Case head.Kind
                Case eStreamItem.BlockStart : m_Reader.ReadString() : depth += 1
                Case eStreamItem.BlockEnd
                    If depth = 0 Then Return
                    depth -= 1
                ' The loop then meets an object's own records one at a time, like any other
                ' records.
                Case Else : SkipPayload(head.Kind)
            End Select
        Loop
    End Sub

    Public Sub Read(Of T)(ByVal name As String, ByRef value As T) Implements IStreamRead.Read
        value = CType(ReadValue(name, GetType(T)), T)
    End Sub

    Public Sub ReadStr(Of T)(ByVal name As String, ByRef value As T) Implements IStreamRead.ReadStr
        value = CType(ReadValue(name, GetType(T)), T)
    End Sub

    Private Structure sHead
        Public Kind As eStreamItem
        Public Name As String
    End Structure

    Private Function ReadHead() As sHead
        ' At a record boundary this gives a cException instead of the BinaryReader's end-of-stream
        ' error.
        If m_Reader.BaseStream.Position >= m_Reader.BaseStream.Length Then
            Throw New cException(cException.eType.StreamReadWriteError, "Read past the end of the stream.")
        End If
        Dim h As sHead
        ' The byte is cast without a check. Unknown kinds are rejected later, in ReadPrimitive.
        h.Kind = CType(m_Reader.ReadByte(), eStreamItem)
        h.Name = m_Reader.ReadString()
        Return h
    End Function

    Private Sub SkipPayload(ByVal kind As eStreamItem)
        Select Case kind
            Case eStreamItem.ListStart
                ' A count of -1 (a Nothing list) runs the loop zero times.
                Dim count = m_Reader.ReadInt32()
                For i As Integer = 1 To count
                    Dim h = ReadHead()
                    SkipPayload(h.Kind)
                Next
            Case eStreamItem.ObjectStart
                ' the object's own data follows as ordinary records; an object without a type has none
                m_Reader.ReadString()
            Case Else
                ReadPrimitive(kind)
        End Select
    End Sub

    Private Function ReadPrimitive(ByVal kind As eStreamItem) As Object
        Select Case kind
            ' A NullValue record has no payload.
            Case eStreamItem.NullValue : Return Nothing
            Case eStreamItem.BooleanValue : Return m_Reader.ReadBoolean()
            Case eStreamItem.ByteValue : Return m_Reader.ReadByte()
            Case eStreamItem.ShortValue : Return m_Reader.ReadInt16()
            Case eStreamItem.IntegerValue : Return m_Reader.ReadInt32()
            Case eStreamItem.LongValue : Return m_Reader.ReadInt64()
            Case eStreamItem.SingleValue : Return m_Reader.ReadSingle()
            Case eStreamItem.DoubleValue : Return m_Reader.ReadDouble()
            Case eStreamItem.DecimalValue : Return m_Reader.ReadDecimal()
            Case eStreamItem.StringValue : Return m_Reader.ReadString()
            Case eStreamItem.CharValue : Return m_Reader.ReadChar()
            Case eStreamItem.DateValue : Return Date.FromBinary(m_Reader.ReadInt64())
            Case eStreamItem.ColorValue : Return Drawing.Color.FromArgb(m_Reader.ReadInt32())
            ' The Int32 length prefix is read first, then that many bytes.
            Case eStreamItem.ByteArray : Return m_Reader.ReadBytes(m_Reader.ReadInt32())
            Case Else
                Throw New cException(cException.eType.eStreamReadWriteFormatError, "Unknown record kind " & CInt(kind) & ".")
        End Select
    End Function

    Private Function ReadValue(ByVal name As String, ByVal target As Type) As Object
        Dim head = ReadHead()
        ' A Nothing name matches an empty record name. For example, Read("Width") meeting a record
        ' named "Height" throws.
        If Not String.Equals(head.Name, If(name, ""), StringComparison.Ordinal) Then
            Throw New cException(cException.eType.StreamReadWriteError, "Expected '" & name & "' but found '" & head.Name & "'.")
        End If
        Return ReadBody(head.Kind, target)
    End Function

    Private Function ReadBody(ByVal kind As eStreamItem, ByVal target As Type) As Object
        Select Case kind
            Case eStreamItem.ObjectStart
                Dim typeName = m_Reader.ReadString()
                If target Is GetType(String) Then Return typeName ' the caller asks which type was written
                ' An empty type name is what the writer emits for Nothing.
                If typeName = "" Then Return Nothing
                Dim t As Type = Type.GetType(typeName, False)
                ' When the stored type cannot be resolved, Type.GetType returns Nothing
                ' (throwOnError is False) and the declared target type is created instead.
                If t Is Nothing Then t = target
                ' The True argument lets a non-public parameterless constructor be used.
                Dim obj As Object = Activator.CreateInstance(t, True)
                DirectCast(obj, IFileIO).ReadSelf(Me)
                Return obj
            Case eStreamItem.ListStart
                Dim count = m_Reader.ReadInt32()
                ' A count of -1 comes back as Nothing rather than as an empty list.
                If count < 0 Then Return Nothing
                ' The element type comes from the declared target, so an Integer() target converts
                ' every element to Integer.
                Dim elementType As Type = cBinaryStreamWrite.ElementTypeOf(target)
                Dim items As New List(Of Object)
                For i As Integer = 1 To count
                    Dim h = ReadHead()
                    ' Element names are not compared with anything.
                    items.Add(ReadBody(h.Kind, elementType))
                Next
                If target.IsArray Then
                    ' For example, three Int32 records read into a Double() target become a Double
                    ' array of 3 whose elements ConvertTo has changed to Double.
                    Dim arr = Array.CreateInstance(elementType, count)
                    For i As Integer = 0 To count - 1
                        arr.SetValue(ConvertTo(items(i), elementType), i)
                    Next
                    Return arr
                End If
                ' An interface or abstract target, such as IList(Of Double), is filled as a
                ' List(Of Double). A concrete target must implement IList.
                Dim list = DirectCast(Activator.CreateInstance(If(target.IsInterface OrElse target.IsAbstract, GetType(List(Of )).MakeGenericType(elementType), target)), IList)
                For Each item In items
                    list.Add(ConvertTo(item, elementType))
                Next
                Return list
            Case eStreamItem.BlockStart, eStreamItem.BlockEnd
                Throw New cException(cException.eType.StreamReadWriteError, "A value was expected, not a block mark.")
            Case Else
                ' Primitive payloads are read and then converted to the declared type.
                Return ConvertTo(ReadPrimitive(kind), target)
        End Select
    End Function

    Private Shared Function ConvertTo(ByVal value As Object, ByVal target As Type) As Object
        If value Is Nothing Then Return Nothing
        ' Returns the value unchanged when the target is Object or the value already has a fitting
        ' type.
        If target Is GetType(Object) OrElse target.IsInstanceOfType(value) Then Return value
        ' Nullable targets are converted to their underlying type, so an Integer? target takes
        ' Integer.
        Dim t As Type = If(Nullable.GetUnderlyingType(target), target)
        If t.IsEnum Then Return [Enum].ToObject(t, value)
        ' Converts with InvariantCulture, so Int32 3 read for a Double target gives 3.0.
        ' Convert.ChangeType throws when no conversion exists.
        Return Convert.ChangeType(value, t, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
