Imports ZENLELIX.Units

Namespace Serializer

    ''' <summary>
    ''' An object that writes itself to a cWriteStream and reads itself back from a cReadStream.
    ''' ClassTypeTag is stored before the object so the reader can create the right type.
    ''' </summary>
    Public Interface iSerializableObj
        ReadOnly Property ClassTypeTag As Integer
        Sub Serialize(ByVal stream As cWriteStream)
        Sub Deserialize(ByVal stream As cReadStream)
    End Interface

    Public Enum eSerializerType
        Binary = 0
    End Enum

    ''' <summary>
    ''' Opens the writer or reader of a given format on a file.
    ''' </summary>
    Public Class cSerializerFactory

        ''' <summary>
        ''' Maps a stored class type tag to the type to create; False for an unknown tag.
        ''' </summary>
        Public Delegate Function GetSerializedObjType(ByVal inObjTypeTag As Integer, ByRef outObjType As Type) As Boolean

        ''' <summary>
        ''' Values are given in modelUnits and stored in fileUnits. With append the file is
        ''' extended, otherwise it is replaced.
        ''' </summary>
        Public Shared Function CreateSerializer(ByVal type As eSerializerType, ByVal fileName As String,
                                                ByVal modelUnits As cUnitSet, ByVal fileUnits As cUnitSet,
                                                ByVal append As Boolean) As cWriteStream
            Select Case type
                Case eSerializerType.Binary
                    Dim mode As IO.FileMode = If(append, IO.FileMode.Append, IO.FileMode.Create)
                    Return New Serializers.Binary.cWriteStream_Binary(New IO.FileStream(fileName, mode, IO.FileAccess.Write), modelUnits, fileUnits)
                Case Else
                    Throw New ArgumentOutOfRangeException("type")
            End Select
        End Function

        Public Shared Function CreateDeserializer(ByVal type As eSerializerType, ByVal fileName As String) As cReadStream
            Select Case type
                Case eSerializerType.Binary
                    Return New Serializers.Binary.cReadStream_Binary(New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read))
                Case Else
                    Throw New ArgumentOutOfRangeException("type")
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Writes named values in order. A reader must ask for the same names in the same order.
    ''' </summary>
    Public MustInherit Class cWriteStream
        Protected ReadOnly ModelUnits As cUnitSet
        Protected ReadOnly FileUnits As cUnitSet

        Protected Sub New(ByVal modelUnits As cUnitSet, ByVal fileUnits As cUnitSet)
            Me.ModelUnits = modelUnits
            Me.FileUnits = fileUnits
        End Sub

        Public MustOverride Sub Write(ByVal name As String, ByVal value As Integer)
        Public MustOverride Sub Write(ByVal name As String, ByVal value As String)
        Protected MustOverride Sub WriteDouble(ByVal name As String, ByVal value As Double)
        Protected MustOverride Sub WriteTag(ByVal name As String, ByVal tag As Integer)

        ''' <summary>
        ''' Stores the value converted from the model units to the file units.
        ''' </summary>
        Public Sub Write(ByVal name As String, ByVal value As Double, ByVal unitType As eDisplayUnitType)
            Dim factor As Double = 1.0
            If ModelUnits IsNot Nothing AndAlso FileUnits IsNot Nothing Then factor = ModelUnits.FactorTo(FileUnits, unitType)
            WriteDouble(name, value * factor)
        End Sub

        ''' <summary>
        ''' Stores the object's class type tag (-1 for Nothing), then the object's own fields.
        ''' </summary>
        Public Sub WriteObj(Of T As iSerializableObj)(ByVal name As String, ByVal obj As T)
            If obj Is Nothing Then
                WriteTag(name, -1)
            Else
                WriteTag(name, obj.ClassTypeTag)
                obj.Serialize(Me)
            End If
        End Sub

        Public MustOverride Sub Close()
    End Class

    ''' <summary>
    ''' Reads named values in the order they were written; a name out of order is an error.
    ''' </summary>
    Public MustInherit Class cReadStream

        Public MustOverride Sub Read(ByVal name As String, ByRef value As Integer)
        Public MustOverride Sub Read(ByVal name As String, ByRef value As String)
        Protected MustOverride Function ReadDouble(ByVal name As String) As Double
        Protected MustOverride Function ReadTag(ByVal name As String) As Integer

        ''' <summary>
        ''' Values are stored in the file units, which the writer made equal to the units the reader
        ''' asks for.
        ''' </summary>
        Public Sub Read(ByVal name As String, ByRef value As Double, ByVal unitType As eDisplayUnitType)
            value = ReadDouble(name)
        End Sub

        ''' <summary>
        ''' Creates the object of the stored tag through the factory and lets it read its fields.
        ''' </summary>
        Public Sub ReadObj(Of T)(ByVal name As String, ByVal factory As cSerializerFactory.GetSerializedObjType, ByRef obj As T)
            Dim tag As Integer = ReadTag(name)
            If tag = -1 Then
                obj = Nothing
                Return
            End If
            Dim objType As Type = Nothing
            If factory Is Nothing OrElse Not factory(tag, objType) OrElse objType Is Nothing Then
                Throw New IO.InvalidDataException("Unknown class type tag " & tag & " for '" & name & "'.")
            End If
            Dim newObj As iSerializableObj = DirectCast(Activator.CreateInstance(objType, True), iSerializableObj)
            newObj.Deserialize(Me)
            obj = DirectCast(CObj(newObj), T)
        End Sub

        Public MustOverride Sub Close()
    End Class

End Namespace
