' Edits either a one-dimensional double array or a caller-supplied table in a grid dialog,
' converting values from stored units to display units on the way in and back on the way out. The
' caller sets the public fields and either DataSource or Column2 before the form loads. Load lays
' out the controls and then fills the grid, taking the array path when no table was given. OK runs
' UpdateData to write the edits back in stored units before closing, while Cancel closes without
' writing back. The buttons, Ctrl+V paste and the quick-start dialog add, delete, fill or
' regenerate rows directly in the bound table.
Imports BriviNor.Core.ApplicationServices
Imports BriviNor.Core.DataServices
Imports ZENLELIX.NAUtil


Public Class fArrayEditor1D

    Public Property DataSource As DataTable
        Get
            Return m_DataSource
        End Get
        Set(value As DataTable)
            m_DataSource = value
        End Set
    End Property

    Public Property Column2 As cGeneralDoubleArray
        Get
            Return m_Column2
        End Get
        Set(value As cGeneralDoubleArray)
            m_Column2 = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeForm runs first, so the grid position reflects ShowDefault before any data is
    ''' bound; ShowDefault must be set before the form is shown.
    ''' </summary>
    Private Sub fArrayEditor1D_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeForm()
        RefreshGridDisplay()
    End Sub

    ''' <summary>
    ''' With no table supplied, this builds a two-column table from m_Column2, which must then be
    ''' set. With a table supplied, it converts that table's own values to display units in place
    ''' and sets m_UpdateFromDataTable, which later steers UpdateData onto the matching write-back
    ''' path.
    ''' </summary>
    Private Sub RefreshGridDisplay()
        Dim I As Integer
        Dim row As DataRow
        If m_DataSource Is Nothing Then
            m_DataSource = New DataTable
            m_DataSource.Columns.Add(CaptionColumn1)
            m_DataSource.Columns.Add(CaptionColumn2)
            For I = m_Column2.StartIndex To m_Column2.EndIndex
                row = m_DataSource.NewRow
                ' Each row gets a label and the element's display value, so CaptionPrefix "Layer"
                ' at index 3 gives "Layer 3".
                row.ItemArray = New Object() {CaptionPrefix & " " & I.ToString,
                                          xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(I), Column2Unit))}
                m_DataSource.Rows.Add(row)
            Next
            dgvMain.DataSource = m_DataSource
            ' The default box starts with the first array element, converted the same way as the
            ' grid cells.
            txtDefault.Text = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(m_Column2.StartIndex), Column2Unit))
        Else
            For I = 0 To m_DataSource.Rows.Count - 1
                ' A first column captioned " " marks a table whose column 0 is a row number, so
                ' the unit conversion shifts one column right to columns 1 and 2.
                If m_DataSource.Columns(0).Caption() = " " Then
                    m_DataSource.Rows(I)(1) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_DataSource.Rows(I)(1), Column1Unit))
                    m_DataSource.Rows(I)(2) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_DataSource.Rows(I)(2), Column2Unit))
                Else
                    m_DataSource.Rows(I)(0) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_DataSource.Rows(I)(0), Column1Unit))
                    m_DataSource.Rows(I)(1) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDBToDisplay(m_DataSource.Rows(I)(1), Column2Unit))
                End If
            Next
            dgvMain.DataSource = m_DataSource
            ' The three data columns share the width left after the 25-pixel number column and a
            ' margin. For a 328-pixel grid, (328 - 28) / 3 gives 100 each.
            Dim spacing As Integer = (dgvMain.Width - 28) / 3

            If m_DataSource.Columns(0).Caption() = " " Then
                dgvMain.Columns(0).ReadOnly = True
                dgvMain.Columns(0).Width = 25
                dgvMain.Columns(1).Width = spacing
                dgvMain.Columns(2).Width = spacing
                dgvMain.Columns(3).Width = spacing
            End If
            m_UpdateFromDataTable = True

        End If
        'Disable column sort
        For Each dgvc As DataGridViewColumn In dgvMain.Columns
            dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
        Next


    End Sub

    Private m_Column2 As cGeneralDoubleArray
    Private m_DataSource As DataTable
    ''' <summary>
    ''' False while the grid holds a table built from m_Column2, and True once a caller-supplied
    ''' table has been converted; UpdateData uses it to decide where the edits go.
    ''' </summary>
    Private m_UpdateFromDataTable As Boolean

    Public CaptionPrefix As String
    Public CaptionColumn1 As String = ""
    Public CaptionColumn2 As String = ""

    Public Column1Unit As ZENLELIX.ZenvoTia.cDisplayUnit.eType
    Public Column2Unit As ZENLELIX.ZenvoTia.cDisplayUnit.eType
    Public ShowDefault As Boolean = True
    Public ShowRowNumber As Boolean
    Public SoilProperties As QuickStart

    ''' <summary>
    ''' Both layouts end the grid at 280 pixels. Hiding the default row moves the top up from 50 to
    ''' 22 and adds that space to the height.
    ''' </summary>
    Public Sub InitializeForm()

        If ShowDefault = True Then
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
        Dim I As Integer
        Dim idx As Integer
        Dim txtColumn2 As String
        Dim dt As DataTable
        ' Array path: the array is resized to the row count and filled from StartIndex onward with
        ' each row's column 1 value, converted back to stored units.
        If m_UpdateFromDataTable = False Then
            Dim NumberOfRow As Integer = m_DataSource.Rows.Count
            idx = m_Column2.StartIndex
            m_Column2.ReDimPreserveArray(NumberOfRow)
            For I = 0 To NumberOfRow - 1
                txtColumn2 = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDisplayToDB(m_DataSource.Rows(I)(1).ToString, Column2Unit))
                m_Column2.Data(idx) = txtColumn2
                idx = idx + 1
            Next
        Else
            ' Table path: the same column pair that RefreshGridDisplay converted for display is
            ' converted back to stored units in the bound table.
            For I = 0 To m_DataSource.Rows.Count - 1
                dt = dgvMain.DataSource
                If m_DataSource.Columns(0).Caption() = " " Then
                    dt.Rows(I)(1) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDisplayToDB(dt.Rows(I)(1), Column1Unit))
                    dt.Rows(I)(2) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDisplayToDB(dt.Rows(I)(2), Column2Unit))
                Else
                    dt.Rows(I)(0) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDisplayToDB(dt.Rows(I)(0), Column1Unit))
                    dt.Rows(I)(1) = xApp.FloatTxt(Common.xApp.WorkUnits.ConvertFromDisplayToDB(dt.Rows(I)(1), Column2Unit))
                End If
            Next

            dgvMain.DataSource = m_DataSource
            m_DataSource = dgvMain.DataSource

        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateData()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Dim I As Integer
        For I = 0 To m_DataSource.Rows.Count - 1
            ' Every current row is set. The text goes
            ' in exactly as typed.
            m_DataSource.Rows(I)(1) = txtDefault.Text
        Next
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The new row copies the values of the last row; on an empty table it is left blank.
        Dim newRow As DataRow = m_DataSource.NewRow()
        If m_DataSource.Rows.Count > 0 Then
            Dim lastRow As DataRow = m_DataSource.Rows(m_DataSource.Rows.Count - 1)
            newRow.ItemArray = lastRow.ItemArray
        End If
        m_DataSource.Rows.Add(newRow)

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If m_DataSource.Rows.Count > 0 Then
            ' After the current grid row is deleted, column 0 is renumbered 1, 2, 3 and so on in
            ' table order.
            CType(dgvMain.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
            Dim I As Integer = 0

            For Each row As DataRow In m_DataSource.Rows
                I = I + 1
                row(0) = I
            Next

        End If
    End Sub

    Private Sub dgvMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvMain.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.V Then
            Try
                Dim list As String = My.Computer.Clipboard.GetText()
                ' Clipboard lines split on CRLF, with empty lines dropped, and each line splits on
                ' tabs into cells.
                Dim rowslist As String() = list.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim rowCount As Integer = 0
                For Each rowstring As String In rowslist
                    Dim cellList As String() = rowstring.Split(vbTab)
                    'Data from single cell 
                    If (rowslist.Count() = 1 AndAlso cellList.Count() = 1) Then
                        ' A single numeric value goes into every selected cell. Columns 1 and 2
                        ' get it reformatted as a number, and other columns get the text as
                        ' pasted. A single non-numeric value is ignored.
                        If IsNumeric(list) Then
                            For Each cellSelect As DataGridViewCell In dgvMain.SelectedCells
                                If cellSelect.ColumnIndex = 1 Then
                                    cellSelect.Value = xApp.FloatTxt(CDbl(list))
                                ElseIf cellSelect.ColumnIndex = 2 Then
                                    cellSelect.Value = xApp.FloatTxt(CDbl(list))
                                Else
                                    cellSelect.Value = list
                                End If

                            Next
                        End If

                    Else
                        Dim tmp As Integer = 0
                        Dim lowRow As Integer
                        Dim highRow As Integer
                        Dim lowColumn As Integer
                        ' The top row and leftmost column of the selection anchor a multi-cell
                        ' paste. With no selection, both stay 0.
                        For Each cellSelect As DataGridViewCell In dgvMain.SelectedCells
                            If tmp = 0 Then
                                lowRow = cellSelect.RowIndex
                                highRow = cellSelect.RowIndex
                                lowColumn = cellSelect.ColumnIndex
                                tmp = tmp + 1
                            Else
                                lowRow = Math.Min(lowRow, cellSelect.RowIndex)
                                highRow = Math.Max(highRow, cellSelect.RowIndex)
                                lowColumn = Math.Min(lowColumn, cellSelect.ColumnIndex)

                            End If

                        Next
                        Dim ColumnTarget As Integer
                        'rowCount + rowIdx is the target row
                        For rowIdx As Integer = lowRow To lowRow
                            'the target columnIndex
                            For J As Integer = 0 To cellList.Count() - 1
                                ' Line n of the clipboard goes to row lowRow + n, and cell J goes
                                ' to column lowColumn + J; targets past column 3 are skipped.
                                ' Pasting "1.5\t2" and then "3\t4" with the anchor at row 2,
                                ' column 1 sets row 2 to 1.5 and 2, and row 3 to 3 and 4.
                                ColumnTarget = J + lowColumn
                                If ColumnTarget = 0 OrElse ColumnTarget = 3 Then
                                    'Columns 0 and 3 take the text as it is
                                    m_DataSource.Rows(rowCount + rowIdx)(ColumnTarget) = cellList.GetValue(J)
                                ElseIf ColumnTarget = 1 Then
                                    ' Text that CDbl cannot read throws here and ends the paste in
                                    ' the Catch below.
                                    m_DataSource.Rows(rowCount + rowIdx)(ColumnTarget) = xApp.FloatTxt(CDbl(cellList.GetValue(J)))
                                ElseIf ColumnTarget = 2 Then
                                    m_DataSource.Rows(rowCount + rowIdx)(ColumnTarget) = xApp.FloatTxt(CDbl(cellList.GetValue(J)))
                                End If

                            Next J
                        Next
                    End If
                    rowCount = rowCount + 1
                Next
                Dim I As Integer = 0

                ' After a successful paste, column 0 is renumbered from 1, overwriting any pasted
                ' values in that column.
                For Each row As DataRow In m_DataSource.Rows
                    I = I + 1
                    row(0) = I
                Next
            Catch ex As Exception
                ' A row index past the end throws and lands here and is shown in a message. Rows
                ' written before the failure keep their values, and the renumbering is skipped.
                MessageBox.Show(Me, ex.Message)
            End Try
        End If
    End Sub

    Private Sub bQuickStart_Click(sender As Object, e As EventArgs) Handles bQuickStart.Click
        Dim dlg As New fQuickStart()
        dlg.SoilProperties = SoilProperties
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' A layer count of 1 or less becomes 1, so the division below never divides by zero. A
            ' depth of 10 with 4 layers gives a thickness of 2.5 per layer.
            If SoilProperties.NoLayers <= 1 Then
                SoilProperties.NoLayers = 1
            End If
            Dim thickness As Double = SoilProperties.TotalDepth / SoilProperties.NoLayers
            Dim CreateSoilData As cSoilDataForK = New cSoilDataForK(SoilProperties.DepthRatio, SoilProperties.NoLayers, thickness, SoilProperties.AverageKs, SoilProperties.ShearFactor)
            Dim counter As Integer = 1
            Dim row As DataRow
            ' Every existing row is replaced by one row per generated layer, holding a sequence
            ' number, thickness, K value and shear factor, so the table needs those four columns.
            m_DataSource.Rows.Clear()
            For Each SoilLayers As cSoilKVal In CreateSoilData.Layers
                row = m_DataSource.NewRow()
                row.ItemArray = New Object() {counter, SoilLayers.Thickness, SoilLayers.KVal, SoilLayers.ShearFactor}
                m_DataSource.Rows.Add(row)
                counter = counter + 1
            Next

            ' The new layer values go through the same in-place display conversion as a supplied
            ' table.
            RefreshGridDisplay()

        End If
    End Sub

    Private Sub dgvMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMain.CellValueChanged
        ' A numeric value below zero in the edited cell is replaced by its absolute value, so -2.5
        ' becomes 2.5. Any further change event sees a non-negative value and leaves it alone.
        If IsNumeric(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)) AndAlso CDbl(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)) < 0 Then
            m_DataSource.Rows(e.RowIndex)(e.ColumnIndex) = Math.Abs(CDbl(m_DataSource.Rows(e.RowIndex)(e.ColumnIndex)))
        End If

    End Sub
End Class
