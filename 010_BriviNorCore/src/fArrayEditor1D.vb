' Edits a list of numbers in a grid dialog. The list is either one column of a
' cGeneralDoubleArray, built into a new two-column DataTable, or a DataTable passed in through
' DataSource. On load, InitializeForm lays out the default-value controls and RefreshGridDisplay
' fills the grid, converting values from DB units to display units through xApp.WorkUnits. On OK,
' UpdateData converts them back and writes them either to the array or to the table, chosen by
' m_UpdateFromDataTable, which only the existing-table path sets. While the dialog is open,
' buttons and grid events add, delete, paste and fill rows, and renumber column 0.
Imports System.Windows.Forms
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia.cDisplayUnit

Public Class fArrayEditor1D
    'Property
    Public Property DataSource As DataTable
        Get
            Return m_DataSource
        End Get
        Set(value As DataTable)
            m_DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Array edited when no DataSource is given: its StartIndex to EndIndex range fills the rows,
    ''' and UpdateData writes the edited column back into it.
    ''' </summary>
    Public Property Column2 As cGeneralDoubleArray
        Get
            Return m_Column2
        End Get
        Set(value As cGeneralDoubleArray)
            m_Column2 = value
        End Set
    End Property

    'Data member
    Private m_Column2 As cGeneralDoubleArray
    ''' <summary>
    ''' Nothing until set through DataSource or built by RefreshGridDisplay; every handler reads and
    ''' writes rows here, so it must exist before they run.
    ''' </summary>
    Private m_DataSource As DataTable
    ''' <summary>
    ''' False until RefreshGridDisplay takes the existing-table path; after that, UpdateData
    ''' converts the table in place instead of writing to m_Column2.
    ''' </summary>
    Private m_UpdateFromDataTable As Boolean

    'variables
    Public CaptionPrefix As String
    ''' <summary>
    ''' Header names for the two columns created when no table is given.
    ''' </summary>
    Public CaptionColumn1 As String = ""
    Public CaptionColumn2 As String = ""
    ''' <summary>
    ''' Unit kinds for the conversions: Column1Unit is used only for an existing table, Column2Unit
    ''' for the data column in both paths.
    ''' </summary>
    Public Column1Unit As eType
    Public Column2Unit As eType
    ''' <summary>
    ''' Read by InitializeForm to show or hide the default-value controls.
    ''' </summary>
    Public ShowDefault As Boolean = True
    Public ShowRowNumber As Boolean

    'Quick start
    Public SoilProperties As QuickStart

    Private Sub fArrayEditor1D_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Layout first, then data; both read the public fields the caller sets before showing the
        ' form.
        InitializeForm()
        RefreshGridDisplay()
    End Sub

    Private Sub RefreshGridDisplay()

        ' A missing table means the rows come from m_Column2, which must then be set.
        If m_DataSource Is Nothing Then
            'New data
            m_DataSource = New DataTable()
            m_DataSource.Columns.Add(CaptionColumn1)
            m_DataSource.Columns.Add(CaptionColumn2)

            ' One row per array index, labelled with CaptionPrefix and the index; e.g. StartIndex
            ' 1, EndIndex 3 and prefix "Layer" give rows "Layer 1" to "Layer 3", each with its
            ' converted value.
            For iCol As Integer = m_Column2.StartIndex To m_Column2.EndIndex
                Dim row As DataRow = m_DataSource.NewRow()
                With row
                    .ItemArray = New Object() {CaptionPrefix & " " & iCol.ToString, _
                                               xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(iCol), Column2Unit))}
                End With
                m_DataSource.Rows.Add(row)
            Next

            dgvMain.DataSource = m_DataSource
            ' The default box starts with the display value of the first element.
            txtDefault.Text = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(m_Column2.StartIndex), Column2Unit))

        Else
            'Display existing DataTable
            Dim ColWidth As Integer
            ' Converts the table in place, so its values are taken to be in DB units; UpdateData
            ' reverses this on OK.
            For iRow As Integer = 0 To m_DataSource.Rows.Count - 1
                ' A caption of a single space marks the layout with an index in column 0, so the
                ' numeric columns are 1 and 2; otherwise they are 0 and 1.
                If m_DataSource.Columns(0).Caption = " " Then
                    'Col 0 is index number; col 1 is data
                    m_DataSource.Rows(iRow)(1) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(iRow)(1)), Column1Unit))
                    m_DataSource.Rows(iRow)(2) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(iRow)(2)), Column2Unit))
                Else
                    m_DataSource.Rows(iRow)(0) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(iRow)(0)), Column1Unit))
                    m_DataSource.Rows(iRow)(1) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(iRow)(1)), Column2Unit))
                End If
            Next

            'Set data source
            dgvMain.DataSource = m_DataSource

            'set column property
            ColWidth = CInt((dgvMain.Width - 28) / 3)
            ' The indexed layout is taken to have four columns: a narrow read-only index and three
            ' equal columns sharing the grid width less 28 pixels, e.g. width 328 gives 100 each.
            If m_DataSource.Columns(0).Caption = " " Then
                dgvMain.Columns(0).ReadOnly = True
                dgvMain.Columns(0).Width = 25
                dgvMain.Columns(1).Width = ColWidth
                dgvMain.Columns(2).Width = ColWidth
                dgvMain.Columns(3).Width = ColWidth
            End If

            m_UpdateFromDataTable = True

        End If

        ' With sorting off, grid row order stays the table's row order, which the paste code
        ' relies on when it uses grid row indexes to address m_DataSource rows.
        For Each col As DataGridViewColumn In dgvMain.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Both branches keep the grid's bottom edge at 280 (50 + 230 or 22 + 258), so showing the
    ''' default row only shifts the grid's top.
    ''' </summary>
    Public Sub InitializeForm()
        If ShowDefault Then
            lblDefault.Visible = True
            txtDefault.Visible = True
            btnApply.Visible = True
            dgvMain.Top = 50
            dgvMain.Height = 230
        Else
            lblDefault.Visible = False
            txtDefault.Visible = False
            btnApply.Visible = False
            dgvMain.Top = 22
            dgvMain.Height = 258

        End If
    End Sub

    Public Sub UpdateData()

        If Not m_UpdateFromDataTable Then
            Dim nLine As Integer = m_DataSource.Rows.Count
            Dim iCol As Integer = m_Column2.StartIndex
            Dim DBValue As String

            ' ReDimPreserveArray gets the row count before the loop writes one value per row from
            ' StartIndex upward, e.g. StartIndex 1 and 4 rows fill Data(1) to Data(4).
            m_Column2.ReDimPreserveArray(nLine)
            For i As Integer = 0 To nLine - 1
                ' Only column 1 is read. The value passes through FloatTxt's text and back through
                ' CDbl, so it keeps only the precision of that text; text CDbl cannot parse throws
                ' here.
                DBValue = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(m_DataSource.Rows(i)(1).ToString), Column2Unit))
                m_Column2.Data(iCol) = CDbl(DBValue)
                iCol = iCol + 1
            Next

        Else
            For iRow As Integer = 0 To m_DataSource.Rows.Count - 1
                ' The grid's bound table is converted row by row, with the same column choice as
                ' RefreshGridDisplay.
                Dim data As DataTable = CType(dgvMain.DataSource, DataTable)

                If m_DataSource.Columns(0).Caption = " " Then
                    'col 0 is the index, col 1 is data
                    data.Rows(iRow)(1) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(data.Rows(iRow)(1)), Column1Unit))
                    data.Rows(iRow)(2) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(data.Rows(iRow)(2)), Column2Unit))
                Else
                    data.Rows(iRow)(0) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(data.Rows(iRow)(0)), Column1Unit))
                    data.Rows(iRow)(1) = xApp.FloatTxt(ZENLELIX.NAUtil.Common.xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(data.Rows(iRow)(1)), Column2Unit))
                End If

            Next
            dgvMain.DataSource = m_DataSource 'Weird, this line is needed for m_DataSource to be updated.
            ' m_DataSource is read back from the grid so both refer to the converted table.
            m_DataSource = CType(dgvMain.DataSource, DataTable)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' UpdateData is not called, so m_Column2 is not written.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Conversion runs before DialogResult is set, so a parse failure throws before the dialog
        ' closes.
        UpdateData()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        'Assign txtDefault to each row in dataTable
        For i As Integer = 0 To m_DataSource.Rows.Count - 1
            ' Every current row is set. Only column 1 is set,
            ' and the text is converted to DB units on OK.
            m_DataSource.Rows(i)(1) = txtDefault.Text
        Next
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        ' The new row copies the last row's values, including its label or index; on an empty
        ' table it is blank.
        Dim row As DataRow = m_DataSource.NewRow()
        If m_DataSource.Rows.Count > 0 Then
            Dim lastRow As DataRow = m_DataSource.Rows(m_DataSource.Rows.Count - 1)
            row.ItemArray = lastRow.ItemArray
        End If

        m_DataSource.Rows.Add(row)

    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If m_DataSource.Rows.Count > 0 Then
            ' The grid's current row is deleted through its bound DataRowView, then column 0 of
            ' the table's rows is renumbered 1, 2, 3 and so on.
            CType(dgvMain.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
            Dim i As Integer = 0
            For Each row As DataRow In m_DataSource.Rows
                i = i + 1
                row(0) = i
            Next

        End If
    End Sub

    Private Sub dgvMain_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles dgvMain.KeyDown
        ' Ctrl+V pastes clipboard text: lines split by new lines, with blank lines dropped, and
        ' cells split by tabs.
        If e.Control AndAlso e.KeyCode = Keys.V Then
            ' Any exception, such as a parse failure or a row past the end, is shown in a message.
            ' Rows written before it stay, and the renumbering below is skipped.
            Try
                Dim s As String = My.Computer.Clipboard.GetText() 'contents of the clipboard copied as text
                'multiple lines are separated by a vbNewLine
                Dim lines = s.Split(New String() {vbNewLine}, StringSplitOptions.RemoveEmptyEntries) 'split by new line

                'for each row
                Dim iRow As Integer = 0
                For Each line In lines
                    Dim words = line.Split(vbTab) 'split by tab
                    'Special case -- copying from one cell to many cells
                    If lines.Count = 1 AndAlso words.Count = 1 Then
                        ' A single value goes to every selected cell, with columns 1 and 2
                        ' normalised through FloatTxt; non-numeric text is ignored.
                        If IsNumeric(s) Then
                            'Paste one value to many cells
                            For Each cell As DataGridViewCell In dgvMain.SelectedCells
                                If cell.ColumnIndex = 1 Then
                                    cell.Value = xApp.FloatTxt(CDbl(s))
                                Else
                                    If cell.ColumnIndex = 2 Then
                                        cell.Value = xApp.FloatTxt(CDbl(s))
                                    Else
                                        cell.Value = s
                                    End If
                                End If

                            Next
                        End If

                    Else
                        ' Otherwise the top-left corner of the selection is found, as the least
                        ' row index and least column index over all selected cells.
                        Dim iNum As Integer = 0
                        Dim minRowIndex As Integer
                        Dim minColIndex As Integer
                        Dim maxRowIndex As Integer
                        For Each cell As DataGridViewCell In dgvMain.SelectedCells
                            If iNum = 0 Then
                                minRowIndex = cell.RowIndex
                                maxRowIndex = cell.RowIndex
                                minColIndex = cell.ColumnIndex
                                iNum = iNum + 1
                            Else
                                minRowIndex = Math.Min(minRowIndex, cell.RowIndex)
                                maxRowIndex = Math.Max(maxRowIndex, cell.RowIndex)
                                minColIndex = Math.Min(minColIndex, cell.ColumnIndex)
                            End If

                        Next

                        Dim sColIndex As Integer 'column index
                        ' This loop runs once, for minRowIndex, so clipboard line iRow lands in
                        ' row minRowIndex + iRow from column minColIndex on; e.g. a selection
                        ' starting at row 2, column 1 and two lines of two tab-separated values
                        ' fill rows 2 and 3, columns 1 and 2.
                        For iCellRow As Integer = minRowIndex To minRowIndex
                            'for each word (in each row of clipboard)
                            For index As Integer = 0 To words.Count - 1
                                sColIndex = index + minColIndex
                                ' Columns 1 and 2 are parsed and kept in display units. Columns
                                ' 0 and 3 are copied as text, and any other column is skipped.
                                Select Case sColIndex
                                    Case 0, 3
                                        m_DataSource.Rows(iRow + iCellRow)(sColIndex) = words(index)
                                    Case 1
                                        m_DataSource.Rows(iRow + iCellRow)(sColIndex) = xApp.FloatTxt(CDbl(words(index)))
                                    Case 2
                                        m_DataSource.Rows(iRow + iCellRow)(sColIndex) = xApp.FloatTxt(CDbl(words(index)))
                                End Select

                            Next
                        Next

                    End If

                    iRow = iRow + 1
                Next

                'Update index
                '*************
                Dim IndexVal As Integer = 0
                ' Column 0 is renumbered from 1, which overwrites anything pasted there.
                For Each row As DataRow In m_DataSource.Rows
                    IndexVal = IndexVal + 1
                    row(0) = IndexVal
                Next

            Catch ex As Exception
                MessageBox.Show(Me, ex.Message)
            End Try


        End If
    End Sub

    Private Sub bQuickStart_Click(sender As System.Object, e As System.EventArgs) Handles bQuickStart.Click
        ' The dialog edits the same SoilProperties object, whose values are read after OK.
        Dim f As New fQuickStart
        Dim FirstLayerThickness As Double
        Dim sData As cSoilDataForK

        f.SoilProperties = SoilProperties
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' NoLayers is forced to at least 1 on the shared object, which also keeps the division
            ' below from dividing by zero; e.g. TotalDepth 10 and 4 layers give 2.5.
            If SoilProperties.NoLayers <= 1 Then
                SoilProperties.NoLayers = 1
            End If

            FirstLayerThickness = SoilProperties.TotalDepth / SoilProperties.NoLayers
            sData = New cSoilDataForK(SoilProperties.DepthRatio, SoilProperties.NoLayers, FirstLayerThickness, SoilProperties.AverageKs, SoilProperties.ShearFactor)


            Dim k As Integer = 1
            ' All rows are replaced by one row per entry in sData.Layers, numbered from 1, holding
            ' index, thickness, K value and shear factor in that column order.
            m_DataSource.Rows.Clear()
            For Each Layer As cSoilKVal In sData.Layers
                Dim row As DataRow = m_DataSource.NewRow()
                With row
                    .ItemArray = New Object() {k, Layer.Thickness, Layer.KVal, Layer.ShearFactor}
                End With
                m_DataSource.Rows.Add(row)
                k = k + 1
            Next

            ' The table now exists, so RefreshGridDisplay takes the existing-table path: it treats
            ' these layer values as DB units, converts them for display and sets
            ' m_UpdateFromDataTable.
            RefreshGridDisplay()
        End If
    End Sub

    Private Sub dgvMain_CellValueChanged(sender As Object, e As Windows.Forms.DataGridViewCellEventArgs) Handles dgvMain.CellValueChanged
        ' A negative numeric entry is replaced by its absolute value, e.g. -0.5 becomes 0.5; if
        ' this write raises the event again, the value is no longer negative and nothing more
        ' changes.
        If IsNumeric(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)) AndAlso CDbl(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)) < 0 Then
            m_DataSource.Rows(e.RowIndex)(e.ColumnIndex) = Math.Abs(CDbl(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)))
        End If

    End Sub
End Class
