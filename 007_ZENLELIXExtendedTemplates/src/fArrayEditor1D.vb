' Edits a one-dimensional list of numbers in a grid dialog, filled either from a
' cGeneralDoubleArray (Column2) or from a two-column DataTable the caller supplies (DataSource).
' On load, values are converted from database units to display units. Pressing OK calls
' UpdateData, which converts them back. The flag m_UpdateFromDataTable, set on load only when a
' table was supplied, picks which of the two write-back paths UpdateData takes. Captions, units,
' ShowDefault and either DataSource or Column2 should be set before the form loads.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Common

Public Class fArrayEditor1D

    Private m_Column2 As cGeneralDoubleArray
    Private m_DataSource As DataTable
    ''' <summary>
    ''' True only when DataSource was set before load; UpdateData then writes back into the table
    ''' instead of into Column2.
    ''' </summary>
    Private m_UpdateFromDataTable As Boolean

    ''' <summary>
    ''' Row labels are this prefix, a space and a number, so prefix "P" with StartIndex 1 gives a
    ''' first row labelled "P 1".
    ''' </summary>
    Public CaptionPrefix As String
    Public CaptionColumn1 As String = ""
    Public CaptionColumn2 As String = ""

    Public Column1Unit As cDisplayUnit.eType
    Public Column2Unit As cDisplayUnit.eType
    Public ShowDefault As Boolean = True

#Region "Properties"
    Public Property DataSource() As DataTable
        Get
            Return (m_DataSource)
        End Get

        Set(ByVal value As DataTable)
            m_DataSource = value
        End Set
    End Property

    Public Property Column2() As cGeneralDoubleArray
        Get
            Return (m_Column2)
        End Get

        Set(ByVal value As cGeneralDoubleArray)
            m_Column2 = value
        End Set
    End Property
#End Region

    Private Sub fArrayEditor1D_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeForm()

        ' With no supplied table, one is built here: a label column plus the value of every
        ' Column2 index from StartIndex to EndIndex, so Column2 must be set in this case.
        If m_DataSource Is Nothing Then
            Dim i As Integer

            m_DataSource = New DataTable()
            m_DataSource.Columns.Add(CaptionColumn1)
            m_DataSource.Columns.Add(CaptionColumn2)


            For i = m_Column2.StartIndex To m_Column2.EndIndex
                Dim myRow As DataRow

                myRow = m_DataSource.NewRow()

                myRow.ItemArray = New String() {CaptionPrefix & " " & i.ToString(), xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(i), Column2Unit)}
                m_DataSource.Rows.Add(myRow)

            Next i

            dgvMain.DataSource = m_DataSource


            Me.txtDefault.IsNumber = True
            ' The default box starts out holding the first array value in display units.
            Me.txtDefault.Text = xApp.WorkUnits.ConvertFromDBToDisplay(m_Column2.Data(m_Column2.StartIndex), Column2Unit)

        Else
            Dim i As Integer

            ' A supplied table is converted in place, column one with Column1Unit and column two
            ' with Column2Unit, so every cell must convert to Double.
            For i = 0 To m_DataSource.Rows.Count - 1
                Dim dr As DataRow

                dr = m_DataSource.Rows(i)
                dr(0) = xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(i)(0)), Column1Unit)
                dr = m_DataSource.Rows(i)
                dr(1) = xApp.WorkUnits.ConvertFromDBToDisplay(CDbl(m_DataSource.Rows(i)(1)), Column2Unit)

            Next

            dgvMain.DataSource = m_DataSource

            m_UpdateFromDataTable = True
        End If

    End Sub

    Public Sub InitializeForm()

        ' Both layouts keep the grid's bottom edge at 280 (50 + 230 and 22 + 258); hiding the
        ' default controls only moves the top up by 28.
        If Me.ShowDefault = True Then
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
        Dim NRows As Integer
        Dim TmpString As String
        Dim TmpValueDBL As Double
        Dim Row As Integer
        Dim TmpIndex As Integer

        ' Column2 is resized to the row count, then row 0 goes to the old StartIndex, row 1 to
        ' StartIndex + 1, and so on.
        If m_UpdateFromDataTable = False Then

            NRows = m_DataSource.Rows.Count
            TmpIndex = m_Column2.StartIndex
            m_Column2.ReDimPreserveArray(NRows)

            For Row = 0 To NRows - 1
                TmpString = xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(m_DataSource.Rows(Row).Item(1).ToString), Column2Unit)
                m_Column2.Data(TmpIndex) = TmpString
                TmpIndex += 1
            Next Row

        Else
            Dim i As Integer

            ' Both columns of the bound table are converted back to database units in place, so
            ' the caller's table ends in database units.
            For i = 0 To m_DataSource.Rows.Count - 1

                Dim dt As DataTable = dgvMain.DataSource

                Dim dr As DataRow

                dr = dt.Rows(i)
                dr(0) = xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(dt.Rows(i)(0)), Column1Unit)
                dr = dt.Rows(i)
                dr(1) = xApp.WorkUnits.ConvertFromDisplayToDB(CDbl(dt.Rows(i)(1)), Column2Unit)

            Next

            dgvMain.DataSource = m_DataSource
            m_DataSource = dgvMain.DataSource

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateData()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim i As Integer

        For i = 0 To m_DataSource.Rows.Count - 1
            ' The default text is copied as typed, in display units; it is converted along with
            ' the other cells when OK runs UpdateData.
            m_DataSource.Rows(i).Item(1) = txtDefault.Text
        Next i

    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim myRow As DataRow

        myRow = m_DataSource.NewRow()
        ' The new row is numbered one past the grid's current row count and takes the default text
        ' as its value.
        myRow.ItemArray = New Object() {Me.CaptionPrefix & " " & CStr(Me.dgvMain.RowCount + 1), txtDefault.Text}
        m_DataSource.Rows.Add(myRow)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Only the first selected row is deleted, through the DataRow bound to it, so the grid and
        ' the table change together.
        If dgvMain.SelectedRows.Count Then
            CType(Me.dgvMain.SelectedRows.Item(0).DataBoundItem, DataRowView).Row.Delete()
        End If

    End Sub


End Class
