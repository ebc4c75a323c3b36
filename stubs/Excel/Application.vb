' Stand-in for Microsoft Excel's automation objects (Application, Workbooks, Workbook, Sheets, Worksheet, Range), as
' callers reach them through late binding: CreateObject("Excel.Application") finds this class by its ProgId. It keeps
' workbooks, sheets and cell values and formats in memory; there is no window and nothing is saved.
Imports System.Runtime.InteropServices

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        ''' <summary>Every instance made, oldest first, so that a caller can look at what was written.</summary>
        Public Shared ReadOnly Property Instances As New List(Of Application)

        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks
        Public ReadOnly Property HasQuit As Boolean

        Public Sub New()
            Instances.Add(Me)
        End Sub

        Public Sub Quit()
            _HasQuit = True
            Workbooks.Items.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        ''' <summary>Adds a workbook with one empty sheet, Sheet1, as Excel does by default.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim wb As New Workbook
            wb.Worksheets.Add()
            Items.Add(wb)
            Return wb
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                Return Items(CInt(index) - 1)
            End Get
        End Property
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As Sheets

        Public Sub New()
            _Worksheets = New Sheets(Me)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)
        Private ReadOnly m_Workbook As Workbook
        Private m_Made As Integer

        Friend Sub New(workbook As Workbook)
            m_Workbook = workbook
        End Sub

        ''' <summary>Adds a sheet before Before or after After (both sheets of this workbook), else before the active first one.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            m_Made += 1
            Dim ws As New Worksheet(Me, "Sheet" & m_Made)
            If After IsNot Nothing Then
                Items.Insert(Items.IndexOf(CType(After, Worksheet)) + 1, ws)
            ElseIf Before IsNot Nothing Then
                Items.Insert(Items.IndexOf(CType(Before, Worksheet)), ws)
            Else
                Items.Insert(0, ws)
            End If
            Return ws
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based position or by its name.</summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return Items.First(Function(s) s.Name = CStr(index))
                Return Items(CInt(index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>The value and format of one cell.</summary>
    Public Class Cell
        Public Property Value As Object
        Public Property Bold As Boolean
        Public Property Color As Object
        Public Property VerticalAlignment As Object
        Public Property WrapText As Boolean
    End Class

    Public Class Worksheet
        Private ReadOnly m_Parent As Sheets
        Private ReadOnly m_Cells As New Dictionary(Of Long, Cell)
        Private ReadOnly m_ColumnWidths As New Dictionary(Of Integer, Double)
        Public Property Name As String

        Friend Sub New(parent As Sheets, name As String)
            m_Parent = parent
            Me.Name = name
        End Sub

        ''' <summary>The cell at a 1-based row and column; made when first reached.</summary>
        Public Function GetCell(row As Integer, column As Integer) As Cell
            Dim key As Long = CLng(row) * 20000L + column
            Dim c As Cell = Nothing
            If Not m_Cells.TryGetValue(key, c) Then
                c = New Cell
                m_Cells(key) = c
            End If
            Return c
        End Function

        ''' <summary>
        ''' The smallest range that holds every cell with a value, or Nothing when no cell has one. (Excel's own
        ''' UsedRange also takes in cells that carry only a format.)
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim keys = m_Cells.Where(Function(p) p.Value.Value IsNot Nothing).Select(Function(p) p.Key).ToList()
                If keys.Count = 0 Then Return Nothing
                Return New Range(Me, CInt(keys.Min() \ 20000L), CInt(keys.Min(Function(k) k Mod 20000L)),
                                 CInt(keys.Max() \ 20000L), CInt(keys.Max(Function(k) k Mod 20000L)))
            End Get
        End Property

        Public Function ColumnWidthOf(column As Integer) As Double
            Dim w As Double = 8.43
            m_ColumnWidths.TryGetValue(column, w)
            Return w
        End Function

        Friend Sub SetColumnWidth(column As Integer, width As Double)
            m_ColumnWidths(column) = width
        End Sub

        ''' <summary>Every cell of the sheet (as far as it is used).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a As Range = CType(Cell1, Range)
            Dim b As Range = If(Cell2 Is Nothing, a, CType(Cell2, Range))
            Return New Range(Me, Math.Min(a.Row, b.Row), Math.Min(a.Column, b.Column),
                             Math.Max(a.LastRow, b.LastRow), Math.Max(a.LastColumn, b.LastColumn))
        End Function

        Public Sub Delete()
            m_Parent.Items.Remove(Me)
        End Sub
    End Class

    ''' <summary>A rectangle of cells, rows Row to LastRow and columns Column to LastColumn (1-based).</summary>
    Public Class Range
        Private ReadOnly m_Sheet As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property LastRow As Integer
        Public ReadOnly Property LastColumn As Integer
        Private ReadOnly m_WholeColumns As Boolean

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer, Optional wholeColumns As Boolean = False)
            m_Sheet = sheet
            _Row = row : _Column = column : _LastRow = lastRow : _LastColumn = lastColumn
            m_WholeColumns = wholeColumns
        End Sub

        ''' <summary>The cell at row and column counted from this range's top-left cell; setting it sets that cell's value.</summary>
        Default Public Property Item(row As Object, Optional column As Object = Nothing) As Object
            Get
                Dim r As Integer = Me.Row + CInt(row) - 1
                Dim c As Integer = Me.Column + If(column Is Nothing, 1, CInt(column)) - 1
                Return New Range(m_Sheet, r, c, r, c)
            End Get
            Set(value As Object)
                CType(Item(row, column), Range).Value = value
            End Set
        End Property

        ''' <summary>The cells that hold something or carry a format, inside this range.</summary>
        Private Iterator Function UsedCells() As IEnumerable(Of Cell)
            For r As Integer = Row To Math.Min(LastRow, Row + 999)
                For c As Integer = Column To Math.Min(LastColumn, Column + 255)
                    Yield m_Sheet.GetCell(r, c)
                Next
            Next
        End Function

        ''' <summary>
        ''' A single value fills every cell; a one-dimensional array fills a row left to right; a two-dimensional
        ''' array (0- or 1-based) fills the rows and columns that it covers. Reading gives the top-left cell's value.
        ''' </summary>
        Public Property Value As Object
            Get
                Return m_Sheet.GetCell(Row, Column).Value
            End Get
            Set(v As Object)
                Dim arr As Array = TryCast(v, Array)
                For r As Integer = Row To LastRow
                    For c As Integer = Column To LastColumn
                        Dim x As Object = v
                        If arr IsNot Nothing AndAlso arr.Rank = 1 Then
                            x = If(c - Column < arr.Length, arr.GetValue(arr.GetLowerBound(0) + c - Column), Nothing)
                        ElseIf arr IsNot Nothing AndAlso arr.Rank = 2 Then
                            Dim i As Integer = arr.GetLowerBound(0) + r - Row, j As Integer = arr.GetLowerBound(1) + c - Column
                            x = If(i <= arr.GetUpperBound(0) AndAlso j <= arr.GetUpperBound(1), arr.GetValue(i, j), Nothing)
                        End If
                        m_Sheet.GetCell(r, c).Value = x
                    Next
                Next
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return m_Sheet.GetCell(Row, Column).VerticalAlignment
            End Get
            Set(v As Object)
                For Each c In UsedCells()
                    c.VerticalAlignment = v
                Next
            End Set
        End Property

        Public ReadOnly Property Font As New RangeFont(Me)
        Public ReadOnly Property Interior As New RangeInterior(Me)

        Friend Sub ForEachCell(action As Action(Of Cell))
            For Each c In UsedCells()
                action(c)
            Next
        End Sub

        Friend ReadOnly Property FirstCell As Cell
            Get
                Return m_Sheet.GetCell(Row, Column)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(m_Sheet, 1, Column, 1048576, LastColumn, True)
            End Get
        End Property

        Public Property ColumnWidth As Double
            Get
                Return m_Sheet.ColumnWidthOf(Column)
            End Get
            Set(v As Double)
                For c As Integer = Column To LastColumn
                    m_Sheet.SetColumnWidth(c, v)
                Next
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return m_Sheet.GetCell(Row, Column).WrapText
            End Get
            Set(v As Boolean)
                For Each c In UsedCells()
                    c.WrapText = v
                Next
            End Set
        End Property

        ''' <summary>Widens each column to its longest text, as a character count (at least the standard width).</summary>
        Public Function AutoFit() As Object
            For c As Integer = Column To LastColumn
                Dim w As Double = 8.43
                For r As Integer = Row To Math.Min(LastRow, Row + 999)
                    Dim v As Object = m_Sheet.GetCell(r, c).Value
                    If v IsNot Nothing Then w = Math.Max(w, CStr(v).Length + 1)
                Next
                m_Sheet.SetColumnWidth(c, w)
            Next
            Return True
        End Function
    End Class

    Public Class RangeFont
        Private ReadOnly m_Range As Range

        Friend Sub New(range As Range)
            m_Range = range
        End Sub

        Public Property Bold As Boolean
            Get
                Return m_Range.FirstCell.Bold
            End Get
            Set(v As Boolean)
                m_Range.ForEachCell(Sub(c) c.Bold = v)
            End Set
        End Property
    End Class

    Public Class RangeInterior
        Private ReadOnly m_Range As Range

        Friend Sub New(range As Range)
            m_Range = range
        End Sub

        Public Property Color As Object
            Get
                Return m_Range.FirstCell.Color
            End Get
            Set(v As Object)
                m_Range.ForEachCell(Sub(c) c.Color = v)
            End Set
        End Property
    End Class

End Namespace
