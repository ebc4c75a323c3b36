' Keeps an ordered array of constraint definitions and splits it into goals (sense "=") and limits
' (any other sense). It also turns the array into parallel arrays (targets, senses, benefits,
' tolerances, labels, retrieved values, errors) in which index i always refers to the i-th stored
' definition. RetrieveConstraintValues selects one load case for output and then asks each
' definition for its value. CalculateConstraintErrors pairs those values with the targets by
' index. Serialize and Deserialize persist the array as a version number, a count and then the
' items in order.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Imports ZENLELIX.Serializer
Imports ZENLELIX.Units
Imports BelvoTec

Namespace CytaBex
<Serializable, ComVisible(False)>
Friend Class ConstraintDefinitionCollection
    Implements iSerializableObj

    ''' <summary>
    ''' Deserialize rejects any stored version greater than this value and accepts this value or any
    ''' lower one.
    ''' </summary>
    Private Const _ClassVersion As Integer = 1
    ''' <summary>
    ''' The tag is distinct from the 100 and 101 that the load assignment types return, so stored
    ''' objects of these types can be told apart.
    ''' </summary>
    Public ReadOnly Property ClassTypeTag As Integer Implements iSerializableObj.ClassTypeTag
        Get
            Return 0
        End Get
    End Property

#Region " Properties "

    ''' <summary>
    ''' The backing field _Data is shared by Item, Add and Clear. GetGoals and GetLimits replace the
    ''' whole array through this setter when they build a new collection.
    ''' </summary>
    Property Data As ConstraintDefinitionBase()
    ''' <summary>
    ''' The index is zero-based and goes straight to the array, so an index outside 0 to Length-1
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As ConstraintDefinitionBase
        Get
            Return _Data(index)
        End Get
        Set(ByVal value As ConstraintDefinitionBase)
            _Data(index) = value
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New()
        ' ReDim to -1 makes a zero-length array, so every Length-based loop runs zero times and
        ' Add can grow the array from empty.
        ReDim _Data(-1)
    End Sub

#End Region

