Option Compare Text
Option Explicit On
Namespace Common
Public Class cTextArray

    Public NRows As Integer
    Public NCols As Integer
    ''' <summary>
    ''' Used 1-based: rows run from 1 to NRows and columns from 1 to NCols, and row 0 and column 0
    ''' stay empty.
    ''' </summary>
    Public Data(,) As String

    Public Sub New()
        NRows = 0 : NCols = 0 : ReDim Data(0, 0)
    End Sub
    Public Sub New(ByVal inRow As Integer, ByVal inCol As Integer)
        NRows = inRow : NCols = inCol : ReDim Data(inRow, inCol)
    End Sub
    ''' <summary>
    ''' Loads a comma-separated file and skips lines that are empty or hold only commas. Any
    ''' exception, including a missing file, returns False.
    ''' </summary>
    Public Function ReadFromFile(ByVal inFile As String) As Boolean

        Dim dataLine(1000) As String
        Dim lData As Integer = 0
        Dim i As Integer

        Try

            Dim freeFileNumber As Integer = FreeFile()
            FileOpen(freeFileNumber, inFile, OpenMode.Input)
            While Not EOF(freeFileNumber)
                Dim myLine As String = LineInput(freeFileNumber)
                If myLine.Replace(",", "") <> "" Then

                    lData += 1
                    If lData > dataLine.GetUpperBound(0) Then
                        ' Grows the buffer in steps of 1000 lines.
                        ReDim Preserve dataLine(lData + 1000)
                    End If
                    dataLine(lData) = myLine

                End If
            End While
            FileClose(freeFileNumber)

            NRows = lData
            ' The column count comes from the third kept line, so "1,2,3" gives 3. With fewer than
            ' three lines, NCols keeps its previous value.
            If lData > 2 Then
                Dim LineArray As String() = dataLine(3).Split(",".ToCharArray())
                NCols = LineArray.GetUpperBound(0) + 1
            End If
            ReDim Data(NRows, NCols)

            Dim cline As Integer
            For cline = 1 To NRows
                Dim LineArray As String() = dataLine(cline).Split(",".ToCharArray())

                ' Fields beyond NCols are dropped, and short lines leave their trailing cells
                ' Nothing.
                Dim lineColCount As Integer = Math.Min(NCols, LineArray.GetUpperBound(0) + 1)
                For i = 1 To lineColCount
                    ' Empty fields become "0", so "5,,7" fills the row with "5", "0" and "7".
                    If LineArray(i - 1) = "" Then LineArray(i - 1) = "0"
                    Data(cline, i) = LineArray(i - 1)
                Next i
            Next cline
            ReadFromFile = True

        Catch ex As Exception
            ReadFromFile = False

        End Try

    End Function
    ''' <summary>
    ''' Every cell is followed by a comma, so a two-column row is written as "a,b,". The Finally
    ''' block closes the writer even if writing fails.
    ''' </summary>
    Public Sub WriteSheet(ByVal inFile As String)

        Dim outputFile As System.IO.StreamWriter
        outputFile = New System.IO.StreamWriter(inFile)

        Try
        For cline = 1 To NRows
            Dim outline As String = ""
            For I = 1 To NCols
                outline += Data(cline, I) & ","
            Next I
            outputFile.WriteLine(outline)
        Next cline
        Finally
        outputFile.Close()
        End Try

    End Sub
End Class
End Namespace
