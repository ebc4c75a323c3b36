' Stores and reads XML text in two ways: as a list of text lines, or as a tree of nested elements.
' cXMLArray keeps lines in a string array and uses the line counters inherited from cXMLFile, so
' the same EOF/ReadNextLine loop works on memory as on a file. cXMLrw.Writer writes nested
' elements, and for objects it records their type name under "fcn". cXMLrw.Reader later uses that
' name to rebuild the same types. Reader works through its loaded XmlDocument by replacing its
' content with each element it enters, so every ReadStart must be paired with a ReadEnd, in the
' same order the Writer wrote them. The structures at the end read grouped error messages with
' cXMLFile's tag scanning.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing
Imports System.IO
Imports System.Collections.Generic
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.Common.SharedGeom

Namespace Common

    ''' <summary>
    ''' Keeps lines in an array whose slot 0 is never used by ReadNextLine, WriteLine or SaveToFile,
    ''' because both counters are increased before the array is indexed, so the first line is always
    ''' at index 1.
    ''' </summary>
    Public Class cXMLArray : Inherits cXMLFile
        Private myArray() As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The readable count is the upper bound, so an 11-slot array (0..10) gives 10 lines at
        ''' 1..10 and slot 0 of the passed array is skipped. The progress step is 1% of that count,
        ''' rounded by CInt: 250 lines gives CInt(2.5) = 2, and fewer than 50 lines gives 0.
        ''' </summary>
        Public Sub New(ByVal inVal() As String)
            myArray = inVal
            If myArray IsNot Nothing Then
                myEstLineCount = myArray.GetUpperBound(0)
                myCurrLineCount = 0
                myLineProgCounter = 0
                myLineCountStep = CInt(myEstLineCount / 100)
            Else
                ' With no array both counters are 0, so EOF is True at once and ReadNextLine
                ' returns "".
                myEstLineCount = 0
                myCurrLineCount = 0
            End If
        End Sub

        ''' <summary>
        ''' Rewinds reading only, and the array keeps its contents, so the next ReadNextLine returns
        ''' index 1 again.
        ''' </summary>
        Public Sub GotoBegining()
            myCurrLineCount = 0
            myLineProgCounter = 0
        End Sub

        ''' <summary>
        ''' Reading stops once the current line reaches the readable count. For a newly written
        ''' array that count comes from CloseArray.
        ''' </summary>
        Public Overrides Function EOF() As Boolean
            If myCurrLineCount < myEstLineCount Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Moves forward one line first, then trims it and splits it into tag, value and tag text
        ''' with the shared cXMLFile parser. The three fields are cleared first, so a field the
        ''' parser does not set cannot keep the previous line's value. Past the end it returns ""
        ''' and leaves the counters as they are.
        ''' </summary>
        Public Overrides Function ReadNextLine() As String
            If myCurrLineCount < myEstLineCount Then
                myLineProgCounter += 1
                myCurrLineCount += 1
                myTag = ""
                myVal = ""
                myTagText = ""
                myCurrLine = myArray(CInt(myCurrLineCount))
                myCurrLine = Trim(myCurrLine)
                cXMLFile.GetTagAndValueFromXMLLine(myCurrLine, myTag, myVal, myTagText)
                Return myCurrLine
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Shrinks the array to the lines written so far and makes that the readable count, so EOF
        ''' and SaveToFile see exactly those lines. After three WriteLine calls on an empty object,
        ''' the 1001-slot array (0..1000) becomes 4 slots (0..3) and the count is 3.
        ''' </summary>
        Public Function CloseArray() As Boolean
            ReDim Preserve myArray(CInt(myCurrLineCount))
            myEstLineCount = myCurrLineCount
        End Function

        Public Function GetArray() As String()
            Return myArray
        End Function

        ''' <summary>
        ''' Performs the same reset as the constructor, except that the progress step is not
        ''' recomputed.
        ''' </summary>
        Public Sub SetArray(ByVal inVal() As String)
            myArray = inVal
            myEstLineCount = inVal.GetUpperBound(0)
            myCurrLineCount = 0
            myLineProgCounter = 0
        End Sub

        ''' <summary>
        ''' Writes at the next position after the current counter, so writing after some reads
        ''' replaces existing lines. When the counter passes the allocated count, the array grows by
        ''' 1000 slots: the 1001st line raises the count from 1000 to 2000 and the array to 2001
        ''' slots.
        ''' </summary>
        Public Overrides Function WriteLine(ByVal inText As String) As Boolean
            myCurrLineCount += 1
            If myCurrLineCount > myEstLineCount Then
                myEstLineCount += 1000
                ReDim Preserve myArray(CInt(myEstLineCount))
            End If
            myArray(CInt(myCurrLineCount)) = inText
        End Function

        ''' <summary>
        ''' Trims first so that only written lines remain, then prints indices 1 through the count,
        ''' one per line, through VB file-number I/O. Slot 0 is not written.
        ''' </summary>
        Public Function SaveToFile(ByVal inFile As String) As Boolean
            CloseArray()
            Dim fileNum As Integer = FreeFile()
            FileOpen(fileNum, inFile, OpenMode.Output)
            For i As Integer = 1 To CInt(myCurrLineCount)
                PrintLine(fileNum, myArray(i))
            Next
            FileClose(fileNum)
        End Function

        ''' <summary>
        ''' Each file line goes through WriteLine, so the lines are added after anything already
        ''' written, and CloseArray then removes the spare growth slots. The counter is left at the
        ''' last line, so EOF is True until GotoBegining is called, and only then does ReadNextLine
        ''' return the lines read.
        ''' </summary>
        Public Function ReadFromFile(ByVal inFile As String) As Boolean
            Dim lineText As String
            Dim fileNum As Integer = FreeFile()
            FileOpen(fileNum, inFile, OpenMode.Input)
            Do While Not FileSystem.EOF(fileNum)
                lineText = LineInput(fileNum)
                WriteLine(lineText)
            Loop
            FileClose(fileNum)
            CloseArray()
        End Function

    End Class

    ''' <summary>
    ''' Holds the nested Reader and Writer classes and the shared helpers they both call.
    ''' </summary>
    Public MustInherit Class cXMLrw
        Protected Sub New()
        End Sub