#Region " Methods "

    Public Sub Clear()
        ReDim _Data(-1)
    End Sub

    Public Sub Add(ByVal constraintDef As ConstraintDefinitionBase)
        ' The new upper bound is the old Length, so a 3-element array becomes 4 elements with the
        ' first 3 kept. The new item goes into the last slot. Each Add copies the whole array.
        ReDim Preserve _Data(Data.Length)
        _Data(Data.Length - 1) = constraintDef
    End Sub

    ''' <summary>
    ''' Only an exact "=" sense counts as a goal, and the original order is kept. The result holds
    ''' the same items, not new ones.
    ''' </summary>
    Public Function GetGoals() As ConstraintDefinitionCollection
        Dim constraintDefs As ArrayList = New ArrayList()
        For constraintIndex As Integer = 0 To _Data.Length - 1
            If _Data(constraintIndex).Sense = "=" Then
                constraintDefs.Add(_Data(constraintIndex))
            End If
        Next constraintIndex
        Return New ConstraintDefinitionCollection() With {
            .Data = DirectCast(constraintDefs.ToArray(GetType(ConstraintDefinitionBase)), ConstraintDefinitionBase())
        }
    End Function

    ''' <summary>
    ''' This is the complement of GetGoals, so "&lt;=", "&gt;=", an empty sense and any other text
    ''' all land here.
    ''' </summary>
    Public Function GetLimits() As ConstraintDefinitionCollection
        Dim constraintDefs As ArrayList = New ArrayList()
        For constraintIndex As Integer = 0 To _Data.Length - 1
            If Not _Data(constraintIndex).Sense = "=" Then
                constraintDefs.Add(_Data(constraintIndex))
            End If
        Next constraintIndex
        Return New ConstraintDefinitionCollection() With {
            .Data = DirectCast(constraintDefs.ToArray(GetType(ConstraintDefinitionBase)), ConstraintDefinitionBase())
        }
    End Function

    Public Function GetTargetValues() As Double()
        Dim targetValues As Double() = New Double(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            targetValues(constraintIndex) = _Data(constraintIndex).TargetValue
        Next constraintIndex
        Return targetValues
    End Function

    Public Function GetSenses() As String()
        Dim senses As String() = New String(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            senses(constraintIndex) = _Data(constraintIndex).Sense
        Next constraintIndex
        Return senses
    End Function

    Public Function GetBenefits() As Double()
        Dim benefits As Double() = New Double(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            benefits(constraintIndex) = _Data(constraintIndex).Benefit
        Next constraintIndex
        Return benefits
    End Function

    Public Function GetAbsoluteTolerances() As Double()
        Dim absTolerance As Double() = New Double(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            absTolerance(constraintIndex) = _Data(constraintIndex).AbsoluteTolerance
        Next constraintIndex
        Return absTolerance
    End Function

    ''' <summary>
    ''' Each label joins Type, Name, Location and Component with single spaces, in storage order.
    ''' </summary>
    Public Function GetLabels(Optional ByVal width As Integer = 16) As String()
        Dim labels As String() = New String(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            labels(constraintIndex) = _Data(constraintIndex).Type & " " _
                & _Data(constraintIndex).Name & " " _
                & _Data(constraintIndex).Location & " " _
                & _Data(constraintIndex).Component
        Next constraintIndex
        Return labels
    End Function

    ''' <summary>
    ''' The output selection is set before the loop, so the per-definition reads that follow run
    ''' against this one load case. The returned array is indexed like the stored definitions.
    ''' </summary>
    Public Function RetrieveConstraintValues(ByRef plugin As cPlugin, ByVal loadCaseName As String) As Double()
        ' First, set the load case
        plugin.sapModel.Results.Setup.DeselectAllCasesAndCombosForOutput()
        plugin.sapModel.Results.Setup.SetOptionNLStatic(3)
        plugin.sapModel.Results.Setup.SetCaseSelectedForOutput(loadCaseName, True)

        ' Second, retrieve the actual values
        Dim constraintValues As Double() = New Double(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            constraintValues(constraintIndex) = _Data(constraintIndex).RetrieveConstraintValue(plugin)
        Next constraintIndex
        Return constraintValues
    End Function

    ''' <summary>
    ''' The error is target minus value, so a positive error means the response is below its target;
    ''' for example, target 10 and value 7.5 give 2.5. constraintValues must hold at least Length
    ''' entries in the same order, for example from RetrieveConstraintValues on this collection.
    ''' </summary>
    Public Function CalculateConstraintErrors(ByVal constraintValues As Double()) As Double()
        Dim constraintErrors As Double() = New Double(_Data.Length - 1) {}
        For constraintIndex As Integer = 0 To _Data.Length - 1
            constraintErrors(constraintIndex) = _Data(constraintIndex).TargetValue - constraintValues(constraintIndex)
        Next constraintIndex
        Return constraintErrors
    End Function

    ''' <summary>
    ''' Writes a blank line and the "name:" header, then each definition writes itself in storage
    ''' order.
    ''' </summary>
    Public Sub Write(ByVal writer As StreamWriter, Optional ByVal name As String = "Goals and Limits")
        writer.WriteLine()
        writer.WriteLine(name & ":")
        For Each constraintDef As ConstraintDefinitionBase In _Data
            constraintDef.Write(writer)
        Next constraintDef
    End Sub

#End Region

#Region " Seralization "

    Public Overridable Sub Serialize(ByVal stream As cWriteStream) Implements iSerializableObj.Serialize
        If stream Is Nothing Then Throw New ArgumentNullException()
        With stream
            .Write("_ClassVersion", _ClassVersion)
            ' Count on an array equals its Length, so this many "Item" entries follow.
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
            ' The array is emptied before items are read, so the Add calls rebuild it in stored
            ' order without keeping old entries.
            Clear()
            For i As Integer = 0 To itemCount - 1
                Dim item As ConstraintDefinitionBase = Nothing
                .ReadObj("Item", ObjectFactory.GetSerializedObjType, item)
                Add(item)
            Next
        End With
    End Sub

#End Region

End Class
End Namespace
