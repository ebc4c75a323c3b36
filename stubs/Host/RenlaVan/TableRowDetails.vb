' Host stand-in (main program), part 005: the table display's "row details" command, which opens
' ZENLELIX.RenlaVan.fTableRowDetails on the DataSet of the model's tables at the chosen table and row.
Public Module TableRowDetails
    ''' <summary>
    ''' Shows one row of the model's tables as Parameter / Value / Units / Description. views holds the DataView
    ''' that the table display shows for a table (its filter and sort order), by table name; it may be empty.
    ''' </summary>
    Public Function ShowTableRowDetails(owner As IWin32Window, tables As DataSet, views As Dictionary(Of String, DataView),
                                        tableIndex As Integer, rowIndex As Integer) As DialogResult
        Using form As New ZENLELIX.RenlaVan.fTableRowDetails(tables, If(views, New Dictionary(Of String, DataView)), tableIndex, rowIndex)
            Return form.ShowDialog(owner)
        End Using
    End Function
End Module
