Imports Xunit
Imports ZENLELIX.ZenvoTia

Public Class StreamTests

    Public Enum eShape
        Box = 1
        Circle = 2
    End Enum

    ''' <summary>A structure saving itself, as the mesher's point and area records do.</summary>
    Public Structure sPt
        Implements IFileIO
        Public X As Double
        Public Tag As String

        ''' <summary>
        ''' The fixed ID this structure reports through IFileIO.
        ''' </summary>
        Private ReadOnly Property ClassID As String Implements IFileIO.ClassID
            Get
                Return "sPt"
            End Get
        End Property

        Private ReadOnly Property CanSkip As Boolean Implements IFileIO.CanSkip
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Reads the same names, in the same order, that WriteSelf writes.
        ''' </summary>
        Private Sub ReadSelf(ByVal stream As IStreamRead) Implements IFileIO.ReadSelf
            stream.Read("X", X)
            stream.Read("Tag", Tag)
        End Sub

        Private Sub WriteSelf(ByVal stream As IStreamWrite) Implements IFileIO.WriteSelf
            stream.Write("X", X)
            stream.Write("Tag", Tag)
        End Sub
    End Structure

    ''' <summary>A model object saving itself the way the parts' model classes do.</summary>
    Public Class cPart
        Inherits cModelBase
        Public Name As String
        Public Width As Double
        Public Shape As eShape
        Public Stations As Double()
        Public Data As Byte()
        Public Points As sPt()
        Public Children As New List(Of cPart)
        Public Parent As cPart

        ''' <summary>
        ''' The reader mirrors WriteSelf step by step: block start, version, the fields in written
        ''' order, block end. Reordering either side breaks the round trip.
        ''' </summary>
        Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
            If stream Is Nothing Then Throw New cException(cException.eType.NullStream)
            stream.ReadStart()
            Dim version As Integer
            stream.Read("s_ClassVersion", version)
            ' Only version 1 is understood; any other version raises InvalidStreamVersion.
            If version <> 1 Then Throw New cException(cException.eType.InvalidStreamVersion)
            stream.Read("Name", Name)
            stream.Read("Width", Width)
            stream.Read("Shape", Shape)
            stream.Read("Stations", Stations)
            stream.Read("Data", Data)
            ' Arrays of IFileIO structures use ReadStr, matching WriteStr on the write side.
            stream.ReadStr("Points", Points)
            stream.Read("Children", Children)
            ' Parent is a reference to a model object; when it is Nothing, it comes back as
            ' Nothing.
            stream.Read("Parent", Parent)
            stream.ReadEnd()
        End Sub

        Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
            If stream Is Nothing Then Throw New cException(cException.eType.NullStream)
            ' The block is named after the runtime type, and ReadStart hands that name back when
            ' reading.
            stream.WriteStart(Me.GetType().ToString())
            stream.Write("s_ClassVersion", 1)
            stream.Write("Name", Name)
            stream.Write("Width", Width)
            stream.Write("Shape", Shape)
            stream.Write("Stations", Stations)
            stream.Write("Data", Data)
            stream.WriteStr("Points", Points)
            stream.Write("Children", Children)
            stream.Write("Parent", Parent)
            stream.WriteEnd()
        End Sub
    End Class

    ''' <summary>
    ''' Writes the part into memory under the name "part", then reads it with a new reader over the
    ''' bytes, so the result is a separate object.
    ''' </summary>
    Private Shared Function RoundTrip(ByVal part As cPart) As cPart
        Dim w As New cBinaryStreamWrite()
        w.Write("part", part)
        Dim r As New cBinaryStreamRead(w.ToArray())
        Dim back As cPart = Nothing
        r.Read("part", back)
        Return back
    End Function

    <Fact>
    Public Sub ModelObject_WrittenThenRead_HoldsTheSameValues()
        ' The second point has no Tag, so a Nothing string must survive the trip.
        Dim part As New cPart With {.Name = "Deck", .Width = 12.5, .Shape = eShape.Circle, .Stations = {0.0, 3.5, 7.0}, .Data = {1, 2, 250}, .Points = {New sPt With {.X = 1.5, .Tag = "a"}, New sPt With {.X = -2.0}}}
        ' The child leaves Stations as Nothing, which must also come back as Nothing.
        part.Children.Add(New cPart With {.Name = "Web", .Width = 0.75, .Shape = eShape.Box})

        Dim back = RoundTrip(part)

        Assert.NotSame(part, back)
        Assert.Equal("Deck", back.Name)
        Assert.Equal(12.5, back.Width)
        Assert.Equal(eShape.Circle, back.Shape)
        Assert.Equal(New Double() {0.0, 3.5, 7.0}, back.Stations)
        Assert.Equal(New Byte() {1, 2, 250}, back.Data)
        Assert.Equal(2, back.Points.Length)
        Assert.Equal(1.5, back.Points(0).X)
        Assert.Equal("a", back.Points(0).Tag)
        Assert.Equal(-2.0, back.Points(1).X)
        Assert.Null(back.Points(1).Tag)
        Assert.Single(back.Children)
        Assert.Equal("Web", back.Children(0).Name)
        Assert.Equal(0.75, back.Children(0).Width)
        Assert.Null(back.Parent)
        Assert.Null(back.Children(0).Stations)
    End Sub

    <Fact>
    Public Sub ReadEnd_PassesOverDataTheReaderDoesNotKnow()
        ' a newer writer put an extra value in the block; the older reader skips it
        Dim w As New cBinaryStreamWrite()
        ' The reader below knows only "Known"; ReadEnd skips the nested cPart in "Added" whole.
        w.WriteStart("block")
        w.Write("Known", 1)
        w.Write("Added", New cPart With {.Name = "x"})
        w.WriteEnd()
        w.Write("Next", "after")

        Dim r As New cBinaryStreamRead(w.ToArray())
        Assert.Equal("block", r.ReadStart())
        Dim known As Integer
        r.Read("Known", known)
        r.ReadEnd()
        Dim nextValue As String = Nothing
        ' This read succeeds only if ReadEnd left the reader just past the block.
        r.Read("Next", nextValue)

        Assert.Equal(1, known)
        Assert.Equal("after", nextValue)
    End Sub

    <Fact>
    Public Sub Read_OfAnotherNameOrPastTheEnd_Throws()
        Dim w As New cBinaryStreamWrite()
        w.Write("Width", 2.0)
        Dim r As New cBinaryStreamRead(w.ToArray())
        Dim d As Double
        ' Asking for a name other than the one written raises StreamReadWriteError.
        Dim ex = Assert.Throws(Of cException)(Sub() r.Read("Depth", d))
        Assert.Equal(cException.eType.StreamReadWriteError, ex.ErrorType)

        Dim r2 As New cBinaryStreamRead(w.ToArray())
        r2.Read("Width", d)
        ' The stream holds one value, so a second read runs past the end and throws.
        Assert.Throws(Of cException)(Sub() r2.Read("Width", d))
        Dim w3 As New cBinaryStreamWrite()
        ' WriteEnd with no open WriteStart throws.
        Assert.Throws(Of cException)(Sub() w3.WriteEnd())
    End Sub

    <Fact>
    Public Sub ClassID_ComesFromTheAttribute_ElseTheTypeName()
        Dim id As IFileIO = New cTagged()
        ' The cClassID attribute sets the ID; without it, as on cPart, the type's full name is
        ' used.
        Assert.Equal("2f0c6a51-0000-4000-8000-000000000001", id.ClassID)
        Dim plain As IFileIO = New cPart()
        Assert.Equal(GetType(cPart).FullName, plain.ClassID)
    End Sub

    <cClassID("2f0c6a51-0000-4000-8000-000000000001")>
    Public Class cTagged
        Inherits cModelBase
    End Class
End Class
