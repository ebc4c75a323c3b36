Imports System.IO

''' <summary>cXMLrw write/read, cXMLFile lines and cTextArray CSV read/write.</summary>
Public Class DataFileTests

    Private Shared Function TempFile(ByVal inExt As String) As String
        ' A GUID in the name gives each test its own file.
        Return Path.Combine(Path.GetTempPath, "nautil_" & Guid.NewGuid.ToString("N") & inExt)
    End Function

    <Fact>
    Public Sub MeshPreferencesRoundTripThroughXMLrw()
        Dim f As String = TempFile(".xml")
        ' The angle brackets in ParentID check that markup characters survive writing and reading.
        Dim pref As New cMeshPreferences(12, 3, 24, 8, 16) With {.MeshEtityType = eMeshEnitityTypes.Quads, .MinMeshSize = 1.5, .ParentID = "P<1>"}
        ' The content must sit between WriteStart and WriteEnd, and Close must come before the
        ' file is opened for reading.
        Dim w As New cXMLrw.WriteXML(f)
        w.WriteStart("MeshPreferences")
        pref.WriteTo(w)
        w.WriteEnd()
        w.Close()
        Dim r As New cXMLrw.ReadXML(f)
        Dim back As New cMeshPreferences()
        ' Reading mirrors writing: ReadStart with the same tag, ReadFrom, then ReadEnd.
        r.ReadStart("MeshPreferences")
        back.ReadFrom(r)
        r.ReadEnd()
        r.Close()
        File.Delete(f)
        ' The five division counts come back in the order the constructor took them.
        Assert.Equal({12, 3, 24, 8, 16}, {back.NPipeXSDiv, back.NLineDiv, back.NCurveDiv, back.NSphereDivYZ, back.NSphereDivXY})
        Assert.Equal(eMeshEnitityTypes.Quads, back.MeshEtityType)
        Assert.Equal(1.5, back.MinMeshSize)
        Assert.Equal("P<1>", back.ParentID)
    End Sub

    <Fact>
    Public Sub LineFileReadsTagsValuesAndAttributes()
        Dim f As String = TempFile(".xml")
        ' The numeric argument on each write is the line's nesting level.
        Dim xf As New cXMLFile(f, OpenMode.Output)
        xf.WriteNodeStart("Box", 0)
        xf.WriteValueLine("Caption", "Pier", 1)
        Dim b As New sBounds3D(0, 0, 0, 1, 2, 3)
        b.WriteToXML(xf, 1, "Bounds")
        xf.WriteNodeEnd("Box", 0)
        xf.CloseFile()
        Dim rf As New cXMLFile(f, OpenMode.Input)
        Dim seen As New List(Of String)
        ' Each ReadNextLine reads one line and records its tag, so the list also catches the
        ' "?xml" declaration and the closing "/Box".
        Do While Not rf.EOF
            rf.ReadNextLine()
            seen.Add(rf.TagText)
            If rf.TagText = "Caption" Then Assert.Equal("Pier", rf.ValString)
            ' Splitting on commas gives seven numbers: a leading 0 followed by the six bounds
            ' values.
            If rf.TagText = "Bounds" Then Assert.Equal(New Double() {0, 0, 0, 0, 1, 2, 3}, rf.AttributesDouble(","))
        Loop
        rf.CloseFile()
        File.Delete(f)
        Assert.Equal({"?xml", "Box", "Caption", "Bounds", "/Box"}, seen.ToArray)
        ' A file that cannot be opened is reported, not thrown.
        Assert.False(New cXMLFile(Path.Combine(Path.GetTempPath, "no_such_dir_nautil", "x.xml"), OpenMode.Input).IsFileOpen)
    End Sub

    <Fact>
    Public Sub TextArrayWritesAndReadsCSV()
        Dim f As String = TempFile(".csv")
        ' Rows and columns are counted from 1 here: 3 rows, 2 columns.
        Dim t As New cTextArray(3, 2)
        For r As Integer = 1 To 3
            t.Data(r, 1) = "R" & r
            t.Data(r, 2) = CStr(r * 10)
        Next
        t.WriteSheet(f)
        Dim back As New cTextArray()
        ' Once the file has been read into the array, it can be deleted.
        Assert.True(back.ReadFromFile(f))
        File.Delete(f)
        Assert.Equal(3, back.NRows)
        Assert.Equal("R2", back.Data(2, 1))
        Assert.Equal("30", back.Data(3, 2))
        ' A missing file gives False.
        Assert.False(New cTextArray().ReadFromFile(f))
    End Sub

    <Fact>
    Public Sub AmpersandsAndEmptyCellsAreWritten()
        Dim f As String = TempFile(".xml")
        Dim w As New cXMLrw.WriteXML(f)
        w.WriteStart("Data")
        ' The ampersand must be escaped when written and restored when read.
        w.Write("Caption", "Pier & Deck")
        w.WriteEnd()
        w.Close()
        Dim r As New cXMLrw.ReadXML(f)
        Dim back As String = ""
        r.ReadStart("Data")
        r.Read("Caption", back)
        r.ReadEnd()
        Assert.Equal("Pier & Deck", back)
        ' A sheet with an unfilled cell is written whole.
        Dim t As New cTextArray(2, 2)
        t.Data(2, 2) = "7"
        t.WriteSheet(f)
        ' Each cell is followed by a comma. Row 1 is two empty cells, giving ",,", and row 2 is ""
        ' then "7", giving ",7,".
        Assert.Equal({",,", ",7,"}, File.ReadAllLines(f))
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub ViewSwitchesRoundTripThroughXMLrw()
        Dim f As String = TempFile(".xml")
        Dim w As New cXMLrw.WriteXML(f)
        w.WriteStart("Visible")
        ' The two switches get different values, so a swap between them on reading would fail the
        ' check.
        Dim shown As New cViewItemsShowHide With {.FrameObject = False, .FrameSection = True}
        shown.WriteTo(w)
        w.WriteEnd()
        w.Close()
        Dim r As New cXMLrw.ReadXML(f)
        Dim back As New cViewItemsShowHide
        r.ReadStart("Visible")
        back.ReadFrom(r)
        r.ReadEnd()
        r.Close()
        File.Delete(f)
        Assert.Equal({False, True}, {back.FrameObject, back.FrameSection})
    End Sub

End Class
