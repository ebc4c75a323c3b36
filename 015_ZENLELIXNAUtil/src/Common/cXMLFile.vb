Imports System.IO

Namespace Common

    ''' <summary>
    ''' A line-oriented XML file: one element a line, either &lt;Tag&gt;value&lt;/Tag&gt;, an opening or
    ''' closing tag, or an attribute line &lt;Tag A="1" B="2" /&gt;. ReadNextLine splits the current
    ''' line into its tag and value; cXMLArray keeps the same lines in memory.
    ''' </summary>
    Public Class cXMLFile
        ''' <summary>
        ''' Only one of the two streams is opened, chosen by the OpenMode given to the constructor;
        ''' each member checks for Nothing before use.
        ''' </summary>
        Private myWriter As StreamWriter
        Private myReader As StreamReader
        Protected myCurrLine As String
        Protected myTag As String
        Protected myTagText As String
        Protected myVal As String
        Protected myEstLineCount As Long
        ''' <summary>
        ''' Counts the lines ReadNextLine has consumed, including blank ones.
        ''' </summary>
        Protected myCurrLineCount As Long
        Protected myLineProgCounter As Long
        Protected myLineCountStep As Long
        ''' <summary>
        ''' Set by the constructor when it succeeds and cleared by CloseFile; IsFileOpen reports it.
        ''' </summary>
        Protected myFileIsOpen As Boolean = False
        Private Const myQuotes As String = """"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Input opens a reader and Output opens a writer. Open failures are caught here, not
        ''' thrown, so callers must check IsFileOpen.
        ''' </summary>
        Public Sub New(ByVal inFileName As String, ByVal inMode As OpenMode)
            Try
                Select Case inMode
                    Case OpenMode.Input
                        myReader = New StreamReader(inFileName)
                    Case OpenMode.Output
                        myWriter = New StreamWriter(inFileName)
                        ' The XML declaration is always the first line written to an output file.
                        WriteLine("<?xml version=" & myQuotes & "1.0" & myQuotes & "?>")
                End Select
                myFileIsOpen = True
            Catch ex As Exception
                ' If opening succeeded but the declaration write failed, closing the writer
                ' releases the file handle.
                If myWriter IsNot Nothing Then myWriter.Close()
                myFileIsOpen = False
            End Try
        End Sub

        Public ReadOnly Property IsFileOpen() As Boolean
            Get
                Return myFileIsOpen
            End Get
        End Property

        Public Overridable Function EOF() As Boolean
            ' With no reader (output mode or a failed open), the method reports end of file, so a
            ' read loop ends at once.
            If myReader Is Nothing Then Return True
            Return myReader.EndOfStream
        End Function

        Public Function CloseFile() As Boolean
            ' Closes whichever streams exist; returns False only if a Close throws.
            Try
                If myReader IsNot Nothing Then myReader.Close()
                If myWriter IsNot Nothing Then myWriter.Close()
                myFileIsOpen = False
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Overridable Function WriteLine(ByVal inText As String) As Boolean
            ' Writing to an input-mode or unopened file does nothing and returns False.
            If myWriter Is Nothing Then Return False
            myWriter.WriteLine(inText)
            Return True
        End Function

        ''' <summary>
        ''' inVals alternates name, value, name, value; for example ("Pile", 1, "X", "1.5", "Y",
        ''' "2") gives a tab then &lt;Pile X="1.5" Y="2" /&gt;.
        ''' </summary>
        Public Function WriteAttributeLine(ByVal inTag As String, ByVal inTabs As Integer, ByVal ParamArray inVals As String()) As Boolean
            Dim tStr As String = New String(ControlChars.Tab, Math.Max(inTabs, 0)) & "<" & inTag & " "
            ' Steps through names only; an unpaired trailing name is dropped, and an empty inVals
            ' gives "<Tag />".
            For i As Integer = 0 To inVals.GetUpperBound(0) - 1 Step 2
                tStr &= inVals(i) & "=" & myQuotes & inVals(i + 1) & myQuotes & " "
            Next
            Return WriteLine(tStr & "/>")
        End Function

        Public Sub WriteNodeStart(ByVal inTag As String, ByVal inTabs As Integer)
            WriteLine(New String(ControlChars.Tab, Math.Max(inTabs, 0)) & "<" & inTag & ">")
        End Sub

        Public Sub WriteNodeEnd(ByVal inTag As String, ByVal inTabs As Integer)
            WriteLine(New String(ControlChars.Tab, Math.Max(inTabs, 0)) & "</" & inTag & ">")
        End Sub

        Public Sub WriteValueLine(ByVal inTag As String, ByVal inVal As String, ByVal inTabs As Integer)
            WriteLine(New String(ControlChars.Tab, Math.Max(inTabs, 0)) & "<" & inTag & ">" & inVal & "</" & inTag & ">")
        End Sub

        ''' <summary>The value of inName in a list of "Name=value" strings, or inDefault.</summary>
        Public Shared Function FindStrAttrFromPairList(ByVal inPairs() As String, ByVal inName As String, ByVal inDefault As String) As String
            ' The first matching entry wins; the name is trimmed and compared case-insensitively,
            ' but the value is returned untrimmed.
            If inPairs Is Nothing Then Return inDefault
            For Each p As String In inPairs
                ' Skips the unused index 0 of AttributesPairString's result, so that array can be
                ' passed in directly.
                If p Is Nothing Then Continue For
                Dim eq As Integer = p.IndexOf("="c)
                ' eq > 0 skips entries with no "=" or with an empty name, so {"X=3", "y= 4"} with
                ' "Y" gives " 4".
                If eq > 0 AndAlso String.Equals(Trim(p.Substring(0, eq)), inName, StringComparison.OrdinalIgnoreCase) Then Return p.Substring(eq + 1)
            Next
            Return inDefault
        End Function

        Public Shared Function FindDblAttrFromPairList(ByVal inPairs() As String, ByVal inName As String, ByVal inDefault As Double) As Double
            Dim v As String = FindStrAttrFromPairList(inPairs, inName, Nothing)
            Dim d As Double
            ' NumberStyles.Float allows surrounding white space, a sign and an exponent; a missing
            ' or unparsable value gives inDefault.
            If v IsNot Nothing AndAlso Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return inDefault
        End Function

        Public Overridable Function ReadNextLine() As String
            ' Tag and value are cleared first, so at end of file, or on a line that does not
            ' parse, the Val properties read as empty.
            myTag = ""
            myVal = ""
            myTagText = ""
            If myReader Is Nothing OrElse myReader.EndOfStream Then Return ""
            myCurrLine = Trim(myReader.ReadLine())
            myCurrLineCount += 1
            GetTagAndValueFromXMLLine(myCurrLine, myTag, myVal, myTagText)
            Return myCurrLine
        End Function

        Public ReadOnly Property TagText As String
            Get
                Return Trim(myTagText)
            End Get
        End Property

        ''' <summary>
        ''' A closing line such as &lt;/Pile&gt; parses to tag text "/Pile", so comparing TagText
        ''' against this finds the end of a node.
        ''' </summary>
        Public ReadOnly Property TagTextEnd As String
            Get
                Return "/" & Trim(myTagText)
            End Get
        End Property

        Public ReadOnly Property ValString() As String
            Get
                Return myVal
            End Get
        End Property

        Public ReadOnly Property ValBool() As Boolean
            Get
                If myVal = "" Then Return False
                ' Empty reads as False; other text goes through CBool, which throws on anything
                ' that is not boolean or numeric.
                Return CBool(myVal)
            End Get
        End Property

        Public ReadOnly Property ValInteger() As Integer
            Get
                If myVal = "" Then Return 0
                ' Unlike ValDouble, CInt follows the current culture.
                Return CInt(myVal)
            End Get
        End Property

        Public ReadOnly Property ValDouble() As Double
            Get
                If myVal = "" Then Return 0
                ' Parsed with the invariant culture, so "1.5" reads the same on any machine.
                Return Double.Parse(myVal, Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>The attribute values of the current line (Name="v" pairs) or of a plain list
        ''' "v1,v2", from index 1.</summary>
        Public Function AttributesString(Optional ByVal inSep As String = ",") As String()
            Dim pairs()() As String = AttributePairs(inSep)
            ' Results count from index 1, and index 0 stays Nothing; for example X="1" Y="2" gives
            ' {Nothing, "1", "2"}.
            Dim outVals(pairs.Length) As String
            For k As Integer = 0 To pairs.Length - 1
                outVals(k + 1) = pairs(k)(1)
            Next
            Return outVals
        End Function

        Public Function AttributesDouble(Optional ByVal inSep As String = ",") As Double()
            Dim sVals() As String = AttributesString(inSep)
            ' Index 0 stays 0, matching the 1-based layout of AttributesString.
            Dim outVals(sVals.GetUpperBound(0)) As Double
            For k As Integer = 1 To sVals.GetUpperBound(0)
                outVals(k) = Double.Parse(sVals(k), Globalization.CultureInfo.InvariantCulture)
            Next
            Return outVals
        End Function

        ''' <summary>The current line's attributes as "Name=value" strings, from index 1.</summary>
        Public Function AttributesPairString(Optional ByVal inSep As String = ",") As String()
            Dim pairs()() As String = AttributePairs(inSep)
            Dim outVals(pairs.Length) As String
            For k As Integer = 0 To pairs.Length - 1
                outVals(k + 1) = pairs(k)(0) & "=" & pairs(k)(1)
            Next
            Return outVals
        End Function

        Private Function AttributePairs(ByVal inSep As String) As String()()
            ' With an "=", the text is read as Name="value" pairs. Otherwise it is split on any
            ' character of inSep into unnamed values, so "1, 2,3" gives "1", "2", "3".
            Dim tAttr As String = Trim(myVal)
            Dim outList As New List(Of String())
            If tAttr = "" Then Return outList.ToArray
            If InStr(tAttr, "=") > 0 Then
                Dim pos As Integer = 0
                Do
                    Dim eq As Integer = tAttr.IndexOf("=", pos)
                    If eq < 0 Then Exit Do
                    ' The value runs between the first two quotes after the "="; a missing quote
                    ' ends the scan and keeps the pairs found so far.
                    Dim q1 As Integer = tAttr.IndexOf(myQuotes, eq)
                    Dim q2 As Integer = tAttr.IndexOf(myQuotes, q1 + 1)
                    If q1 < 0 OrElse q2 < 0 Then Exit Do
                    outList.Add({Trim(tAttr.Substring(pos, eq - pos)), tAttr.Substring(q1 + 1, q2 - q1 - 1)})
                    ' For A="1" B="x y", the first pair ends at the closing quote (index 4). The
                    ' next name is then " B", trimmed to "B", with value "x y".
                    pos = q2 + 1
                Loop
            Else
                For Each v As String In tAttr.Split(inSep.ToCharArray)
                    outList.Add({"", Trim(v)})
                Next
            End If
            Return outList.ToArray
        End Function

        ''' <summary>
        ''' Splits one line: &lt;Tag&gt;value&lt;/Tag&gt; gives Tag and value; &lt;Tag A="1" /&gt; gives Tag and
        ''' the attribute text; a line without "&lt;" gives False.
        ''' </summary>
        Public Shared Function GetTagAndValueFromXMLLine(ByVal inLin As String, ByRef outTag As String, ByRef outVal As String, Optional ByRef outTagText As String = "") As Boolean
            ' InStr and Mid count from 1. With no "<", outTagText is left untouched.
            Dim first As Integer = InStr(1, inLin, "<")
            If first = 0 Then
                outTag = "" : outVal = ""
                Return False
            End If
            Dim closing As Integer = InStr(first + 1, inLin, ">")
            Dim attrEnd As Integer = InStr(first + 1, inLin, "/>")
            ' A line with no "/>" but with =" after its "<", such as <Pile X="1">, is also read as
            ' an attribute line ending at its ">".
            If attrEnd < 1 AndAlso closing > first AndAlso InStr(first + 1, inLin, "=" & myQuotes) > first Then attrEnd = closing
            If attrEnd > 0 Then
                Dim sp As Integer = InStr(first + 1, inLin, " ")
                If sp > 0 AndAlso sp < attrEnd Then
                    ' For <Pile X="1" Y="2" />, this gives tag "<Pile>", tag text "Pile" and value
                    ' X="1" Y="2" with a trailing space, which AttributePairs trims.
                    outTag = Mid(inLin, first, sp - first) & ">"
                    outTagText = Mid(inLin, first + 1, sp - first - 1)
                    outVal = Mid(inLin, sp + 1, attrEnd - sp - 1)
                Else
                    ' A bare <Empty/> gives tag text "Empty" and an empty value.
                    outTagText = Mid(inLin, first + 1, attrEnd - first - 1)
                    outTag = "<" & outTagText & ">"
                    outVal = ""
                End If
            ElseIf closing > first Then
                outTag = Mid(inLin, first, closing - first + 1)
                outTagText = Mid(inLin, first + 1, closing - first - 1)
                ' For <Depth>2.5</Depth>, the value is the text between the first ">" and the
                ' "</", here "2.5". A line with "<" but no ">" sets nothing yet still returns
                ' True.
                Dim fin As Integer = InStr(closing + 1, inLin, "</")
                outVal = If(fin > 0, Mid(inLin, closing + 1, fin - closing - 1), "")
            End If
            Return True
        End Function

    End Class

End Namespace
