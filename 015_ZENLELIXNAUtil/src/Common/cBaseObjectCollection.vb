Option Compare Text
Namespace Common
''' <summary>
''' Ordered list of cBaseObject items built on CollectionBase. Items whose Alive flag is False stay
''' in the list, but AliveCount, the stream and XML writers and GetNameList leave them out, and
''' Purge removes them. Option Compare Text makes every string = in this file case-insensitive,
''' which affects the Find methods and the Guid comparisons.
''' </summary>
Public Class cBaseObjectCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Format version that WriteSelf writes. ReadSelf rejects any stream whose stored version is
    ''' higher and only parses version 1.
    ''' </summary>
    Private Const s_ClassVersion As Integer = 1

    Private myName As String
    Private myType As String
    Private myCaption As String
    Private myDesc As String
    Private myAlive As Boolean
    Private myXMLTag As String
    Private myClassName As String
    ''' <summary>
    ''' Defaults to 10 and is carried through the stream by WriteSelf and ReadSelf.
    ''' </summary>
    Protected m_IncrementCapacity As Integer
    ''' <summary>
    ''' Each Add that accepts an item increments it, and removals never decrease it, so it counts
    ''' additions rather than current size.
    ''' </summary>
    Protected mySerialCount As Integer

    Public Sub New()
        myClassName = "BaseCollection"
        myAlive = True
        myXMLTag = "BaseCollection"
        m_IncrementCapacity = 10

    End Sub
    Public Property IDName() As String
        Get
            IDName = myName
        End Get
        Set(ByVal Value As String)
            myName = Value
        End Set
    End Property
    Public Property SerialCount() As Integer
        Get
            SerialCount = mySerialCount
        End Get
        Set(ByVal Value As Integer)
            mySerialCount = Value
        End Set
    End Property

    Public Property ObjectType() As String
        Get
            ObjectType = myType
        End Get
        Set(ByVal Value As String)
            myType = Value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Caption = myCaption
        End Get
        Set(ByVal Value As String)
            myCaption = Value
        End Set
    End Property
    Public Property Alive() As Boolean
        Get
            Alive = myAlive
        End Get
        Set(ByVal Value As Boolean)
            myAlive = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = myDesc
        End Get
        Set(ByVal Value As String)
            myDesc = Value
        End Set
    End Property
    Public Property ClassName() As String
        Get
            ClassName = myClassName
        End Get
        Set(ByVal Value As String)
            myClassName = Value
        End Set
    End Property
    Public Property XMLTag() As String
        Get
            XMLTag = myXMLTag
        End Get
        Set(ByVal Value As String)
            myXMLTag = Value
        End Set
    End Property
    Public Overloads Function Count() As Integer
        Count = MyBase.Count
    End Function
    ''' <summary>
    ''' Scans every item on each call, so the cost grows with Count. A collection of A (alive), B
    ''' (dead) and C (alive) gives 2.
    ''' </summary>
    Public ReadOnly Property AliveCount() As Integer
        Get
            Dim i As Integer, aCount As Integer

            aCount = 0
            For i = 0 To Count() - 1
                If Me.Item(i).Alive = True Then
                    aCount += 1
                End If
            Next
            AliveCount = aCount
        End Get
    End Property

    ''' <summary>
    ''' Reads the layout that WriteSelf produces: version, item count, capacity step, then one item
    ''' entry per count. Existing items are kept, and the items read are appended after them.
    ''' </summary>
    Public Overridable Sub ReadSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamRead)
        If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullException)
        With stream

            .ReadStart()

            Dim sVersion As Integer
            .Read("s_ClassVersion", sVersion)

            ' A stream written by a newer class version fails here, before any item is read.
            If sVersion > s_ClassVersion Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.WrongVersionException)

            If sVersion = 1 Then


                Dim itemCount As Integer
                .Read("m_Data.Count", itemCount)
                .Read("m_IncrementCapacity", m_IncrementCapacity)


                ' Reserves room for the incoming items. CollectionBase throws if this value is
                ' below the current Count.
                Me.Capacity = itemCount

                Dim tempItem As cBaseObject = Nothing

                For i As Integer = 0 To itemCount - 1
                    ' An entry whose stored type name is empty comes back as Nothing, and Add then
                    ' drops it, so the result can hold fewer items than itemCount.
                    ReadObject("item", stream, tempItem)
                    Me.Add(tempItem)
                Next

            Else
                Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.WrongVersionException)
            End If

            .ReadEnd()

        End With
    End Sub

    ''' <summary>
    ''' Only alive items are written, and the count written is AliveCount, so the loop bound in
    ''' ReadSelf equals the number of item entries that follow.
    ''' </summary>
    Public Overridable Sub WriteSelf(ByVal stream As ZENLELIX.ZenvoTia.IStreamWrite)
        If stream Is Nothing Then Throw New ZENLELIX.ZenvoTia.cException(ZENLELIX.ZenvoTia.cException.eType.ArgumentNullException)
        With stream

            .WriteStart(Me.GetType.ToString)

            .Write("s_ClassVersion", s_ClassVersion)
            .Write("m_Data.Count", Me.AliveCount)
            .Write("m_IncrementCapacity", m_IncrementCapacity)

            For i As Integer = 0 To Me.Count - 1
                If Me.Item(i).Alive = True Then
                    .Write("item", Me.Item(i))
                End If
            Next

            .WriteEnd()

        End With
    End Sub

    ''' <summary>
    ''' Reads a type name under itemTag, builds that type with its parameterless constructor, and
    ''' lets the new object read its own fields from the same stream. Type.GetType is called with
    ''' throwOnError True, so an unknown name throws. A name that loads but is not a T throws
    ''' InvalidCastException before anything is created.
    ''' </summary>
    Public Overridable Sub ReadObject(Of T As ZENLELIX.ZenvoTia.cModelBase)(ByVal itemTag As String, ByVal inStream As ZENLELIX.ZenvoTia.IStreamRead, ByRef value As T)

        Dim itemType As String = ""

        inStream.Read(itemTag, itemType)
        If itemType = "" Then

            value = Nothing

        Else

            Dim t_Type As Type = Type.GetType(itemType, True)
            If t_Type IsNot Nothing AndAlso Not GetType(T).IsAssignableFrom(t_Type) Then
                Throw New InvalidCastException("Type '" & itemType & "' is not a " & GetType(T).FullName & ".")
            End If
            value = Activator.CreateInstance(t_Type)

            value.Read(inStream)

        End If

    End Sub


    ''' <summary>
    ''' Replaces the whole contents with Count entries keyed item0, item1 and so on inside an Items
    ''' section. Each entry is read into a new plain cBaseObject, so derived item types are not
    ''' rebuilt here.
    ''' </summary>
    Public Overridable Function ReadFrom(ByVal stream As cXMLrw.Reader) As Boolean
        Dim rVal As Boolean
        Dim lCount As Integer = 0
        With stream
            .Read("Count", lCount)
            .ReadStart("Items")
            Clear()
            For I = 0 To lCount - 1
                Dim aBaseObject As New cBaseObject
                .Read(Of cBaseObject)("item" & I, aBaseObject)
                Add(aBaseObject)
            Next I
            .ReadEnd()
        End With
        Return rVal
    End Function
    ''' <summary>
    ''' Keys are numbered with j over alive items only, so they stay consecutive. Items A (alive), B
    ''' (dead) and C (alive) are written as item0 and item1 with Count 2, which matches what
    ''' ReadFrom expects.
    ''' </summary>
    Public Overridable Function WriteTo(ByVal stream As cXMLrw.Writer) As Boolean
        Dim rVal As Boolean
        With stream
            .Write("Count", AliveCount)
            .WriteStart("Items")
            Dim j As Integer = 0
            For I = 0 To Count() - 1
                If Me.Item(I).Alive = True Then
                    .Write(Of cBaseObject)("item" & j, Item(I))
                    j += 1
                End If
            Next I
            .WriteEnd()
        End With
        Return rVal
    End Function

    '***These methods will have to be overridden for other derived Object Types (use.CommonInterface as template)
    Public Overridable Sub WriteToXML(ByRef inFile As cXMLFile, ByVal inTabs As Integer)

    End Sub
    Public Overridable Sub ReadFromXML(ByRef inFile As cXMLFile, ByVal inEndTag As String)

    End Sub
    ''' <summary>
    ''' Builds an empty instance of the runtime type through its parameterless constructor, so
    ''' derived collections need one. It then adds each item's Clone, dead items included. Name,
    ''' caption and the other collection properties are not copied and keep the new instance's
    ''' constructor values.
    ''' </summary>
    Public Overridable Function Clone(Optional ByVal inCloneMembers As Boolean = True) As cBaseObjectCollection

        Dim t As Type = Me.GetType

        If Not t Is Nothing Then

            Dim outCollect As cBaseObjectCollection = CType(Activator.CreateInstance(t), cBaseObjectCollection)

            For i As Integer = 0 To Count() - 1
                outCollect.Add(Me.Item(i).Clone)
            Next

            Clone = outCollect
        Else
            Clone = New cBaseObjectCollection

        End If
    End Function
    ''' <summary>
    ''' Nothing is ignored without error and does not raise SerialCount.
    ''' </summary>
    Public Overridable Overloads Sub Add(ByVal inObj As cBaseObject)
        If inObj Is Nothing Then Exit Sub
        List.Add(inObj)
        SerialCount += 1

    End Sub
    ''' <summary>
    ''' Out-of-range indexes are ignored rather than thrown.
    ''' </summary>
    Public Overridable Overloads Sub Remove(ByVal Index As Integer)
        If Index > Count() - 1 Or Index < 0 Then Exit Sub
        List.RemoveAt(Index)

    End Sub
    ''' <summary>
    ''' An index at or past Count returns Nothing instead of throwing.
    ''' </summary>
    Default Public Overridable ReadOnly Property Item(ByVal Index As Integer) As cBaseObject
        Get
            If List.Count > Index Then
                Item = CType(List.Item(Index), cBaseObject)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Skips the Nothing check and the SerialCount update that Add performs.
    ''' </summary>
    Public Overloads Sub Insert(ByVal inIndex As Integer, ByVal inObj As Object)
        List.Insert(inIndex, inObj)
    End Sub
    Overloads Function IndexOf(ByVal inObj As Object) As Integer
        IndexOf = List.IndexOf(inObj)
    End Function
    ''' <summary>
    ''' Matches on Guid rather than object reference, so a different object with an equal Guid is
    ''' found. inCap must not be Nothing.
    ''' </summary>
    Public Overridable Overloads Function Contains(ByVal inCap As cBaseObject) As Boolean
        Dim i As Integer

        For i = 0 To Count() - 1
            If Me.Item(i).Guid = inCap.Guid Then
                Contains = True
                Exit Function
            End If
        Next i
        Contains = False
    End Function
    ''' <summary>
    ''' Removes only the first item with a matching Guid and reports whether one was found.
    ''' SerialCount is left unchanged.
    ''' </summary>
    Public Overridable Overloads Function RemoveItem(ByVal inItem As cBaseObject) As Boolean
        Dim i As Integer

        For i = 0 To Count() - 1
            If Me.Item(i).Guid = inItem.Guid Then
                List.RemoveAt(i)
                RemoveItem = True
                Exit Function
            End If
        Next i
        RemoveItem = False
    End Function

    '***Pre-loaded generic collection options.
    Public Overridable Overloads Function FindByCaption(ByVal inCap As String) As cBaseObject
        Dim i As Integer

        ' Returns the first item whose Caption equals inCap, ignoring case, so "Beam" matches
        ' "BEAM". Returns Nothing when no item matches.
        For i = 0 To Count() - 1
            If Me.Item(i).Caption = inCap Then
                Return CType(List.Item(i), cBaseObject)
            End If
        Next
        FindByCaption = Nothing
    End Function

    Public Overridable Overloads Function FindByIDName(ByVal inID As String) As cBaseObject
        Dim i As Integer

        ' Returns the first item whose IDName matches, ignoring case, or Nothing when none does.
        For i = 0 To Count() - 1
            If Me.Item(i).IDName = inID Then
                Return CType(List.Item(i), cBaseObject)
            End If
        Next
        FindByIDName = Nothing
    End Function

    Public Overridable Overloads Function FindByGUID(ByVal inID As String) As cBaseObject
        Dim i As Integer

        For i = 0 To Count() - 1
            ' inID is compared with = under Option Compare Text, so differences in letter case are
            ' ignored.
            If Me.Item(i).Guid = inID Then
                Return CType(List.Item(i), cBaseObject)
            End If
        Next
        FindByGUID = Nothing
    End Function

    ''' <summary>
    ''' Replaces an item in place for indexes 0 to Count-1 only; other indexes are ignored. Unlike
    ''' Add, it accepts Nothing.
    ''' </summary>
    Public Overridable Overloads Sub SetItem(ByVal Index As Integer, ByVal inObj As cBaseObject)
        If Index >= 0 And Index < Count() Then
            List.Item(Index) = inObj
        End If
    End Sub

    ''' <summary>
    ''' Valid for indexes 0 to Count-1, and Index = Count-1 appends the item. On an empty collection
    ''' no index is valid, so nothing is inserted.
    ''' </summary>
    Public Overridable Overloads Sub InsertItemAfter(ByVal Index As Integer, ByVal inObj As cBaseObject)
        If Index >= 0 And Index < Count() Then
            List.Insert(Index + 1, inObj)
        End If

    End Sub

    ''' <summary>
    ''' Index 0 inserts at the front even when the collection is empty. Indexes 1 to Count-1 insert
    ''' before that item, while Index = Count and negative indexes are ignored.
    ''' </summary>
    Public Overridable Overloads Sub InsertItemBefore(ByVal Index As Integer, ByVal inObj As cBaseObject)
        If Index > 0 And Index < Count() Then
            List.Insert(Index, inObj)
        ElseIf Index = 0 Then
            List.Insert(Index, inObj)
        End If
    End Sub

    ''' <summary>
    ''' Like Remove, out-of-range indexes do nothing.
    ''' </summary>
    Public Overridable Overloads Sub RemoveItemAt(ByVal Index As Integer)
        If Index >= 0 And Index < Count() Then
            List.RemoveAt(Index)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the item with the previous one, so [A, B, C] with Index 2 becomes [A, C, B]. Index 0
    ''' is already first and is left alone.
    ''' </summary>
    Public Overridable Overloads Sub MoveItemUp(ByVal Index As Integer)

        If Index >= 1 And Index < Count() Then
            Dim tObj As cBaseObject = CType(List.Item(Index), cBaseObject)
            List.RemoveAt(Index)
            List.Insert(Index - 1, tObj)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the item with the next one. The last index and anything out of range are left alone.
    ''' </summary>
    Public Overridable Overloads Sub MoveItemDown(ByVal Index As Integer)
        If Index >= 0 And Index < Count() - 1 Then
            Dim tObj As cBaseObject = CType(List.Item(Index), cBaseObject)
            List.RemoveAt(Index)
            List.Insert(Index + 1, tObj)
        End If
    End Sub

    ''' <summary>
    ''' Returns Count+1 slots, with captions in slots 1 to Count and slot 0 left Nothing, so three
    ''' items give a four-element array.
    ''' </summary>
    Public Overridable ReadOnly Property Captions() As String()
        Get
            Dim i As Integer, iCount As Integer = Count(), tStrings() As String
            ReDim tStrings(iCount)
            For i = 0 To iCount - 1
                tStrings(i + 1) = Me.Item(i).Caption
            Next i
            Captions = tStrings
        End Get
    End Property
    ''' <summary>
    ''' The array has AliveCount+1 slots. Names of alive items fill slots 0 to AliveCount-1 in list
    ''' order, and the last slot stays Nothing. It uses each item's Name, not IDName.
    ''' </summary>
    Public Overridable Function GetNameList() As String()

        Dim i As Integer, iCount As Integer = AliveCount(), tStrings() As String, ic As Integer
        ReDim tStrings(iCount)
        ic = -1
        For i = 0 To Count() - 1
            If Item(i).Alive Then
                ic += 1
                tStrings(ic) = Me.Item(i).Name
            End If
        Next i
        GetNameList = tStrings

    End Function

    ''' <summary>
    ''' Empties the list without touching SerialCount.
    ''' </summary>
    Public Overridable Overloads Sub Clear()
        List.Clear()
    End Sub

    ''' <summary>
    ''' Walks from the end, so removing an item never shifts an index still to be visited.
    ''' </summary>
    Public Sub Purge()
        Dim i As Integer
        For i = Count() - 1 To 0 Step -1
            If Item(i).Alive = False Then Remove(i)
        Next
    End Sub

End Class
End Namespace
