Imports Xunit
Imports ZENLELIX.RenlaVan

Public Class TableRowDetailsTests

    ''' <summary>Two tables as the main program hands them over: columns carry Description and Units.</summary>
    Private Shared Function TwoTables() As DataSet
        Dim ds As New DataSet
        Dim joints = ds.Tables.Add("Joints")
        ' The grid reads only the Description and Units extended properties. Frames has no
        ' Description, so its rows show empty parentheses; Joint has no Units, which leaves two
        ' spaces after its value.
        joints.Columns.Add("Joint", GetType(String)).ExtendedProperties.Add("Description", "Joint name")
        Dim x = joints.Columns.Add("X", GetType(Double))
        x.ExtendedProperties.Add("Description", "X coordinate")
        x.ExtendedProperties.Add("Units", "m")
        joints.Rows.Add("J1", 0.0)
        joints.Rows.Add("J2", 5.0)
        joints.Rows.Add("J3", 10.0)
        Dim frames = ds.Tables.Add("Frames")
        frames.Columns.Add("Frame", GetType(String))
        frames.Columns.Add("Length", GetType(Double)).ExtendedProperties.Add("Units", "m")
        frames.Rows.Add("F1", 5.0)
        frames.Rows.Add("F2", 7.5)
        Return ds
    End Function

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        ' Single throws if the name matches no control or more than one, so a renamed control
        ' fails the test at this point.
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Sub Click(form As Form, name As String)
        Find(Of Button)(form, name).PerformClick()
        ' DoEvents runs any messages the click left pending, so the form has caught up before the
        ' next check.
        Application.DoEvents()
    End Sub

    ''' <summary>The grid's rows as "Parameter=Value Units (Description)".</summary>
    Private Shared Function Shown(form As Form) As String()
        ' The four cells are Parameter, Value, Units and Description in that order. An empty Units
        ' cell formats as nothing, as in "Joint=J2  (Joint name)".
        Return Find(Of DataGridView)(form, "dgvTableRowDetails").Rows.Cast(Of DataGridViewRow)().
            Select(Function(r) String.Format("{0}={1} {2} ({3})", r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Next and Previous step through the rows and wrap at both ends; choosing the other table starts at its first
    ''' row, in the order of the DataView given for it.
    ''' </summary>
    <Fact>
    Public Sub StepsThroughTheRowsOfBothTables()
        Dim views As New Dictionary(Of String, DataView)
        Dim ds = TwoTables()
        ' Only Frames gets a view, sorted by Length descending, so it starts at F2 (7.5) and ends
        ' at F1. Joints has no view and keeps its table order.
        views("Frames") = New DataView(ds.Tables("Frames"), "", "Length DESC", DataViewRowState.CurrentRows)
        ' With 0 and 1 the form opens on Joints at its second row, J2, as the first check shows.
        Using form As New fTableRowDetails(ds, views, 0, 1)
            form.Show()
            Assert.Equal({"Joint=J2  (Joint name)", "X=5 m (X coordinate)"}, Shown(form))
            Click(form, "btnNext")
            Assert.Equal("X=10 m (X coordinate)", Shown(form)(1))
            Click(form, "btnNext")
            ' Next from J3, the last row, wraps to J1 (X=0), and Previous then wraps back to J3.
            Assert.Equal("X=0 m (X coordinate)", Shown(form)(1))
            Click(form, "btnPrevious")
            Assert.Equal("X=10 m (X coordinate)", Shown(form)(1))
            ' The row selector follows the shown row by zero-based index, so J3 is index 2.
            Assert.Equal(2, Find(Of ComboBox)(form, "cbTableRowSelector").SelectedIndex)

            Find(Of ComboBox)(form, "cbTableSelector").SelectedIndex = 1
            Application.DoEvents()
            Assert.Equal({"Frame=F2  ()", "Length=7.5 m ()"}, Shown(form))
            Assert.Equal("2", Find(Of Label)(form, "lblNumRows").Text)
            Click(form, "btnLast")
            Assert.Equal("Frame=F1  ()", Shown(form)(0))
            ' Stepping through rows and switching tables leave the data set's rows untouched.
            Assert.Equal(3, ds.Tables("Joints").Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' A table with no rows shows no row, exports nothing and the form stays open; the other table shows its first
    ''' row again.
    ''' </summary>
    <Fact>
    Public Sub AnEmptyTableShowsNoRow()
        Dim ds = TwoTables()
        ' Clearing the rows keeps the columns, so Frames is still listed but has no row to show.
        ds.Tables("Frames").Rows.Clear()
        Using form As New fTableRowDetails(ds, New Dictionary(Of String, DataView), 0, 1)
            form.Show()
            Find(Of ComboBox)(form, "cbTableSelector").SelectedIndex = 1
            Application.DoEvents()
            Assert.Empty(Shown(form))
            Assert.Equal("0", Find(Of Label)(form, "lblNumRows").Text)
            ' An unchanged count of Excel instances shows that exporting an empty table started no
            ' workbook.
            Dim before = Excel.Application.Instances.Count
            Click(form, "btnExportToExcel")
            Assert.Equal(before, Excel.Application.Instances.Count)
            Assert.True(form.Visible)
            Find(Of ComboBox)(form, "cbTableSelector").SelectedIndex = 0
            Assert.Equal("Joint=J1  (Joint name)", Shown(form)(0))
        End Using
    End Sub

    ''' <summary>Export to Excel writes the shown row, one line a column, on its own sheet of a new workbook.</summary>
    <Fact>
    Public Sub ExportWritesTheRowToExcel()
        ' The closer counts every message box the export opens, so a count of zero means no
        ' message was shown.
        Using form As New fTableRowDetails(TwoTables(), New Dictionary(Of String, DataView), 0, 1), closer As New MessageBoxCloser
            form.Show()
            Dim before = Excel.Application.Instances.Count
            Click(form, "btnExportToExcel")
            Assert.Equal(0, closer.Count)
            Assert.Equal(before + 1, Excel.Application.Instances.Count)

            Dim xl = Excel.Application.Instances.Last()
            Assert.True(xl.Visible)
            Dim sheets = xl.Workbooks(1).Worksheets
            Assert.Equal(1, sheets.Count)
            Dim sheet = sheets(1)
            ' The sheet name takes the one-based number of the shown row: row index 1, J2, gives
            ' "Row 2 Data".
            Assert.Equal("Row 2 Data", sheet.Name)
            Dim cell = Function(r As Integer, c As Integer) sheet.GetCell(r, c).Value
            Assert.Equal("TABLE: Joints", cell(1, 1))
            Assert.Equal({"Parameter", "Value", "Units", "Description"}, Enumerable.Range(1, 4).Select(Function(c) cell(2, c)))
            Assert.Equal({"Joint", "J2", "", "Joint name"}, Enumerable.Range(1, 4).Select(Function(c) cell(3, c)))
            Assert.Equal({"X", "5", "m", "X coordinate"}, Enumerable.Range(1, 4).Select(Function(c) cell(4, c)))
            Assert.Null(cell(5, 1))
            Assert.True(sheet.GetCell(2, 4).Bold)
            Assert.True(sheet.GetCell(3, 4).WrapText)
        End Using
    End Sub

    ''' <summary>The host opens the row details on its model; after Export to Excel and Done it prints the sheet's cells.</summary>
    <Fact>
    Public Sub TheHostPrintsTheExportedSheet()
        ' The host loads its model from example.model.txt in the test output folder. That model's
        ' first table is Joint Coordinates, not the tables that TwoTables builds.
        Dim app = Host.HostApp.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.model.txt"))
        Dim printed As New IO.StringWriter, screen = Console.Out
        Using user As New Timer With {.Interval = 100}
            ' The timer acts as the user inside the form's message loop while ShowTableRowDetails
            ' runs. It stops on its first tick, so the clicks happen only once.
            AddHandler user.Tick, Sub()
                                      user.Stop()
                                      Dim form = Application.OpenForms.OfType(Of fTableRowDetails)().Single()
                                      Click(form, "btnNext")
                                      Click(form, "btnExportToExcel")
                                      Click(form, "btnDone")
                                  End Sub
            user.Start()
            ' The console is redirected only around the call and restored in Finally, so a failing
            ' call does not leave the output captured.
            Console.SetOut(printed)
            Try
                Host.TableRowDetails.ShowTableRowDetails(app)
            Finally
                Console.SetOut(screen)
            End Try
        End Using
        ' Next moved the form to row 2, so the sheet is named "Row 2 Data" and holds joint 2.
        ' Empty cells print as blanks between the bars.
        Assert.Equal({"Excel: workbook 1, sheet ""Row 2 Data""", "  TABLE: Joint Coordinates |  |  | ", "  Parameter | Value | Units | Description",
                      "  Joint | 2 |  | Joint name", "  X | 0 | m | Global X coordinate", "  Y | 0 | m | Global Y coordinate", "  Z | 3 | m | Global Z coordinate"},
                     printed.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

End Class