#Region "cXMLrw Utility Functions"

        ''' <summary>
        ''' Applied to every element name in WriteStart, because '+' is not allowed in an XML name
        ''' while '.' is. For example "a+b" becomes "a..b".
        ''' </summary>
        Public Shared Function ctn(ByVal name As String) As String
            Dim dd() As Char = "+".ToCharArray

            name = name.Replace(New String(dd), "..")
            Return name
        End Function

        ''' <summary>
        ''' Converts defaultValue to type with Convert.ChangeType. For Nullable(Of X) it converts to
        ''' X and wraps the result in that Nullable. When the value already has the target type,
        ''' ChangeType returns it as it is, which is how Reader and Writer use this to pass objects
        ''' through unchanged.
        ''' </summary>
        Public Shared Function ValueAs(ByVal type As Type, ByVal defaultValue As Object) As Object
            Dim instance As Object = Nothing

            If type.IsGenericType AndAlso
               type.GetGenericTypeDefinition() Is GetType(Nullable(Of )) Then

                ' type is nullable...
                Dim underlyingType As Type = Nullable.GetUnderlyingType(type)
                Dim nullableType As Type = type.GetGenericTypeDefinition().MakeGenericType(New Type() {underlyingType})
                Dim start As Object = Convert.ChangeType(defaultValue, underlyingType)

                If start IsNot Nothing Then
                    ' Activator creates the Nullable around the converted value, and boxing a
                    ' Nullable yields the inner X, so the caller receives a boxed X.
                    instance = Activator.CreateInstance(nullableType, New Object() {start})
                End If
            Else
                instance = Convert.ChangeType(defaultValue, type)
            End If

            Return instance
        End Function

