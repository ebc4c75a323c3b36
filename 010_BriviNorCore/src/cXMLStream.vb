' Reads and writes a simple line-per-element XML text over a file or a MemoryStream. The
' constructor opens one direction only, and output mode writes the XML declaration at once. The
' Write* methods each compose one whole element on a line, with the caller's indent string in
' front. On input, ReadNextLine reads and trims a line and splits it into tag, tag text and value
' in shared fields; the Val* properties, TagText and AttributesDouble then convert those fields,
' so they reflect only the line read last. Numbers are written with '.' as the decimal point in
' every culture and converted back to the current culture's separator when read.
Imports ZENLELIX.NAUtil.Gr3D
Imports System.Drawing
Imports System.Runtime.CompilerServices

Imports System.IO
Imports BelvoTec

Public Class cXMLStream

    ''' <summary>
    ''' Only one of the two is created, depending on the constructor's mode; the other stays
    ''' Nothing.
    ''' </summary>
    Private myWriter As StreamWriter
    Private myReader As StreamReader
    ''' <summary>
    ''' Fields of the last line parsed by ReadNextLine, read by the Val* properties, TagText and
    ''' AttributesDouble.
    ''' </summary>
    Protected myCurrLine As String
    Protected myTag As String
    Protected myTagText As String
    Protected myVal As String
    Private myTab As String
    Private myQuotes As String
    ''' <summary>
    ''' Set to True only when the constructor's Try block runs to its end.
    ''' </summary>
    Protected myFileIsOpen As Boolean = False

    Sub New(ByVal inFileName As String, inMode As Microsoft.VisualBasic.OpenMode)

        myQuotes = """"
        myTab = vbTab

        Try


            ' Only Input and Output create a stream. An exception while opening is swallowed, and
            ' IsFileOpen then stays False.
            Select Case inMode
                Case OpenMode.Input
                    myReader = New StreamReader(inFileName)
                Case OpenMode.Output
                    myWriter = New StreamWriter(inFileName)
                    ' Output always starts with the XML declaration, so the caller writes the root
                    ' node next.
                    WriteHeaderLine("")


            End Select
            myFileIsOpen = True
        Catch ex As Exception
            If myWriter IsNot Nothing Then myWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the file constructor, but over an existing MemoryStream; output stays buffered in
    ''' the writer until WriterFlush or CloseFile.
    ''' </summary>
    Sub New(ByVal inMemoryStream As MemoryStream, inMode As Microsoft.VisualBasic.OpenMode)
        myQuotes = """"
        myTab = vbTab

        Try

            Select Case inMode
                Case OpenMode.Input
                    myReader = New StreamReader(inMemoryStream)
                Case OpenMode.Output
                    myWriter = New StreamWriter(inMemoryStream)
                    WriteHeaderLine("")
            End Select
            myFileIsOpen = True
        Catch ex As Exception
            If myWriter IsNot Nothing Then myWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pushes buffered text into the underlying stream; needed before reading a MemoryStream that
    ''' is still open for writing.
    ''' </summary>
    Public Overridable Sub WriterFlush()
        If myWriter IsNot Nothing Then
            myWriter.Flush()
        End If


    End Sub

    ''' <summary>
    ''' True at end of input, and also when no reader exists (output mode or a failed open), since
    ''' the resulting exception is caught.
    ''' </summary>
    Public Overridable Function EOF() As Boolean
        Try
            EOF = myReader.EndOfStream

        Catch ex As Exception
            EOF = True
        End Try
    End Function

    ''' <summary>
    ''' Closing the reader or writer also closes the underlying stream, including a MemoryStream.
    ''' Returns False only if a Close throws.
    ''' </summary>
    Public Overridable Function CloseFile() As Boolean
        Try
            If Not myReader Is Nothing Then myReader.Close()
            If Not myWriter Is Nothing Then myWriter.Close()
            CloseFile = True
        Catch ex As Exception
            CloseFile = False
        End Try

    End Function

    Public Property Tab() As String
        Get
            Return myTab
        End Get
        Set(inVal As String)
            myTab = inVal
        End Set
    End Property
    Public ReadOnly Property IsFileOpen() As Boolean
        Get
            Return myFileIsOpen
        End Get
    End Property
    ''' <summary>
    ''' Writes the version declaration whatever inTag holds.
    ''' </summary>
    Public Function WriteHeaderLine(inTag As String) As Boolean
        Dim tStr As String

        tStr = "<?xml version=" & myQuotes & "1.0" & myQuotes & "?>"
        Me.WriteLine(tStr)
        WriteHeaderLine = True

        '<?xml version="1.0" encoding="UTF-8"?> -- Document Header
        '<csimodel version="9.6.1"> -- Model Header

    End Function

    Public Sub WriteNodeStart(inTag As String, inTab As String)
        Me.WriteLine(inTab & "<" & inTag & ">")

    End Sub

    ''' <summary>
    ''' An empty value writes no line at all. Otherwise &amp;, =, &lt; and &gt; are each replaced by
    ''' '-' rather than escaped, so 'a&lt;b' is stored, and read back, as 'a-b'. Returns True even
    ''' if WriteLine fails.
    ''' </summary>
    Public Function WriteValueLine(ByVal inTag As String, inVal As String, inTab As String) As Boolean
        Dim tStr As String
        If inVal <> "" Then
            inVal = inVal.Replace("&", "-")
            inVal = inVal.Replace("=", "-")
            inVal = inVal.Replace("<", "-")
            inVal = inVal.Replace(">", "-")
            tStr = inTab & "<" & inTag & ">" & inVal & "</" & inTag & ">"
            Me.WriteLine(tStr)
        End If
        WriteValueLine = True

    End Function
    Public Function WriteValueLine(ByVal inTag As String, inVal As Double, inTab As String) As Boolean
        Dim tStr As String
        ' ToString uses the current culture, then its decimal separator is swapped for '.', so 3,5
        ' in a comma culture is stored as 3.5; ValDouble reverses this.
        tStr = inVal.ToString
        tStr = tStr.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
        tStr = inTab & "<" & inTag & ">" & tStr & "</" & inTag & ">"
        Me.WriteLine(tStr)

        WriteValueLine = True
    End Function
    ''' <summary>
    ''' Output is identical to the three-argument Double overload; inDataType does not appear in the
    ''' line.
    ''' </summary>
    Public Function WriteValueLine(ByVal inTag As String, inVal As Double, inTab As String, ByVal inDataType As String) As Boolean
        Dim tStr As String
        tStr = inVal.ToString
        tStr = tStr.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
        tStr = inTab & "<" & inTag & ">" & tStr & "</" & inTag & ">"
        Me.WriteLine(tStr)

        WriteValueLine = True
    End Function


    Public Function WriteValueLine(ByVal inTag As String, inVal As Boolean, inTab As String) As Boolean
        Dim tStr As String
        ' Boolean.ToString gives True or False, which ValBoolean reads back through CBool.
        tStr = inVal.ToString
        tStr = inTab & "<" & inTag & ">" & tStr & "</" & inTag & ">"
        Me.WriteLine(tStr)
        WriteValueLine = True
    End Function
    Public Function WriteValueLine(ByVal inTag As String, inVal As Color, inTab As String) As Boolean
        Dim tStr As String
        tStr = xApp.ColorARGBToStr(inVal)
        tStr = inTab & "<" & inTag & ">" & tStr & "</" & inTag & ">"
        Me.WriteLine(tStr)
        WriteValueLine = True
    End Function


    ''' <summary>
    ''' inVals holds name/value pairs: ("id", "5", "n", "a") gives &lt;tag id="5" n="a" /&gt;. An
    ''' odd count drops the last name, and no values at all gives &lt;tag /&gt;. Values are written
    ''' as given, with no escaping.
    ''' </summary>
    Public Function WriteAttributeLine(ByVal inTag As String, inTabs As String, ParamArray inVals As String()) As Boolean
        Dim i As Integer
        Dim tStr As String

        tStr = inTabs
        tStr = tStr & "<" & inTag & " "

        For i = 0 To inVals.GetUpperBound(0) - 1 Step 2
            tStr = tStr & inVals(i) & "=" & myQuotes & inVals(i + 1) & myQuotes & " "
        Next i

        tStr = tStr & "/>"
        Me.WriteLine(tStr)


        WriteAttributeLine = True
    End Function

    ''' <summary>
    ''' Any write error, including having no writer in input mode, returns False instead of
    ''' throwing; the other write methods ignore this result.
    ''' </summary>
    Public Overridable Function WriteLine(ByVal inText As String) As Boolean
        Try
            myWriter.WriteLine(inText)
        Catch ex As Exception
            WriteLine = False
            Exit Function
        End Try
        WriteLine = True
    End Function

    Public Function WriteNodeEnd(ByVal inTag As String, inTab As String) As Boolean
        Dim tStr As String
        tStr = inTab & "</" & inTag & ">"
        Me.WriteLine(tStr)
        WriteNodeEnd = True

    End Function

    ''' <summary>
    ''' Clears the parsed fields first so that a failed read leaves no stale tag. Past the end,
    ''' ReadLine gives Nothing and Trim turns that into an empty line, which parses to empty fields.
    ''' Any exception, such as having no reader, returns an empty string.
    ''' </summary>
    Public Overridable Function ReadNextLine() As String
        myTag = ""
        myVal = ""
        myTagText = ""

        Try
            myCurrLine = myReader.ReadLine()
            myCurrLine = Trim(myCurrLine)


            GetTagAndValueFromXMLLine(myCurrLine, myTag, myVal, myTagText)

            ReadNextLine = myCurrLine
        Catch ex As Exception
            Return ""

        End Try
    End Function

    Public ReadOnly Property TagText As String
        Get
            TagText = Trim(myTagText)
        End Get
    End Property

    ''' <summary>
    ''' Lets a reader find the close of the current node: after &lt;pt&gt;, TagTextEnd is /pt, which
    ''' equals TagText of a later &lt;/pt&gt; line, so callers keep it before reading on.
    ''' </summary>
    Public ReadOnly Property TagTextEnd As String
        Get
            TagTextEnd = "/" & Trim(myTagText)
        End Get
    End Property
    Public ReadOnly Property ValString() As String
        Get
            ValString = myVal

        End Get
    End Property

    ''' <summary>
    ''' An empty value reads as False; other text goes to CBool, which throws on anything it cannot
    ''' convert.
    ''' </summary>
    Public ReadOnly Property ValBoolean() As Boolean
        Get
            If myVal <> "" Then
                ValBoolean = CBool(myVal)
            Else
                ValBoolean = False
            End If
        End Get
    End Property


    Public ReadOnly Property ValInteger() As Integer
        Get
            If myVal <> "" Then
                ValInteger = CInt(myVal)
            Else
                ValInteger = 0
            End If

        End Get
    End Property

    Public ReadOnly Property ValDouble() As Double
        Get
            If myVal <> "" Then
                ' Writes the converted text back into myVal, so ValString afterwards shows the
                ' current culture's separator.
                myVal = myVal.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                ValDouble = CDbl(myVal)
            Else
                ValDouble = 0
            End If
        End Get
    End Property

    Public ReadOnly Property ValRGBColor() As Color
        Get
            If myVal <> "" Then
                ValRGBColor = xApp.StringRGBToColor(myVal)
            Else
                ' An empty value gives black.
                ValRGBColor = Color.Black
            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns a 1-based array with index 0 left at 0. Attribute text such as x="1.5" y="2" gives
    ''' {0, 1.5, 2}, taking what lies between the first two quotes after each '='. Other text is
    ''' split on every character of inSep, so "1.5,2,3" gives {0, 1.5, 2, 3}. An empty value gives a
    ''' single 0.
    ''' </summary>
    Public Function AttributesDouble(Optional ByVal inSep As String = ",") As Double()
        Dim tVals() As String
        Dim tValsDbl() As Double
        Dim tAttr As String

        Dim UB As Integer
        Dim K As Integer
        Dim T1 As Integer
        Dim J1 As Integer
        Dim tStr As String
        tAttr = ValString

        tAttr.Trim()
        Dim tSep() As Char = inSep.ToCharArray
        If tAttr <> "" Then
            T1 = InStr(tAttr, "=")
            If T1 > 0 Then
                tAttr = tAttr & " "
                Dim tEqual() = "=".ToCharArray
                tVals = tAttr.Split(tEqual)
                UB = tVals.GetUpperBound(0)
                ReDim tValsDbl(UB)
                For K = 1 To UB
                    T1 = InStr(tVals(K), myQuotes)
                    J1 = InStr(T1 + 1, tVals(K), myQuotes)
                    tStr = Mid(tVals(K), T1 + 1, J1 - T1 - 1)
                    tStr = tStr.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    tValsDbl(K) = CDbl(tStr)
                Next K
            Else

                tVals = tAttr.Split(tSep)
                UB = tVals.GetUpperBound(0)
                ReDim tValsDbl(UB + 1)
                For K = 0 To UB
                    tValsDbl(K + 1) = CDbl(tVals(K).Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
                Next K

            End If
        Else
            ReDim tValsDbl(UB)
        End If

        AttributesDouble = tValsDbl
    End Function

    ''' <summary>
    ''' Parses one element per line into tag, tag text and value. It returns False only when the
    ''' line has no '&lt;', and that case leaves outTagText as it was.
    ''' </summary>
    Public Shared Function GetTagAndValueFromXMLLine(ByVal inLin As String, ByRef outTag As String, ByRef outVal As String, Optional ByRef outTagText As String = "") As Boolean
        Dim First As Integer
        Dim Closing As Integer
        Dim Fin As Integer
        Dim K As Integer
        Dim J As Integer
        Dim tChar As Char = """"c


        Fin = -1
        'The end
        '<key>value</key>
        'This assumes one entry to a line
        '<key attrib="hi" />

        First = InStr(1, inLin, "<")

        If First > 0 Then
            Closing = InStr(First + 1, inLin, ">")

            Fin = InStr(Closing + 1, inLin, "</")
            'Check for end of one line tag
            K = InStr(First + 1, inLin, "/>")
            ' An element counts as attribute style if it has '/>', or failing that '="' after its
            ' '<'; K then marks where its attribute text ends.
            If K < 1 And Closing > First Then
                'check for attributes in opening tag
                If InStr(First + 1, inLin, "=" & CStr(tChar)) > First Then
                    K = Closing
                End If
            End If

            ' Attribute form: <pt x="1" /> gives tag <pt>, tag text 'pt ' (TagText trims the
            ' trailing space) and value 'x="1" ', the text between the first space and K. A line
            ' with no space sets nothing.
            If K > 0 Then
                'schema attributes not yet added
                J = InStr(First + 1, inLin, " ")
                If J > 0 Then
                    outTag = Mid(inLin, First, J - First) & ">"
                    outTagText = Mid(inLin, First + 1, J - First)
                    outVal = Mid(inLin, J + 1, K - J - 1)
                End If
            Else
                ' Plain form: <w>3.5</w> gives tag <w>, tag text w and value 3.5. An opening-only
                ' line <w> gives an empty value, and a closing line </w> gives tag text /w.
                If Closing > 0 And Closing > First Then
                    'to get key
                    outTag = Mid(inLin, First, Closing - First + 1)
                    outTagText = Mid(inLin, First + 1, Closing - First - 1)
                End If
                If Fin > 0 Then
                    'to get value
                    K = InStr(Fin + 1, inLin, ">")
                    outVal = Mid(inLin, Closing + 1, Fin - Closing - 1)
                Else
                    outVal = ""
                End If
            End If
            GetTagAndValueFromXMLLine = True
        Else
            outVal = ""
            outTag = ""
            GetTagAndValueFromXMLLine = False
        End If

    End Function


End Class
