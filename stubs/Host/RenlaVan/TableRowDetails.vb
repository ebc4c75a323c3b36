' Host stand-in (main program), part 005: the table display's "row details" command. It lays the model's tables
' out as a DataSet (columns carry Description and Units, as the program's tables do) and opens
' ZENLELIX.RenlaVan.fTableRowDetails on it at the chosen table and row; once it closes, it prints what the dialog
' exported to the Excel stand-in (stubs/Excel), which has no window.
Public Module TableRowDetails

    ''' <summary>The model's tables: joint coordinates and frame connectivity.</summary>
    Public Function ModelTables(ByVal model As HostModel) As DataSet
        Dim parts = model.Units.Split("_"c)
        Dim lengthUnit As String = If(parts.Length > 1, parts(1), "")
        Dim ds As New DataSet("Model")

        Dim joints = ds.Tables.Add("Joint Coordinates")
        AddColumn(joints, "Joint", GetType(String), "Joint name", "")
        AddColumn(joints, "X", GetType(Double), "Global X coordinate", lengthUnit)
        AddColumn(joints, "Y", GetType(Double), "Global Y coordinate", lengthUnit)
        AddColumn(joints, "Z", GetType(Double), "Global Z coordinate", lengthUnit)
        For Each j In model.Joints
            joints.Rows.Add(j.Name, j.X, j.Y, j.Z)
        Next

        Dim frames = ds.Tables.Add("Connectivity - Frame")
        AddColumn(frames, "Frame", GetType(String), "Frame name", "")
        AddColumn(frames, "JointI", GetType(String), "Joint at the I-end", "")
        AddColumn(frames, "JointJ", GetType(String), "Joint at the J-end", "")
        AddColumn(frames, "Section", GetType(String), "Section property", "")
        For Each f In model.Frames
            frames.Rows.Add(f.Name, f.PointI, f.PointJ, f.Section)
        Next
        Return ds
    End Function

    Private Sub AddColumn(ByVal table As DataTable, ByVal name As String, ByVal type As Type, ByVal description As String, ByVal units As String)
        Dim c = table.Columns.Add(name, type)
        c.ExtendedProperties("Description") = description
        If units <> "" Then c.ExtendedProperties("Units") = units
    End Sub

    ''' <summary>
    ''' Opens the row details of the model's tables at tableIndex and rowIndex. views holds the DataView that the
    ''' table display shows for a table (its filter and sort order), by table name; Nothing for none.
    ''' </summary>
    Public Function ShowTableRowDetails(ByVal app As HostApp, Optional ByVal tableIndex As Integer = 0, Optional ByVal rowIndex As Integer = 0,
                                        Optional ByVal views As Dictionary(Of String, DataView) = Nothing) As Global.System.Windows.Forms.DialogResult
        Dim excelBefore As Integer = Excel.Application.Instances.Count
        Using form As New ZENLELIX.RenlaVan.fTableRowDetails(ModelTables(app.Model), If(views, New Dictionary(Of String, DataView)), tableIndex, rowIndex)
            ShowTableRowDetails = form.ShowDialog()
        End Using
        PrintExcelSheets(Excel.Application.Instances.Skip(excelBefore))
    End Function

    ''' <summary>
    ''' Shows the user what the dialog exported: the Excel stand-in has no window, so each sheet of the Excel instances
    ''' that the dialog made is printed, one line a row, its cells split by " | ".
    ''' </summary>
    Private Sub PrintExcelSheets(ByVal instances As IEnumerable(Of Excel.Application))
        For Each xl In instances
            For w As Integer = 1 To xl.Workbooks.Count
                Dim sheets = xl.Workbooks(w).Worksheets
                For s As Integer = 1 To sheets.Count
                    Dim sheet = sheets(s), used = sheet.UsedRange
                    Console.WriteLine("Excel: workbook {0}, sheet ""{1}""", w, sheet.Name)
                    If used Is Nothing Then Continue For
                    For r As Integer = used.Row To used.LastRow
                        Dim row As Integer = r
                        Console.WriteLine("  " & String.Join(" | ", Enumerable.Range(used.Column, used.LastColumn - used.Column + 1).Select(Function(c) sheet.GetCell(row, c).Value)))
                    Next
                Next
            Next
        Next
    End Sub

End Module
