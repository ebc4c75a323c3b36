' Shows one row of a DataSet table as a vertical grid of parameter, value, units and description,
' and can export that row to a new Excel workbook through late-bound COM. The constructor copies
' each source table into a private DataSet, then fills the table and row combos and the grid. Two
' fields, the selected table index and the selected row index, drive everything: each handler
' updates them and then calls PopulateData, which pushes them back into the combos and rebuilds
' the grid. Export builds a four-column DataTable that mirrors the grid and tags it with the table
' name and row number. ExportTable then starts Excel, adds a sheet, writes the data, removes the
' default sheet and shows Excel.
Imports ZENLELIX.ZenvoTia

Partial Class fTableRowDetails
    Inherits ZenvoTia.fFormBase

    ''' <summary>
    ''' Sets up the controls only, without any data: m_DataSet stays Nothing, and none of the
    ''' populate methods are called.
    ''' </summary>
    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        SetFormIcon()
        DoControlsTranslation()
    End Sub

    ''' <summary>
    ''' inSelectedTableIndex must be a valid table index and inSelectedRowIndex a valid row in that
    ''' table (or 0 for a table with no rows). Otherwise setting the combo SelectedIndex throws.
    ''' </summary>
    Public Sub New(ByVal inDataSet As DataSet, ByVal inDataViews As Dictionary(Of String, DataView), ByVal inSelectedTableIndex As Integer, ByVal inSelectedRowIndex As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        SetFormIcon()
        DoControlsTranslation()

        ' The form works on its own snapshot, so later changes to the caller's tables or views are
        ' not seen. Tables keep their source order, so table indices match inDataSet. When a view
        ' exists for a table name, ToTable keeps only that view's rows in the view's order.
        m_DataSet = New DataSet
        For tableIndex As Integer = 0 To inDataSet.Tables.Count - 1
            Dim dt As DataTable = inDataSet.Tables(tableIndex)
            If inDataViews.ContainsKey(dt.TableName) Then
                m_DataSet.Tables.Add(inDataViews(dt.TableName).ToTable)
            Else
                m_DataSet.Tables.Add(inDataSet.Tables(tableIndex).Copy())
            End If
        Next

        m_SelectedTableIndex = inSelectedTableIndex
        m_SelectedRowIndex = inSelectedRowIndex

        ' Grid columns must exist before PopulateData adds rows. Each populate call assigns a
        ' combo SelectedIndex, which raises that combo's SelectedIndexChanged handler.
        ' PopulateData is called last, so the grid is filled even when no row event fires, as
        ' happens for an empty table.
        InitializeControls()
        PopulateTableSelectorComboBox()

        PopulateTableRowSelectorComboBox()

        PopulateData()
    End Sub

#Region "Vars and Controls"
    Private m_DataSet As DataSet
    Private m_SelectedTableIndex As Integer
    Private m_SelectedRowIndex As Integer
#End Region

#Region "Internal Functions"
    Private Sub fTableRowDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cbTableSelector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTableSelector.SelectedIndexChanged
        ' The constructor assigns the same index through PopulateTableSelectorComboBox, which
        ' raises this handler. This guard stops that call from resetting the caller's requested
        ' row to 0.
        If m_SelectedTableIndex <> cbTableSelector.SelectedIndex Then
            m_SelectedTableIndex = cbTableSelector.SelectedIndex
            m_SelectedRowIndex = If(m_DataSet.Tables(m_SelectedTableIndex).Rows.Count > 0, 0, -1) 'select first row of table, or none if empty
            PopulateTableRowSelectorComboBox() 'this will also update the n rows label
            PopulateData()
        End If
    End Sub

    Private Sub cbTableRowSelector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTableRowSelector.SelectedIndexChanged
        ' Row items are added in order as 1..Count, so the combo index equals the DataTable row
        ' index.
        m_SelectedRowIndex = cbTableRowSelector.SelectedIndex
        PopulateData()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        If cbTableRowSelector.Items.Count > 0 Then
            m_SelectedRowIndex = 0
            PopulateData()
        End If
    End Sub

    ''' <summary>
    ''' Wraps around. With 5 rows, pressing Previous at index 0 moves to index 4. With an index of
    ''' -1 (empty table) nothing happens.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        If m_SelectedRowIndex > 0 Then
            m_SelectedRowIndex -= 1
            PopulateData()
        ElseIf m_SelectedRowIndex = 0 Then
            If cbTableRowSelector.Items.Count > 0 Then
                m_SelectedRowIndex = cbTableRowSelector.Items.Count - 1
                PopulateData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps around. With 5 rows, pressing Next at index 4 (Count - 1) moves to 0. For an empty
    ''' table, Count - 1 is -1 and matches the index -1, but the inner check stops any change.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If m_SelectedRowIndex < cbTableRowSelector.Items.Count - 1 Then
            m_SelectedRowIndex += 1
            PopulateData()
        ElseIf m_SelectedRowIndex = cbTableRowSelector.Items.Count - 1 Then
            If cbTableRowSelector.Items.Count > 0 Then
                m_SelectedRowIndex = 0
                PopulateData()
            End If
        End If
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        If cbTableRowSelector.Items.Count > 0 Then
            m_SelectedRowIndex = cbTableRowSelector.Items.Count - 1
            PopulateData()
        End If
    End Sub

    Private Sub btnExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToExcel.Click
        ' Export needs a real row, so it does nothing for an empty table. The Boolean result is
        ' not used here.
        If cbTableRowSelector.Items.Count > 0 Then ExportToExcel()
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each failure path shows its own message box. Return Nothing from a Boolean function yields
    ''' False.
    ''' </summary>
    Private Function ExportToExcel() As Boolean
        ' For example, index 2 becomes "Row 3 Data".
        Dim rowNumber As Integer = m_SelectedRowIndex + 1 '+1 because selectedindex is base 0 and we want base 1 for presentation.
        If Not IsExcelInstalled() Then
            MessageBox.Show("Excel is not available. Export to Excel cannot be performed.")
            Return Nothing
        End If

        ' These columns mirror the grid built in InitializeControls and PopulateData, so the sheet
        ' matches what the user sees.
        Dim dt As New DataTable()
        dt.TableName = String.Format("Row {0} Data", rowNumber)

        Dim pColumn As New DataColumn()
        pColumn.ColumnName = "Parameter"
        pColumn.DataType = GetType(String)
        dt.Columns.Add(pColumn)

        pColumn = New DataColumn()
        pColumn.ColumnName = "Value"
        pColumn.DataType = GetType(String)
        dt.Columns.Add(pColumn)

        pColumn = New DataColumn()
        pColumn.ColumnName = "Units"
        pColumn.DataType = GetType(String)
        dt.Columns.Add(pColumn)

        pColumn = New DataColumn()
        pColumn.ColumnName = "Description"
        pColumn.DataType = GetType(String)
        dt.Columns.Add(pColumn)

        Dim dataTable As DataTable = m_DataSet.Tables(m_SelectedTableIndex)

        ' The two extended properties carry the source table name and the 1-based row number to
        ' WriteExcelTable, which uses them for the sheet name and the title cell.
        If dt.ExtendedProperties.ContainsKey("TableName") Then
            dt.ExtendedProperties("TableName") = dataTable.TableName
        Else
            dt.ExtendedProperties.Add("TableName", dataTable.TableName)
        End If

        If dt.ExtendedProperties.ContainsKey("RowNumber") Then
            dt.ExtendedProperties("RowNumber") = rowNumber
        Else
            dt.ExtendedProperties.Add("RowNumber", rowNumber)
        End If

        ' Transposes the row: each source column becomes one output row. A source table with 6
        ' columns gives 6 rows.
        For j As Integer = 0 To dataTable.Columns.Count - 1
            Dim paramName As String
            If dataTable.Columns.Item(j).ExtendedProperties.ContainsKey("Description") Then
                paramName = dataTable.Columns.Item(j).ExtendedProperties.Item("Description").ToString()
            Else
                paramName = ""
            End If

            Dim units As String
            If dataTable.Columns.Item(j).ExtendedProperties.ContainsKey("Units") Then
                units = dataTable.Columns.Item(j).ExtendedProperties.Item("Units").ToString()
            Else
                units = ""
            End If

            ' Values are written as strings, so a DBNull value becomes an empty string. The
            ' Description property goes in the last column, matching the grid's order.
            dt.Rows.Add(New Object() {dataTable.Columns.Item(j).ColumnName, dataTable.Rows(m_SelectedRowIndex).Item(j).ToString(), units, paramName})
        Next j

        'export table here
        Try
            If Not ExportTable(dt) Then
                MessageBox.Show("Export to Excel failed.")
                Return False
            End If
            Return True
        Catch ex As System.Exception
            MessageBox.Show("Export to Excel failed: " & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only checks that a type resolves for the Excel ProgID; it does not start Excel. A Nothing
    ''' type or any exception counts as not installed.
    ''' </summary>
    Private Function IsExcelInstalled() As Boolean

        Dim retVal As Boolean = False

        Try
            Dim oApp As Type = ComRegistry.GetTypeFromProgID("Excel.Application")
            retVal = Not oApp Is Nothing
        Catch ex As Exception
            retVal = False
        End Try

        Return retVal

    End Function

    'Export a given table to excel
    Private Function ExportTable(ByVal inDataTable As DataTable) As Boolean
        ' Steps must run in this order: start Excel, add a workbook, write the data sheet, then
        ' drop the default sheet. The Finally block runs even on the early Return.
        Dim retVal As Boolean = False
        Dim oXL As Object = Nothing
        Dim oWb As Object = Nothing

        Try
            oXL = CreateExcelInstance()
            oWb = InitializeWorkbook(oXL)

            If Not WriteExcelTable(inDataTable, oWb) Then
                Return False
            End If

            RemoveDefaultWorksheet(oWb)

            ' Excel is made visible only after the sheet is complete. It then stays open for the
            ' user, so the form does not quit it on success.
            oXL.Visible = True
            retVal = True
        Catch ex As System.Exception
            retVal = False
            If oXL Is Nothing Then
            Else
                ' Quit closes the instance this method started, so a failed export does not leave
                ' a hidden Excel process.
                oXL.Quit()
            End If
        Finally
            oXL = Nothing
            oWb = Nothing
        End Try

        Return retVal
    End Function


    Private Function CreateExcelInstance() As Object
        ' Returns an untyped Object, so every later call on it is late bound and resolved at run
        ' time.
        Return CreateObject("Excel.Application")
    End Function

    Private Function InitializeWorkbook(ByVal inApplication As Object) As Object
        Return inApplication.Workbooks.Add()
    End Function

    Private Function WriteExcelTable(ByVal inDataTable As DataTable, _
            ByVal inWorkbook As Object) As Boolean
        Dim retVal As Boolean = False
        Dim oSheet As Object = Nothing

        Try
            With inWorkbook.Worksheets
                ' Adding after the last existing sheet makes the data sheet the last one. That is
                ' why RemoveDefaultWorksheet can safely delete sheet 1.
                oSheet = .Add(After:=inWorkbook.Worksheets(inWorkbook.Worksheets.Count))
            End With

            If inDataTable.ExtendedProperties.ContainsKey("RowNumber") Then
                oSheet.Name = String.Format("Row {0} Data", inDataTable.ExtendedProperties("RowNumber"))
            Else
                oSheet.Name = "Row Data"
            End If

            With oSheet
                .Cells.VerticalAlignment = -4160 'Excel.Constants.xlTop value
                'Put the table name at the top
                Dim tableNameString As String
                If inDataTable.ExtendedProperties.ContainsKey("TableName") Then
                    tableNameString = CStr(inDataTable.ExtendedProperties("TableName"))
                Else
                    tableNameString = "Unknown Table Name"
                End If


                'Bold and color the header
                With .Range(.Cells(1, 1), .Cells(1, inDataTable.Columns.Count))
                    .Font.Bold = True
                    .Interior.Color = System.Drawing.ColorTranslator.ToOle(Color.FromArgb(51, 204, 204))
                End With

                Dim headerRow As String()
                ReDim headerRow(inDataTable.Columns.Count - 1)
                For i As Integer = 0 To inDataTable.Columns.Count - 1
                    headerRow(i) = inDataTable.Columns(i).ColumnName
                Next

                ' Row 2 holds the column headers, written in one call from a string array.
                With .Range(.Cells(2, 1), .Cells(2, inDataTable.Columns.Count))
                    .Value = headerRow
                    .Font.Bold = True
                    .Interior.Color = System.Drawing.ColorTranslator.ToOle(Color.FromArgb(208, 252, 252))
                End With
                'Add table here
                Dim contentRows(,) As Object
                ' A 2-D array lets the whole block be written with one Range.Value call instead of
                ' one COM call per cell.
                ReDim contentRows(inDataTable.Rows.Count - 1, inDataTable.Columns.Count - 1)

                For row As Integer = 0 To inDataTable.Rows.Count - 1
                    For column As Integer = 0 To inDataTable.Columns.Count - 1
                        contentRows(row, column) = inDataTable.Rows(row).Item(column)
                    Next
                Next
                ' Data starts at row 3, under the title and header rows. With 6 data rows and 4
                ' columns, the range is A3:D8.
                With .Range(.Cells(3, 1), .Cells(2 + inDataTable.Rows.Count, inDataTable.Columns.Count))
                    .Value = contentRows
                End With

                'AutoFit appropriate column heights
                With .Range(.Cells(1, 1), .Cells(1, 3))
                    .EntireColumn.AutoFit()
                End With

                'Set and wrap text for the description column
                With .Range(.Cells(1, 4), .Cells(1, 4))
                    .ColumnWidth = 100
                    .EntireColumn.WrapText = True
                End With

                'Add the table name at the top
                .Cells(1, 1) = String.Format("TABLE: {0}", tableNameString)

            End With
            retVal = True
        Catch ex As System.Exception
            retVal = False
        Finally
            oSheet = Nothing
        End Try

        Return retVal
    End Function


    Private Sub RemoveDefaultWorksheet(ByVal inWorkBook As Object)
        'Remove the default extra worksheet since we always add a worksheet
        'regardless if we have an existing worksheet or not
        If inWorkBook.Worksheets.Count >= 2 Then
            inWorkBook.Worksheets.Item(1).Delete
        End If
    End Sub

    Private Sub DoControlsTranslation()
        ' Each text is looked up with the form name as its context key.
        Me.Text = cI18N.GT("Table Row Details", "fTableRowDetails")

        gbTableSelector.Text = cI18N.GT("Table Selector", "fTableRowDetails")
        gbTableRowSelector.Text = cI18N.GT("Table Row Selector", "fTableRowDetails")
        lbRow.Text = cI18N.GT("Row:", "fTableRowDetails")
        lblOf.Text = cI18N.GT("of", "fTableRowDetails")
        lblNumRows.Text = cI18N.GT("NumRows", "fTableRowDetails")
        gbTableRowDetails.Text = cI18N.GT("Table Row Details", "fTableRowDetails")
        btnExportToExcel.Text = cI18N.GT("Export to Excel", "fTableRowDetails")
        btnDone.Text = cI18N.GT("Done", "fTableRowDetails")

    End Sub

    ''' <summary>
    ''' Setting the row combo's SelectedIndex to a new value raises its handler, which calls
    ''' PopulateData again with the same index. The grid is cleared first each time, so the repeated
    ''' call gives the same result.
    ''' </summary>
    Private Sub PopulateData()
        cbTableSelector.SelectedIndex = m_SelectedTableIndex
        If cbTableRowSelector.Items.Count > 0 Then cbTableRowSelector.SelectedIndex = m_SelectedRowIndex
        Dim value As String = ""
        Dim units As String = ""
        Dim paramName As String = ""
        Dim table As DataTable = m_DataSet.Tables(m_SelectedTableIndex)
        dgvTableRowDetails.Rows.Clear()

        ' A row index of -1 or beyond the table leaves the grid empty instead of throwing.
        If m_SelectedRowIndex >= 0 AndAlso table.Rows.Count - 1 >= m_SelectedRowIndex Then
            For j As Integer = 0 To table.Columns.Count - 1
                If table.Columns(j).ExtendedProperties.ContainsKey("Description") Then
                    paramName = table.Columns(j).ExtendedProperties("Description").ToString
                Else
                    paramName = ""
                End If

                If table.Columns(j).ExtendedProperties.ContainsKey("Name") Then
                    Dim tmp As String = table.Columns(j).ExtendedProperties("Name").ToString
                End If

                If table.Columns(j).ExtendedProperties.ContainsKey("Units") Then
                    units = table.Columns(j).ExtendedProperties("Units").ToString
                Else
                    units = ""
                End If
                value = table.Rows(m_SelectedRowIndex).Item(j).ToString()
                ' Cell order must match the column order added in InitializeControls.
                dgvTableRowDetails.Rows.Add(New Object() {table.Columns(j).ColumnName, value, units, paramName})
            Next
        End If
    End Sub

    Private Sub PopulateTableSelectorComboBox()
        cbTableSelector.Items.Clear()

        For tableIndex As Integer = 0 To m_DataSet.Tables.Count - 1
            cbTableSelector.Items.Add(m_DataSet.Tables(tableIndex).TableName)
        Next
        ' Raises cbTableSelector_SelectedIndexChanged. The guard there makes this assignment
        ' harmless when the index is unchanged.
        cbTableSelector.SelectedIndex = m_SelectedTableIndex
    End Sub

    Private Sub PopulateTableRowSelectorComboBox()
        cbTableRowSelector.Items.Clear()
        Dim table As DataTable = m_DataSet.Tables(m_SelectedTableIndex)

        ' Items show 1-based numbers, so item i-1 displays i.
        For rowIndex As Integer = 1 To table.Rows.Count
            cbTableRowSelector.Items.Add(rowIndex)
        Next
        ' Skipped for an empty table, because assigning an index to an empty list would throw.
        ' m_SelectedRowIndex must be a valid index here.
        If cbTableRowSelector.Items.Count > 0 Then cbTableRowSelector.SelectedIndex = m_SelectedRowIndex
        lblNumRows.Text = table.Rows.Count.ToString
    End Sub

    Private Sub SetFormIcon()

    End Sub

    Private Sub InitializeControls()
        ' DropDownList lets the user pick only listed entries, so each combo index always maps to
        ' a real table or row.
        cbTableSelector.DropDownStyle = ComboBoxStyle.DropDownList
        cbTableRowSelector.DropDownStyle = ComboBoxStyle.DropDownList

        Dim ParameterColumnTitle As String = cI18N.GT("Parameter", "fTableRowDetails")
        Dim ValueColumnTitle As String = cI18N.GT("Value", "fTableRowDetails")
        Dim UnitColumnTitle As String = cI18N.GT("Units", "fTableRowDetails")
        Dim DescriptionColumnTitle As String = cI18N.GT("Description", "fTableRowDetails")

        dgvTableRowDetails.RowHeadersVisible = False
        dgvTableRowDetails.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        ' Translated titles serve as both column name and header, and the column lookups below use
        ' them.
        dgvTableRowDetails.Columns.Add(ParameterColumnTitle, ParameterColumnTitle)
        dgvTableRowDetails.Columns.Add(ValueColumnTitle, ValueColumnTitle)
        dgvTableRowDetails.Columns.Add(UnitColumnTitle, UnitColumnTitle)
        dgvTableRowDetails.Columns.Add(DescriptionColumnTitle, DescriptionColumnTitle)
        dgvTableRowDetails.Columns(ParameterColumnTitle).MinimumWidth = 100
        dgvTableRowDetails.Columns(ParameterColumnTitle).FillWeight = 100
        dgvTableRowDetails.Columns(ParameterColumnTitle).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvTableRowDetails.Columns(ValueColumnTitle).MinimumWidth = 100
        dgvTableRowDetails.Columns(ValueColumnTitle).FillWeight = 100
        dgvTableRowDetails.Columns(ValueColumnTitle).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvTableRowDetails.Columns(UnitColumnTitle).MinimumWidth = 100
        dgvTableRowDetails.Columns(UnitColumnTitle).FillWeight = 100
        dgvTableRowDetails.Columns(UnitColumnTitle).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' In Fill mode, width is shared by FillWeight. With weights 100:100:100:300, Description
        ' gets half of the grid width beyond the minimums.
        dgvTableRowDetails.Columns(DescriptionColumnTitle).MinimumWidth = 300
        dgvTableRowDetails.Columns(DescriptionColumnTitle).FillWeight = 300
        dgvTableRowDetails.Columns(DescriptionColumnTitle).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvTableRowDetails.Columns(DescriptionColumnTitle).DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
    End Sub
#End Region

End Class
