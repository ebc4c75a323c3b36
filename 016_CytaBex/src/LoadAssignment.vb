' Holds one load assignment: its stage, operation type, target object, load type and name, scale
' factor, variable flag, sign, cost and perturbation factor. Write prints every field except
' OperationType as one line separated by " , ". Serialize and Deserialize store all eleven fields
' by name after a version number, and the three doubles carry a display unit type.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Imports ZENLELIX.Serializer
Imports ZENLELIX.Units
Imports BelvoTec

Namespace CytaBex
<Serializable, ComVisible(False)>
Friend Class LoadAssignment
    Implements iSerializableObj

    Private Const _ClassVersion As Integer = 1
    Public ReadOnly Property ClassTypeTag As Integer Implements iSerializableObj.ClassTypeTag
        Get
            ' LoadAssignmentCollection returns 100, so the two types keep distinct tags in the
            ' same stream.
            Return 101
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' The full constructor fills these auto-properties through their backing fields. The
    ''' parameterless constructor leaves numbers at 0 and strings as Nothing until Deserialize sets
    ''' them.
    ''' </summary>
    Property Stage As Integer
    Property OperationType As Integer
    Property ObjectType As String
    Property ObjectName As String
    Property LoadType As String
    Property LoadName As String
    Property ScaleFactor As Double
    ''' <summary>
    ''' LoadAssignmentCollection treats an assignment as an optimization variable only when this
    ''' text equals "Variable" exactly.
    ''' </summary>
    Property Variable As String
    Property Sign As String
    Property Cost As Double
    Property PerturbationFactor As Double

#End Region

#Region " Constructor "

    Public Sub New(ByVal stage As Integer, ByVal operationType As Integer,
                   ByVal objectType As String, ByVal objectName As String,
                   ByVal loadType As String, ByVal loadName As String,
                   ByVal scaleFactor As Double,
                   ByVal variable As String, ByVal sign As String,
                   ByVal cost As Double, ByVal perturbationFactor As Double)
        _Stage = stage
        _OperationType = operationType
        _ObjectType = objectType
        _ObjectName = objectName
        _LoadType = loadType
        _LoadName = loadName
        _ScaleFactor = scaleFactor
        _Variable = variable
        _Sign = sign
        _Cost = cost
        _PerturbationFactor = perturbationFactor
    End Sub

    Public Sub New()
    End Sub

#End Region

#Region " Methods "

    Public Function CheckIfStillValid(ByRef plugin As cPlugin, ByVal loadCaseType As String,
                                      ByVal loadCaseName As String) As Boolean
        ' Future improvement.  Not currently implemented.
        Return True
    End Function

    ''' <summary>
    ''' Doubles are formatted by the writer's culture, so a decimal comma can appear next to the " ,
    ''' " separators.
    ''' </summary>
    Public Sub Write(ByVal writer As StreamWriter)
        writer.Write(_Stage)
        writer.Write(" , ")
        writer.Write(_ObjectType)
        writer.Write(" , ")
        writer.Write(_ObjectName)
        writer.Write(" , ")
        writer.Write(_LoadType)
        writer.Write(" , ")
        writer.Write(_LoadName)
        writer.Write(" , ")
        writer.Write(_ScaleFactor)
        writer.Write(" , ")
        writer.Write(_Variable)
        writer.Write(" , ")
        writer.Write(_Sign)
        writer.Write(" , ")
        writer.Write(_Cost)
        writer.Write(" , ")
        writer.Write(_PerturbationFactor)
        writer.WriteLine()
    End Sub

#End Region

#Region " Seralization "

    Public Sub Serialize(ByVal stream As cWriteStream) Implements iSerializableObj.Serialize
        If stream Is Nothing Then Throw New ArgumentNullException()
        With stream
            .Write("_ClassVersion", _ClassVersion)
            .Write("Stage", Stage)
            .Write("OperationType", OperationType)
            .Write("ObjectType", ObjectType)
            .Write("ObjectName", ObjectName)
            .Write("LoadType", LoadType)
            .Write("LoadName", LoadName)
            .Write("ScaleFactor", ScaleFactor, CType(148, eDisplayUnitType))
            .Write("Variable", Variable)
            .Write("Sign", Sign)
            .Write("Cost", Cost, CType(148, eDisplayUnitType))
            .Write("PerturbationFactor", PerturbationFactor, CType(148, eDisplayUnitType))
        End With
    End Sub

    Public Sub Deserialize(ByVal stream As cReadStream) Implements iSerializableObj.Deserialize
        If stream Is Nothing Then Throw New ArgumentNullException()
        With stream
            Dim version As Integer
            .Read("_ClassVersion", version)
            ' Version 1 and any lower value, including 0 or negatives, are read with the same
            ' field list; anything higher throws.
            Select Case version
                Case Is <= 1
                    .Read("Stage", Stage)
                    .Read("OperationType", OperationType)
                    .Read("ObjectType", ObjectType)
                    .Read("ObjectName", ObjectName)
                    .Read("LoadType", LoadType)
                    .Read("LoadName", LoadName)
                    ' The unit type passed here must match the one Serialize uses for the same
                    ' field.
                    .Read("ScaleFactor", ScaleFactor, CType(148, eDisplayUnitType))
                    .Read("Variable", Variable)
                    .Read("Sign", Sign)
                    .Read("Cost", Cost, CType(148, eDisplayUnitType))
                    .Read("PerturbationFactor", PerturbationFactor, CType(148, eDisplayUnitType))
                Case Else
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select
        End With
    End Sub


#End Region

End Class
End Namespace
