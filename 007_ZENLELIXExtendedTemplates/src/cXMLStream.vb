' Reads and writes simple line-oriented XML text files, one element per line, through a
' StreamWriter or a StreamReader chosen by the open mode. Every node, value and attribute helper
' writes through WriteLine. Reading goes through ReadNextLine, which parses the trimmed line with
' GetTagAndValueFromXMLLine into the protected tag, tag text and value fields. The TagText and Val
' properties then expose those fields until the next read. I/O failures are swallowed and reported
' as False, as an empty string, or as True from EOF rather than thrown.
Imports System.IO
Imports ZENLELIX.NAUtil.Gr3D
Public Class cXMLStream

    Private myWriter As StreamWriter
    Private myReader As StreamReader
    Protected myCurrLine As String
    Protected myTag As String
    Protected myTagText As String
    Protected myVal As String

    Private myTab As String
    Private myQuotes As String = Chr(34)
    Public Property Tab() As String
        Get
            Tab = myTab
        End Get
        Set(Value As String)
            myTab = Value
        End Set
    End Property
    ''' <summary>
    ''' Output mode writes the XML declaration line at once. If opening fails, the exception is
    ''' swallowed and any writer already created is closed. The object can still be used, but later
    ''' reads and writes fail quietly.
    ''' </summary>
    Sub New(ByVal inFileName As String, ByVal inMode As OpenMode)
        myTab = vbTab
        Try
            Select Case inMode
                Case OpenMode.Input
                    myReader = New StreamReader(inFileName)
                Case OpenMode.Output
                    myWriter = New StreamWriter(inFileName)
                    WriteHeaderLine("")
            End Select
        Catch ex As Exception
            If Not myWriter Is Nothing Then myWriter.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Also returns True when no reader exists, e.g. for a stream opened for output or a file that
    ''' failed to open.
    ''' </summary>
    Public Overridable Function EOF() As Boolean
        Try
            EOF = myReader.EndOfStream
        Catch ex As Exception
            EOF = True
        End Try
    End Function

    ''' <summary>
    ''' Closes whichever streams exist and returns False only if closing throws.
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
    Public Function WriteHeaderLine(ByVal inTag As String) As Boolean
        Dim tText As String = "<?xml version=" & myQuotes & "1.0" & myQuotes & "?>"
        WriteLine(tText)
        WriteHeaderLine = True
    End Function
    Public Sub WriteNodeStart(ByVal inTag As String, ByVal inTab As String)
        WriteLine(inTab & "<" & inTag & ">")
    End Sub
    ''' <summary>
    ''' An empty value writes nothing, so the element is absent from the file. The characters &amp;,
    ''' =, &lt; and &gt; become '-', e.g. 'a&lt;b' is written as 'a-b', which keeps the line
    ''' parseable but alters the stored text.
    ''' </summary>
    Public Function WriteValueLine(ByVal inTag As String, ByVal inVal As String, ByVal inTab As String) As Boolean
        If inVal <> "" Then
            inVal = inVal.Replace("&", "-")
            inVal = inVal.Replace("=", "-")
            inVal = inVal.Replace("<", "-")
            inVal = inVal.Replace(">", "-")
            WriteLine(inTab & "<" & inTag & ">" & inVal & "</" & inTag & ">")
        End If
        WriteValueLine = True
    End Function

    ''' <summary>
    ''' Double.ToString uses the current culture, so the decimal separator follows the machine's
    ''' regional settings, as CDbl does when the value is read back.
    ''' </summary>
    Public Function WriteValueLine(ByVal inTag As String, ByVal inVal As Double, ByVal inTab As String) As Boolean
        Dim tVal As String
        tVal = inVal.ToString
        WriteLine(inTab & "<" & inTag & ">" & tVal & "</" & inTag & ">")
        WriteValueLine = True
    End Function
    Public Function WriteValueLine(ByVal inTag As String, ByVal inVal As Double, ByVal inTab As String, ByVal inDataType As String) As Boolean
        Dim tVal As String
        tVal = inVal.ToString
        WriteLine(inTab & "<" & inTag & ">" & tVal & "</" & inTag & ">")
        WriteValueLine = True
    End Function

    Public Function WriteValueLine(ByVal inTag As String, ByVal inVal As Boolean, ByVal inTab As String) As Boolean
        Dim tVal As String
        tVal = inVal.ToString
        WriteLine(inTab & "<" & inTag & ">" & tVal & "</" & inTag & ">")
        WriteValueLine = True
    End Function
    Public Function WriteValueLine(ByVal inTag As String, ByVal inVal As Color, ByVal inTab As String) As Boolean
        Dim tVal As String
        tVal = xApp.ColorARGBToStr(inVal)
        WriteLine(inTab & "<" & inTag & ">" & tVal & "</" & inTag & ">")
        WriteValueLine = True
    End Function
    ''' <summary>
    ''' inVals alternates attribute names and values, and pairs are taken while i stays below the
    ''' upper bound. For example, ("x","1","y","2") has upper bound 3 and gives x="1" y="2". An odd
    ''' trailing name is dropped.
    ''' </summary>
    Public Function WriteAttributeLine(ByVal inTag As String, ByVal inTabs As String, ByVal ParamArray inVals() As String) As Boolean
        Dim tLen As Integer = inVals.GetUpperBound(0)
        Dim tText As String
        Dim i As Integer

        tText = inTabs
        tText &= "<" & inTag & " "
        For i = 0 To tLen - 1 Step 2
            tText &= inVals(i) & "=" & myQuotes & inVals(i + 1) & myQuotes & " "
        Next i
        tText += "/>"
        WriteLine(tText)
        WriteAttributeLine = True
    End Function
    ''' <summary>
    ''' Returns False instead of throwing when there is no writer or the write fails.
    ''' </summary>
    Public Overridable Function WriteLine(ByVal inText As String) As Boolean
        Try
            myWriter.WriteLine(inText)
            WriteLine = True
        Catch ex As Exception
            WriteLine = False
        End Try
    End Function
    Public Function WriteNodeEnd(ByVal inTag As String, ByVal inTab As String) As Boolean
        WriteLine(inTab & "</" & inTag & ">")
        WriteNodeEnd = True
    End Function
    ''' <summary>
    ''' Clears tag, value and tag text before reading, so a line that does not parse leaves them
    ''' empty. At end of stream ReadLine gives Nothing, Trim turns it into an empty string, and the
    ''' result is empty, just as it is after any exception.
    ''' </summary>
    Public Overridable Function ReadNextLine() As String
        myTag = ""
        myVal = ""
        myTagText = ""
        Try
            myCurrLine = myReader.ReadLine
            myCurrLine = Trim(myCurrLine)
            GetTagAndValueFromXMLLine(myCurrLine, myTag, myVal, myTagText)
            ReadNextLine = myCurrLine
        Catch ex As Exception
            ReadNextLine = ""
        End Try
    End Function

    Public ReadOnly Property TagText() As String
        Get
            TagText = Trim(myTagText)
        End Get
    End Property
    ''' <summary>
    ''' Matches the TagText of a closing line. '&lt;/Name&gt;' parses to tag text '/Name', which
    ''' equals TagTextEnd after '&lt;Name&gt;' has been read.
    ''' </summary>
    Public ReadOnly Property TagTextEnd() As String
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
    ''' Empty values give False here, and 0, 0 and Black in the properties below. Otherwise Visual
    ''' Basic conversion rules apply, and text that cannot be converted throws InvalidCastException.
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
                ValRGBColor = Color.Black
            End If
        End Get
    End Property
    ''' <summary>
    ''' Parses the current value into doubles stored from index 1, leaving index 0 at 0. If the text
    ''' contains '=', it is treated as attributes and each quoted value is read, e.g. x="1" y="2"
    ''' splits into three pieces and yields {0, 1, 2}. Otherwise the text is split on inSep, e.g.
    ''' '1,2,3' yields {0, 1, 2, 3}.
    ''' </summary>
    Public Function AttributesDouble(Optional ByVal inSep As String = ",") As Double()

        Dim tVals() As String
        Dim tName() As String
        Dim tAttr() As Double
        Dim i As Integer, tCount As Integer, x As Integer, tX As Integer, tY As Integer

        Dim tStr As String = Me.ValString
        Dim tSep As Char() = inSep.ToCharArray
        tStr.Trim()
        If tStr <> "" Then
            x = InStr(tStr, "=")
            If x > 0 Then
                tStr = tStr & " "
                tVals = tStr.Split("=")
                tCount = tVals.GetUpperBound(0)
                ReDim tAttr(tCount)
                For i = 1 To tCount
                    ' Takes the text between the first two double quotes of each piece. The
                    ' attribute names are ignored, so values come back in file order.
                    tX = InStr(tVals(i), myQuotes)
                    tY = InStr(tX + 1, tVals(i), myQuotes)
                    Dim tS As String = Mid(tVals(i), tX + 1, tY - tX - 1)
                    tAttr(i) = CDbl(tS)
                Next
            Else
                tVals = tStr.Split(tSep)
                tCount = tVals.GetUpperBound(0)
                ReDim tAttr(tCount + 1)
                For i = 0 To tCount
                    tAttr(i + 1) = CDbl(tVals(i))
                Next
            End If

        Else
            ' For an empty value tCount is still 0 here, so the result is a single-element array
            ' holding 0.
            ReDim tAttr(tCount)
        End If
        AttributesDouble = tAttr
    End Function
    ''' <summary>
    ''' Splits one line into tag, value and tag text. '&lt;Name&gt;Foo&lt;/Name&gt;' gives tag
    ''' '&lt;Name&gt;', tag text 'Name' and value 'Foo'. The self-closing line '&lt;Pt X="1"
    ''' Y="2"/&gt;' gives tag '&lt;Pt&gt;', tag text 'Pt ' with a trailing space, and value 'X="1"
    ''' Y="2"' for AttributesDouble to read. A line with no '&lt;' returns False with an empty tag
    ''' and value.
    ''' </summary>
    Public Shared Function GetTagAndValueFromXMLLine(ByVal inLin As String, ByRef outTag As String, ByRef outVal As String, Optional ByRef outTagText As String = "") As Boolean
        Dim tX1 As Integer, tX2 As Integer, tX3 As Integer, tX4 As Integer
        Dim tQuote As Char = Chr(34)
        tX4 = -1

        tX1 = InStr(1, inLin, "<")
        If tX1 > 0 Then
            tX2 = InStr(tX1 + 1, inLin, ">")
            tX4 = InStr(tX2 + 1, inLin, "</")
            tX3 = InStr(tX1 + 1, inLin, "/>")
            ' An opening tag that has =" attributes but no '/>' is handled like a self-closing
            ' one, with its value ending at the first '>'.
            If tX3 < 1 And tX2 > tX1 Then
                If InStr(tX1 + 1, inLin, "=" & tQuote) > tX1 Then
                    tX3 = tX2
                End If
            End If

            If tX3 > 0 Then
                Dim tX5 As Integer
                tX5 = InStr(tX1 + 1, inLin, " ")
                ' When no space follows the tag name, the outputs keep whatever the caller passed
                ' in.
                If tX5 > 0 Then
                    outTag = Mid(inLin, tX1, tX5 - tX1) & ">"
                    outTagText = Mid(inLin, tX1 + 1, tX5 - tX1)


                    outVal = Mid(inLin, tX5 + 1, tX3 - tX5 - 1)
                End If
            Else
                If tX2 > 0 And tX2 > tX1 Then
                    outTag = Mid(inLin, tX1, tX2 - tX1 + 1)
                    outTagText = Mid(inLin, tX1 + 1, tX2 - tX1 - 1)
                End If
                ' Without a closing '</' on the same line the value is empty, as for a bare
                ' opening or closing tag.
                If tX4 > 0 Then
                    Dim tX5 As Integer
                    tX5 = InStr(tX4 + 1, inLin, ">")
                    outVal = Mid(inLin, tX2 + 1, tX4 - tX2 - 1)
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