#End Region

        ''' <summary>
        ''' mXMLDoc always holds only the element currently entered, as its document element.
        ''' ReadStart saves the enclosing XML and loads a clone of the child; ReadEnd puts the saved
        ''' XML back.
        ''' </summary>
        Public MustInherit Class Reader
            Protected mXMLDoc As New XmlDocument
            ''' <summary>
            ''' Holds one saved XML text for each open level, newest on top.
            ''' </summary>
            Protected mXMLDocInnerXMLStack As New Stack(Of String)
            ''' <summary>
            ''' Holds one child-position cursor for each open level, showing where the next name
            ''' lookup starts.
            ''' </summary>
            Protected mXMLDocChildNodesIndexStack As New Stack(Of Integer)

            Public Sub New()
            End Sub

            ''' <summary>
            ''' Loads the whole file. The first ReadStart then works on its root element.
            ''' </summary>
            Public Sub New(ByVal filePath As String)
                mXMLDoc.Load(filePath)
            End Sub

            Public Overridable Sub Close()

            End Sub

            ''' <summary>
            ''' Tries the child at the saved cursor first, so tags read in the order they were
            ''' written are found with one comparison. Otherwise it scans from child 0 and takes the
            ''' first match. A match moves the cursor to the next child and wraps after the last:
            ''' with 3 children, a match at 2 sets the cursor to 0. A miss returns -1 and leaves the
            ''' cursor as it was. It needs a ReadStart first, because it peeks at the cursor stack.
            ''' </summary>
            Private Function GetIndexOfTag(ByVal tag As String) As Integer
                Dim I As Integer = mXMLDocChildNodesIndexStack.Peek
                Dim index As Integer = I

                If tag.Equals(mXMLDoc.DocumentElement.ChildNodes(I).Name) = False Then
                    index = -1
                    For J As Integer = 0 To mXMLDoc.DocumentElement.ChildNodes.Count - 1
                        If tag.Equals(mXMLDoc.DocumentElement.ChildNodes(J).Name) Then
                            index = J
                            Exit For
                        End If
                    Next
                End If

                If index >= 0 Then
                    mXMLDocChildNodesIndexStack.Pop()
                    mXMLDocChildNodesIndexStack.Push((index + 1) Mod mXMLDoc.DocumentElement.ChildNodes.Count)
                End If

                Return index
            End Function

            ''' <summary>
            ''' The first call only reloads a clone of the root, so the root's name is not checked
            ''' against tag. Later calls look for tag among the current children. If it is absent,
            ''' the document becomes a placeholder element, so the reads that follow find nothing
            ''' and keep their defaults while ReadEnd still restores correctly. Each call pushes a
            ''' new cursor at 0.
            ''' </summary>
            Public Overridable Sub ReadStart(ByVal tag As String)
                mXMLDocInnerXMLStack.Push(mXMLDoc.InnerXml)
                If mXMLDocInnerXMLStack.Count <= 1 Then
                    mXMLDoc.InnerXml = mXMLDoc.DocumentElement.Clone.OuterXml
                Else
                    Dim index As Integer = GetIndexOfTag(tag)
                    If index < 0 Then
                        mXMLDoc.InnerXml = "<none>empty</none>"
                    Else
                        mXMLDoc.InnerXml = mXMLDoc.DocumentElement.ChildNodes(index).Clone.OuterXml
                    End If
                End If
                mXMLDocChildNodesIndexStack.Push(0)
            End Sub

            ''' <summary>
            ''' Puts back the parent's XML and removes this level's cursor. The parent's cursor is
            ''' still on the stack, so reading continues after the child.
            ''' </summary>
            Public Overridable Sub ReadEnd()
                mXMLDoc.InnerXml = mXMLDocInnerXMLStack.Pop
                mXMLDocChildNodesIndexStack.Pop()
            End Sub

            ''' <summary>
            ''' Returns Nothing for a missing tag, and the Read overloads use that to leave the
            ''' caller's value unchanged.
            ''' </summary>
            Private Function ReadValueOf(ByVal tag As String) As String
                Dim index As Integer = GetIndexOfTag(tag)
                If index < 0 Then Return Nothing
                Return mXMLDoc.DocumentElement.ChildNodes(index).InnerText
            End Function

            Public Overloads Sub Read(ByVal tag As String, ByRef value As String)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then value = strValue
            End Sub

            ''' <summary>
            ''' TryParse sets its out value even when it fails, so a tag that is present but cannot
            ''' be parsed sets value to False (or 0 in the numeric overloads) rather than leaving it
            ''' as it was.
            ''' </summary>
            Public Overloads Sub Read(ByVal tag As String, ByRef value As Boolean)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then Boolean.TryParse(strValue, value)
            End Sub

            ''' <summary>
            ''' Colors are stored as the ARGB integer that Writer produces. Text that cannot be
            ''' parsed gives 0, which is transparent black.
            ''' </summary>
            Public Overloads Sub Read(ByVal tag As String, ByRef value As Color)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then
                    Dim temp As Integer = 0
                    Int32.TryParse(strValue, temp)
                    value = Color.FromArgb(temp)
                End If
            End Sub

            Public Overloads Sub Read(ByVal tag As String, ByRef value As Integer)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then Int32.TryParse(strValue, value)
            End Sub

            Public Overloads Sub Read(ByVal tag As String, ByRef value As Long)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then Int64.TryParse(strValue, value)
            End Sub

            ''' <summary>
            ''' Writer's ToString and this TryParse both use the current culture's number format, so
            ''' a file is read back correctly when it is written and read under the same culture.
            ''' </summary>
            Public Overloads Sub Read(ByVal tag As String, ByRef value As Single)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then Single.TryParse(strValue, value)
            End Sub

            Public Overloads Sub Read(ByVal tag As String, ByRef value As Double)
                Dim strValue As String = ReadValueOf(tag)
                If strValue IsNot Nothing Then Double.TryParse(strValue, value)
            End Sub

            ''' <summary>
            ''' Reads the layout Writer produces: element tag, containing tag&amp;"count" and
            ''' tag&amp;"items" with children tag&amp;"item"&amp;i. A missing list gives a count of
            ''' 0, so value is replaced by an empty list rather than left as it was.
            ''' </summary>
            Public Overloads Sub Read(ByVal tag As String, ByRef value As List(Of Boolean))
                Dim values As New List(Of Boolean)
                Dim lCount As Integer = 0
                ReadStart(tag)
                Read(tag & "count", lCount)
                ReadStart(tag & "items")
                For I As Integer = 0 To lCount - 1
                    Dim temp As Boolean = False
                    Read(tag & "item" & I, temp)
                    values.Add(temp)
                Next
                ReadEnd()
                ReadEnd()
                value = values
            End Sub

            Public Overloads Sub Read(ByVal tag As String, ByRef value As List(Of Double))
                Dim values As New List(Of Double)
                Dim lCount As Integer = 0
                ReadStart(tag)
                Read(tag & "count", lCount)
                ReadStart(tag & "items")
                For I As Integer = 0 To lCount - 1
                    Dim temp As Double = 0.0
                    Read(tag & "item" & I, temp)
                    values.Add(temp)
                Next
                ReadEnd()
                ReadEnd()
                value = values
            End Sub

            Public Overloads Sub Read(ByVal tag As String, ByRef value As List(Of String))
                Dim values As New List(Of String)
                Dim lCount As Integer = 0
                ReadStart(tag)
                Read(tag & "count", lCount)
                ReadStart(tag & "items")
                For I As Integer = 0 To lCount - 1
                    Dim temp As String = ""
                    Read(tag & "item" & I, temp)
                    values.Add(temp)
                Next
                ReadEnd()
                ReadEnd()
                value = values
            End Sub

            ''' <summary>
            ''' Dispatches on both T and the runtime type of value, because T may be a base class of
            ''' the object actually held.
            ''' </summary>
            Public Overloads Sub Read(Of T)(ByVal tag As String, ByRef value As T)
                'when value is NOT initialized
                If value Is Nothing Then
                    ' When value is Nothing, the element's "fcn" type name is used to create an
                    ' instance, provided T can hold it. The element is then closed, and the
                    ' matching case below opens it again to fill the instance.
                    If GetIndexOfTag(tag) >= 0 Then
                        ReadStart(tag)
                        Dim temp As Object = Nothing
                        Dim fcn As String = ""
                        Read("fcn", fcn)
                        If String.IsNullOrWhiteSpace(fcn) = False Then
                            Dim type As Type = GetTypeFromString(fcn)
                            If type IsNot Nothing AndAlso GetType(T).IsAssignableFrom(type) Then
                                temp = Activator.CreateInstance(type)
                                value = DirectCast(ValueAs(type, temp), T)
                            End If
                        End If

                        ReadEnd()

                        ' No instance is created when "fcn" is blank, cannot be resolved or does
                        ' not fit T. In that case value stays Nothing and nothing more is read.
                        If value Is Nothing Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If

                'T constraint is NOT allowed for a select case, so...
                Select Case True
                    ' Enums are read as their name text and parsed against the runtime enum type.
                    ' A name that does not parse leaves value unchanged.
                    Case GetType(T).Equals(GetType([Enum])), GetType(T).BaseType.Equals(GetType([Enum])),
                         value.GetType.BaseType.Equals(GetType([Enum])), value.GetType.BaseType.Equals(GetType([Enum]))
                        Dim temp As String = ""
                        Read(tag, temp)
                        If String.IsNullOrWhiteSpace(temp) = False Then
                            Try
                                If temp = "NS" Then temp = "PipeNS"
                                value = CType([Enum].Parse(value.GetType, temp), T)
                            Catch ex As Exception
                            End Try
                        End If

                    ' Uses the caller's object unless "fcn" names a different type that is
                    ' compatible, in which case a new instance of that type replaces it. The
                    ' object then reads its own fields with ReadFrom while positioned inside its
                    ' element, and a non-blank "onm" replaces its Name. This mirrors the fcn, onm,
                    ' WriteTo order used by Writer.
                    Case GetType(T).Equals(GetType(cBaseObject)), GetType(T).IsSubclassOf(GetType(cBaseObject)),
                         value.GetType.Equals(GetType(cBaseObject)), value.GetType.IsSubclassOf(GetType(cBaseObject))
                        Dim type As Type = value.GetType
                        Dim obj As cBaseObject = CType(ValueAs(type, value), cBaseObject)

                        If obj IsNot Nothing Then
                            ReadStart(tag)

                            Dim fcn As String = ""
                            Dim Name As String = ""
                            Read("fcn", fcn)
                            Read("onm", Name)

                            'create a new object instance only if the function is explicitely given in the file.
                            'this allows for initializing of the object to some default Value other than a 0
                            If String.IsNullOrWhiteSpace(fcn) = False Then
                                Dim fileType As Type = GetTypeFromString(fcn)
                                If obj.GetType.IsEquivalentTo(fileType) = False AndAlso fileType IsNot Nothing AndAlso GetType(cBaseObject).IsAssignableFrom(fileType) Then
                                    obj = CType(Activator.CreateInstance(fileType), cBaseObject)
                                    type = fileType
                                End If
                            End If

                            obj.ReadFrom(Me)
                            If String.IsNullOrWhiteSpace(Name) = False Then obj.Name = Name
                            ReadEnd()
                        End If

                        ' Returns the possibly replaced instance, so the caller may receive a
                        ' subclass different from the one it passed in.
                        value = DirectCast(ValueAs(type, obj), T)

                    ' Same steps as the cBaseObject case, but without "onm", because Writer writes
                    ' no name for collections.
                    Case GetType(T).Equals(GetType(cBaseObjectCollection)), GetType(T).IsSubclassOf(GetType(cBaseObjectCollection)),
                         value.GetType.Equals(GetType(cBaseObjectCollection)), value.GetType.IsSubclassOf(GetType(cBaseObjectCollection))
                        Dim type As Type = value.GetType
                        Dim collection As cBaseObjectCollection = CType(ValueAs(type, value), cBaseObjectCollection)

                        If collection IsNot Nothing Then
                            ReadStart(tag)

                            Dim fcn As String = ""
                            Read("fcn", fcn)
                            If String.IsNullOrWhiteSpace(fcn) = False Then
                                Dim fileType As Type = GetTypeFromString(fcn)
                                If collection.GetType.IsEquivalentTo(fileType) = False AndAlso fileType IsNot Nothing AndAlso GetType(cBaseObjectCollection).IsAssignableFrom(fileType) Then
                                    collection = CType(Activator.CreateInstance(fileType), cBaseObjectCollection)
                                    type = fileType
                                End If
                            End If

                            collection.ReadFrom(Me)
                            ReadEnd()
                        End If

                        value = DirectCast(ValueAs(type, collection), T)

                    ' Same steps as the collection case, for cObject and its subclasses.
                    Case GetType(T).Equals(GetType(cObject)), GetType(T).IsSubclassOf(GetType(cObject)),
                         value.GetType.Equals(GetType(cObject)), value.GetType.IsSubclassOf(GetType(cObject))
                        Dim type As Type = value.GetType
                        Dim obj As cObject = CType(ValueAs(type, value), cObject)

                        If obj IsNot Nothing Then
                            ReadStart(tag)

                            Dim fcn As String = ""
                            Read("fcn", fcn)
                            If String.IsNullOrWhiteSpace(fcn) = False Then
                                Dim fileType As Type = GetTypeFromString(fcn)
                                If obj.GetType.IsEquivalentTo(fileType) = False AndAlso fileType IsNot Nothing AndAlso GetType(cObject).IsAssignableFrom(fileType) Then
                                    obj = CType(Activator.CreateInstance(fileType), cObject)
                                    type = fileType
                                End If
                            End If

                            obj.ReadFrom(Me)
                            ReadEnd()
                        End If

                        value = DirectCast(ValueAs(type, obj), T)

                        '"value.GetType" is CORRECT!!!!! DO NOT change to "GetType(T)"
                    Case GetType(T).Equals(GetType(List(Of cObject))), GetType(T).IsSubclassOf(GetType(List(Of cObject))),
                         value.GetType.Equals(GetType(List(Of cObject))), value.GetType.IsSubclassOf(GetType(List(Of cObject)))
                        ' Items are added to the existing list, not to a new one. This case uses
                        ' tag&"Count" and tag&"Items" with capital letters, unlike the lower-case
                        ' tags of the primitive list overloads. Each item starts as a new cObject
                        ' so that its "fcn" can change it to a subclass.
                        Dim collection As List(Of cObject) = CType(ValueAs(value.GetType, value), List(Of cObject))
                        Dim lCount As Integer

                        ReadStart(tag)
                        Read(tag & "Count", lCount)
                        ReadStart(tag & "Items")
                        For j As Integer = 0 To lCount - 1
                            Dim item As New cObject
                            Read(tag & "item" & j, item)
                            If item IsNot Nothing Then
                                collection.Add(item)
                            End If
                        Next
                        ReadEnd()
                        ReadEnd()

                        value = DirectCast(ValueAs(value.GetType, collection), T)
                End Select

            End Sub

            ''' <summary>
            ''' Writer stores FullName without an assembly name, and Type.GetType finds such names
            ''' only in the calling assembly and the core library, returning Nothing otherwise.
            ''' Override this to look in other assemblies.
            ''' </summary>
            Protected Overridable Function GetTypeFromString(ByVal str As String) As Type
                Return Type.GetType(str)
            End Function

        End Class

        Public Class ReadXML : Inherits Reader


            Public Sub New(ByVal filePath As String)
                MyBase.New(filePath)
            End Sub

        End Class

        ''' <summary>
        ''' Loads its file with XmlDocument.Load, just as ReadXML does.
        ''' </summary>
        Public Class ReadBinary : Inherits Reader
            Public Sub New(ByVal filePath As String)
                MyBase.New(filePath)
            End Sub

        End Class

        ''' <summary>
        ''' The base class sends all text through WriteLine, which does nothing here, so a subclass
        ''' must supply the output. The elements stack holds the open tags so that WriteEnd closes
        ''' them in reverse order.
        ''' </summary>
        Public MustInherit Class Writer


            Private elements As New Stack(Of String)

            Protected Overridable Sub WriteLine(ByVal lineString As String)

            End Sub

            Public Overridable Sub Close()
            End Sub

            ''' <summary>
            ''' Produces a single element line, for example ("x", "5") becomes
            ''' "&lt;x&gt;5&lt;/x&gt;".
            ''' </summary>
            Private Function stringFormat(ByVal tag As String, ByVal value As String) As String
                Return String.Format("<{0}>{1}</{2}>", tag, value, tag)
            End Function

            Protected Sub WriteVersion(Optional ByVal version As String = "1.0")
                WriteLine("<?xml version=""" & version & """?>")
            End Sub

            ''' <summary>
            ''' The name is converted by ctn before it is pushed, so WriteEnd closes with the same
            ''' converted name.
            ''' </summary>
            Public Overridable Sub WriteStart(ByVal tag As String)
                tag = ctn(tag)
                elements.Push(tag)
                WriteLine("<" & tag & ">")
            End Sub

            ''' <summary>
            ''' The argument is not read. It receives the name of the closed tag through ByRef.
            ''' Calling this more times than WriteStart makes Stack.Pop throw.
            ''' </summary>
            Public Overridable Sub WriteEnd(Optional ByRef tag As String = "")
                tag = elements.Pop
                WriteLine("</" & tag & ">")
            End Sub

            ''' <summary>
            ''' The tag is written without ctn. "&amp;" is replaced first so that the ampersands
            ''' added by &amp;lt; and &amp;gt; are not escaped again: "a&lt;b&amp;c" becomes
            ''' "a&amp;lt;b&amp;amp;c", and Reader gets the original text back through InnerText.
            ''' </summary>
            Public Overloads Sub Write(ByVal tag As String, ByVal value As String)
                'replace htmlLike characters < and > with &lt; and &gt; respectively. 
                '< and > usually make parsers think the end the value and the begining of a tag
                If value IsNot Nothing Then
                    value = value.Replace("&", "&amp;")
                    value = value.Replace("<", "&lt;")
                    value = value.Replace(">", "&gt;")
                Else 'do not save the word "nothing"
                    value = ""
                End If
                WriteLine(stringFormat(tag, value))
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As Boolean)
                WriteLine(stringFormat(tag, value.ToString))
            End Sub

            ''' <summary>
            ''' Opaque red, for example, is written as -65536.
            ''' </summary>
            Public Overloads Sub Write(ByVal tag As String, ByVal value As Color)
                WriteLine(stringFormat(tag, value.ToArgb.ToString))
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As Integer)
                WriteLine(stringFormat(tag, value.ToString))
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As Long)
                WriteLine(stringFormat(tag, value.ToString))
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As Single)
                WriteLine(stringFormat(tag, value.ToString))
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As Double)
                WriteLine(stringFormat(tag, value.ToString))
            End Sub

            ''' <summary>
            ''' Nothing writes nothing, and Reader then returns an empty list. With tag "f", {True,
            ''' False} is written as
            ''' &lt;f&gt;&lt;fcount&gt;2&lt;/fcount&gt;&lt;fitems&gt;&lt;fitem0&gt;True&lt;/fitem0&gt;&lt;fitem1&gt;False&lt;/fitem1&gt;&lt;/fitems&gt;&lt;/f&gt;,
            ''' with each element on its own line.
            ''' </summary>
            Public Overloads Sub Write(ByVal tag As String, ByVal value As List(Of Boolean))
                If value Is Nothing Then Exit Sub

                WriteStart(tag)
                Write(tag & "count", value.Count)
                WriteStart(tag & "items")
                For i As Integer = 0 To value.Count - 1
                    Write(tag & "item" & i, value.Item(i))
                Next
                WriteEnd()
                WriteEnd()
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As List(Of Double))
                If value Is Nothing Then Exit Sub

                WriteStart(tag)
                Write(tag & "count", value.Count)
                WriteStart(tag & "items")
                For i As Integer = 0 To value.Count - 1
                    Write(tag & "item" & i, value.Item(i))
                Next
                WriteEnd()
                WriteEnd()
            End Sub

            Public Overloads Sub Write(ByVal tag As String, ByVal value As List(Of String))
                If value Is Nothing Then Exit Sub

                WriteStart(tag)
                Write(tag & "count", value.Count)
                WriteStart(tag & "items")
                For i As Integer = 0 To value.Count - 1
                    Write(tag & "item" & i, value.Item(i))
                Next
                WriteEnd()
                WriteEnd()
            End Sub

            ''' <summary>
            ''' A value that matches none of the cases below is skipped without output, as is
            ''' Nothing. Objects and collections are written only when Alive, while cObject
            ''' instances are always written.
            ''' </summary>
            Public Overloads Overridable Sub Write(Of T)(ByVal tag As String, ByVal value As T)
                'a generic overload for cBaseObject and cBaseObjectCollection

                'value can be a cBaseObjectCollection, OR a cXXXX (child of cBaseObjectCollection)
                'value cannot be nothing
                If value IsNot Nothing Then

                    Select Case True
                        Case GetType(T).Equals(GetType([Enum])), GetType(T).BaseType.Equals(GetType([Enum])),
                             value.GetType.BaseType.Equals(GetType([Enum])), value.GetType.BaseType.Equals(GetType([Enum]))
                            Me.Write(tag, value.ToString)

                        Case GetType(T).Equals(GetType(cBaseObject)), GetType(T).IsSubclassOf(GetType(cBaseObject)),
                             value.GetType.Equals(GetType(cBaseObject)), value.GetType.IsSubclassOf(GetType(cBaseObject))
                            Dim obj As cBaseObject = CType(ValueAs(value.GetType, value), cBaseObject)

                            If obj IsNot Nothing AndAlso obj.Alive Then
                                WriteStart(tag)
                                ' The full type name lets Reader's "fcn" handling rebuild the same
                                ' subclass.
                                Write("fcn", obj.GetType().FullName)
                                Write("onm", obj.Name)
                                obj.WriteTo(Me)
                                WriteEnd()
                            End If


                        Case GetType(T).Equals(GetType(cBaseObjectCollection)), GetType(T).IsSubclassOf(GetType(cBaseObjectCollection)),
                             value.GetType.Equals(GetType(cBaseObjectCollection)), value.GetType.IsSubclassOf(GetType(cBaseObjectCollection))
                            Dim obj As cBaseObjectCollection = CType(ValueAs(value.GetType, value), cBaseObjectCollection)

                            If obj IsNot Nothing AndAlso obj.Alive Then
                                WriteStart(tag)
                                Write("fcn", obj.GetType().FullName)
                                obj.WriteTo(Me)
                                WriteEnd()
                            End If

                        Case GetType(T).Equals(GetType(cObject)), GetType(T).IsSubclassOf(GetType(cObject)),
                             value.GetType.Equals(GetType(cObject)), value.GetType.IsSubclassOf(GetType(cObject))
                            Dim obj As cObject = CType(ValueAs(value.GetType, value), cObject)

                            If obj IsNot Nothing Then
                                WriteStart(tag)
                                Write("fcn", obj.GetType().FullName)
                                obj.WriteTo(Me)
                                WriteEnd()
                            End If

                    End Select
                End If


            End Sub

        End Class

        ''' <summary>
        ''' Writes each line followed by a line break. The XML declaration is written as soon as the
        ''' object is created, and Close must be called so the StreamWriter flushes its buffer to
        ''' the file.
        ''' </summary>
        Public Class WriteXML : Inherits Writer
            Private fileWriter As StreamWriter

            Public Sub New(ByVal filepath As String, Optional ByVal append As Boolean = False)
                fileWriter = New StreamWriter(filepath, append)
                MyBase.WriteVersion()
            End Sub

            Public Overrides Sub Close()
                fileWriter.Close()
            End Sub

            Protected Overrides Sub WriteLine(ByVal lineString As String)
                fileWriter.Write(lineString & vbNewLine)
            End Sub

        End Class

        ''' <summary>
        ''' BinaryWriter.Write(String) writes each string with a length prefix and no line break.
        ''' </summary>
        Public Class WriteBinary : Inherits Writer
            Private fileWriter As BinaryWriter

            Public Sub New(ByVal filepath As String, Optional ByVal append As Boolean = False)
                ' FileMode.Create replaces any existing file; FileMode.Append adds to its end.
                fileWriter = New BinaryWriter(File.Open(filepath, If(append, FileMode.Append, FileMode.Create)))
                MyBase.WriteVersion()
            End Sub

            Public Overrides Sub Close()
                fileWriter.Close()
            End Sub

            Protected Overrides Sub WriteLine(ByVal lineString As String)
                fileWriter.Write(lineString)
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Groups the unit settings, converters and display formats used for model and detail items.
    ''' </summary>
    Public Structure sDetPrefUnits : Implements iDetPrefStructure
        Public ModelItemUnits As sDOItemUnits
        Public DetItemUnits As sDOItemUnits
        Public UnitConvertors As sDOUnitConvertors
        Public DimFormats As sDODimDispFormat
        Public Params As sParameterInTextSet

        Public Sub New(ByVal inDef As Double)
        End Sub

        Public Sub ConvertToModelUnits()

        End Sub

        Public Overloads Sub UpdateFromDetPrefSets() Implements iDetPrefStructure.UpdateFromDetPrefSets

        End Sub

    End Structure

    Public Structure sDOItemUnits : Implements iDetPrefStructure


        Public Length As eBasicUnitTypes
        Public XSSize As eBasicUnitTypes
        Public RebarDia As eBasicUnitTypes
        Public BarSpacing As eBasicUnitTypes
        Public AreaSteel As eBasicUnitTypes 'in^2

        Public StressF As eBasicUnitTypes
        Public StressL As eBasicUnitTypes
        Public MomentF As eBasicUnitTypes
        Public MomentL As eBasicUnitTypes

        Public BarLength As eBasicUnitTypes
        Public Area As eBasicUnitTypes
        Public Volume As eBasicUnitTypes
        Public Weight As eBasicUnitTypes
        Public BarDim As eBasicUnitTypes
        Public AstPerL As eBasicUnitTypes

        Public Force As eBasicUnitTypes

        Public BOQLength As eBasicUnitTypes
        Public BOQArea As eBasicUnitTypes
        Public BOQVol As eBasicUnitTypes
        Public BOQWeight As eBasicUnitTypes
        Public BOQWPerL As eBasicUnitTypes
        Public BOQWPerA As eBasicUnitTypes
        Public BOQWPerV As eBasicUnitTypes

        Public Stress As eBasicUnitTypes 'used in Key sizing of Product Table
        Public Moment As eBasicUnitTypes 'used in Key Sizing of Product Table

        Public Params As sParameterInTextSet

        Public Function UpdateFromPrefs() As FunctionResponse
            Dim fr As FunctionResponse
            Return fr
        End Function

        Public Sub ConvertToModelUnits()

        End Sub

        Public Overloads Sub UpdateFromDetPrefSets() Implements iDetPrefStructure.UpdateFromDetPrefSets

        End Sub

    End Structure

    ''' <summary>
    ''' Groups are stored from index 1, so the upper bound of Items, which Count returns, equals the
    ''' number of groups once ReadFromXML has trimmed the array.
    ''' </summary>
    Public Structure sErrMsgGroups
        Public Params As sParameterInTextSet
        Public Items() As sErrorMessages

        Public Function Count() As Integer
            If Items IsNot Nothing Then Return Items.GetUpperBound(0)
            Return 0
        End Function

        ''' <summary>
        ''' The ID has the form group.message: "G1.M2" finds group "G1", then message "M2" inside
        ''' it. Parts after a second dot are ignored. An ID with no dot fails when ids(1) is read,
        ''' the exception is caught and Nothing is returned, as it is when no group or message
        ''' matches.
        ''' </summary>
        Public Function GetMessage(ByVal inID As String) As sErrorMessage
            Dim dd() As Char = ".".ToCharArray
            Dim ids() As String = inID.Split(dd)

            Dim newMes As sErrorMessage
            newMes = Nothing

            Try
                Dim Gid As String = ids(0)
                Dim MID As String = ids(1)

                For i As Integer = 1 To Me.Count
                    If Items(i).IDName = Gid Then
                        For j As Integer = 1 To Items(i).Count
                            If Items(i).Items(j).IDName = MID Then
                                newMes = Items(i).Items(j)
                                Return newMes
                            End If
                        Next
                    End If
                Next
                Return newMes

            Catch ex As Exception
                Return newMes
            End Try
        End Function

        ''' <summary>
        ''' The file is closed on both paths. When it could not be opened, the exception is thrown
        ''' after closing.
        ''' </summary>
        Public Sub OpenFromXML(ByVal inFile As String)
            'read units settings from a file
            Dim xmlFile As New cXMLFile(inFile, OpenMode.Input)
            If xmlFile.IsFileOpen = True Then
                Me.ReadFromXML(xmlFile, "/MessageGroups")
                xmlFile.CloseFile()
            Else
                xmlFile.CloseFile()
                Throw New Exception("Could not open Error Message File")
            End If
        End Sub

        ''' <summary>
        ''' Reserves 600 group slots at the start and grows by 100 when they run out, keeping slot 0
        ''' unused. Each "Messages" tag starts a new group that reads its own lines up to its end
        ''' tag. Reaching inEndTag trims the array to the groups read. If the file ends first, the
        ''' array keeps its spare slots and Count reports the allocated size.
        ''' </summary>
        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String)
            Dim i As Integer = 600 'starting assumption

            ReDim Items(i)

            i = 0
            Do While inFile.EOF = False
                inFile.ReadNextLine()

                Select Case inFile.TagText
                    Case "Messages"
                        i += 1
                        If i > Items.GetUpperBound(0) Then ReDim Preserve Items(i + 100)
                        Items(i) = New sErrorMessages
                        Items(i).ReadFromXML(inFile, inFile.TagTextEnd)

                    Case inEndTag
                        ReDim Preserve Items(i)
                        Exit Sub

                End Select

            Loop
        End Sub

    End Structure

    Public Structure sErrorMessage
        Public IDName As String

        Public Caption As String
        Public Action As ExceptionActions
        Public Level As ExceptionLevels

        Public HelpURL As String

        Public Params As sParameterInTextSet

        ''' <summary>
        ''' Reads lines until inEndTag or the end of the file. Action and Level are parsed by enum
        ''' name, and a name that does not parse leaves the previous value.
        ''' </summary>
        Public Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String)
            Do While inFile.EOF = False
                inFile.ReadNextLine()

                Select Case inFile.TagText
                    Case "IDName" : IDName = inFile.ValString

                    Case "Caption" : Caption = inFile.ValString

                    Case "Action"
                        Try
                            Action = CType(System.Enum.Parse(GetType(ExceptionActions), inFile.ValString), ExceptionActions)
                        Catch ex As Exception
                        End Try

                    Case "Level"
                        Try
                            Level = CType(System.Enum.Parse(GetType(ExceptionLevels), inFile.ValString), ExceptionLevels)
                        Catch ex As Exception
                        End Try

                    Case inEndTag
                        Exit Do

                End Select
            Loop
        End Sub

    End Structure

End Namespace
