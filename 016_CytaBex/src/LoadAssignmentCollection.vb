' Keeps an ordered array of LoadAssignment items. The assignments whose Variable equals "Variable"
' are filtered out to give costs, labels, scale factors and a count. The three arrays keep storage
' order, so index i refers to the same assignment in each and their length equals GetNumVariables.
' Write prints every assignment and WriteVariables prints only the variable ones. Serialization
' stores a version, a count and then the items.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Imports ZENLELIX.Serializer
Imports ZENLELIX.Units
Imports BelvoTec

Namespace CytaBex
<Serializable, ComVisible(False)>
Friend Class LoadAssignmentCollection
    Implements iSerializableObj

    Private Const _ClassVersion As Integer = 1
    Public ReadOnly Property ClassTypeTag As Integer Implements iSerializableObj.ClassTypeTag
        Get
            ' LoadAssignment returns 101, so the collection and its items keep distinct tags.
            Return 100
        End Get
    End Property

#Region " Properties "

    Property Data As LoadAssignment()
    ''' <summary>
    ''' The index is zero-based and goes straight to the array, so an index outside the array throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As LoadAssignment
        Get
            Return _Data(index)
        End Get
        Set(ByVal value As LoadAssignment)
            _Data(index) = value
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New()
        ' This starts from a zero-length array, so the loops and GetLastStage work on an empty
        ' collection.
        ReDim _Data(-1)
    End Sub

#End Region

#Region " Methods "

    Public Sub Clear()
        ReDim _Data(-1)
    End Sub

    Public Sub Add(ByVal loadAssign As LoadAssignment)
        ' The upper bound becomes the old Length, which adds one slot and keeps the existing
        ' items. The whole array is copied on each call.
        ReDim Preserve _Data(Data.Length)
        _Data(Data.Length - 1) = loadAssign
    End Sub

    ''' <summary>
    ''' Only an exact "Variable" match counts. When no assignment is a variable, the result is an
    ''' empty array.
    ''' </summary>
    Public Function GetCostsForVariable() As Double()
        Dim costs As ArrayList = New ArrayList()
        For assignIndex As Integer = 0 To _Data.Length - 1
            If _Data(assignIndex).Variable = "Variable" Then
                costs.Add(_Data(assignIndex).Cost)
            End If
        Next
        Return DirectCast(costs.ToArray(GetType(Double)), Double())
    End Function

    Public Function GetLabelsForVariable() As String()
        Dim labels As ArrayList = New ArrayList()
        For assignIndex As Integer = 0 To _Data.Length - 1
            If _Data(assignIndex).Variable = "Variable" Then
                ' Each label is LoadType and LoadName joined by one space.
                labels.Add(_Data(assignIndex).LoadType & " " & _Data(assignIndex).LoadName)
            End If
        Next
        Return DirectCast(labels.ToArray(GetType(String)), String())
    End Function

    Public Function GetScaleFactors() As Double()
        Dim scaleFactors As ArrayList = New ArrayList()
        For assignIndex As Integer = 0 To _Data.Length - 1
            If _Data(assignIndex).Variable = "Variable" Then
                scaleFactors.Add(_Data(assignIndex).ScaleFactor)
            End If
        Next
        Return DirectCast(scaleFactors.ToArray(GetType(Double)), Double())
    End Function

    ''' <summary>
    ''' The search starts at 0, so an empty collection, or one whose stages are all 0 or below,
    ''' returns 0. Stages 1, 3 and 2 give 3.
    ''' </summary>
    Public Function GetLastStage() As Integer
        Dim lastStage As Integer = 0
        For Each loadAssign As LoadAssignment In _Data
            If loadAssign.Stage > lastStage Then
                lastStage = loadAssign.Stage
            End If
        Next
        Return lastStage
    End Function

    ''' <summary>
    ''' The filter here is the same one the three getters above use, so this count equals their
    ''' array lengths.
    ''' </summary>
    Public Function GetNumVariables() As Integer
        Dim numVariables As Integer = 0
        For assignIndex As Integer = 0 To _Data.Length - 1
            If _Data(assignIndex).Variable = "Variable" Then
                numVariables = numVariables + 1
            End If
        Next
        Return numVariables
    End Function

    Public Sub Write(ByVal writer As StreamWriter, Optional ByVal name As String = "Load Assignments")
        writer.WriteLine()
        writer.WriteLine(name & ":")
        For Each loadAssign As LoadAssignment In _Data
            loadAssign.Write(writer)
        Next
    End Sub

    ''' <summary>
    ''' The filter here is the same "Variable" test the getters use, so the lines printed match the
    ''' entries of their arrays.
    ''' </summary>
    Public Sub WriteVariables(ByVal writer As StreamWriter, Optional ByVal name As String = "Variable Load Assignments")
        writer.WriteLine()
        writer.WriteLine(name & ":")
        For Each loadAssign As LoadAssignment In _Data
            If loadAssign.Variable = "Variable" Then
                loadAssign.Write(writer)
            End If
        Next
    End Sub

#End Region

#Region " Seralization "

    Public Overridable Sub Serialize(ByVal stream As cWriteStream) Implements iSerializableObj.Serialize
        If stream Is Nothing Then Throw New ArgumentNullException()
        With stream
            .Write("_ClassVersion", _ClassVersion)
            ' Count on an array equals its Length.
            .Write("ItemCount", Data.Count)
            For i As Integer = 0 To Data.Count - 1
                .WriteObj("Item", Me.Data(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads what Serialize wrote: version, count, then the items in order, each created through
    ''' the object factory from its stored tag.
    ''' </summary>
    Public Overridable Sub Deserialize(ByVal stream As cReadStream) Implements iSerializableObj.Deserialize
        If stream Is Nothing Then Throw New ArgumentNullException()
        With stream
            Dim version As Integer
            .Read("_ClassVersion", version)
            If version > _ClassVersion Then Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            Dim itemCount As Integer
            .Read("ItemCount", itemCount)
            ' The array is emptied before items are read, so Add rebuilds it in stored order.
            Clear()
            For i As Integer = 0 To itemCount - 1
                Dim item As LoadAssignment = Nothing
                .ReadObj("Item", ObjectFactory.GetSerializedObjType, item)
                Add(item)
            Next
        End With
    End Sub

#End Region

End Class
End Namespace
