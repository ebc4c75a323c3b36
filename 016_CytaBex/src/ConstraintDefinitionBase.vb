Imports ZENLELIX.Serializer


Namespace CytaBex
' ConstraintDefinitionBase
''' <summary>
''' Provides the infratstructure for deriving constraint definitions
''' </summary>
<System.Serializable()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Friend MustInherit Class ConstraintDefinitionBase
  Implements iSerializableObj

  '------------------------------------------------------------------------------
  '    Declarations
  '------------------------------------------------------------------------------
#Region "Declarations"

  ''' <summary>
  ''' Written first on save and compared on load; any stored version greater than this is rejected.
  ''' </summary>
  Private Const _ClassVersion As Integer = 1   'This must be set to reflect the version of the output.

#End Region

  '------------------------------------------------------------------------------
  '    Constructors
  '------------------------------------------------------------------------------
#Region "Constructors"

  Public Sub New()
  End Sub

#End Region

  '------------------------------------------------------------------------------
  '    Properties
  '------------------------------------------------------------------------------
#Region "Properties"

  ''' <summary>
  ''' Constraint class type
  ''' </summary>
  Public MustOverride ReadOnly Property Type() As String

  ''' <summary>
  ''' Returns the class type tag used in serialization
  ''' </summary>
  Public MustOverride ReadOnly Property ClassTypeTag() As Integer _
       Implements ZENLELIX.Serializer.iSerializableObj.ClassTypeTag

  ''' <summary>
  ''' The user defined name associated with this output
  ''' </summary>
  Public Property Name() As String

  ''' <summary>
  ''' The component used to create this result
  ''' </summary>
  Public Property Component() As String

  ''' <summary>
  ''' The type of object on which the result was found
  ''' </summary>
  Public Property Location() As String

  ''' <summary>
  ''' The sense setting for the constraint
  ''' </summary>
  Public Property Sense() As String

  ''' <summary>
  ''' The target value for the constraint
  ''' </summary>
  Public Property TargetValue() As Double

  ''' <summary>
  ''' The stage for which the constraint will be evaluated
  ''' </summary>
  Public Property Stage() As Integer

  ''' <summary>
  ''' The benefit value for the constraint
  ''' </summary>
  Public Property Benefit() As Double

  ''' <summary>
  ''' The absolute tolerance for which the constraint is considered satisfied
  ''' </summary>
  Public Property AbsoluteTolerance() As Double

#End Region

  '------------------------------------------------------------------------------
  '    Methods
  '------------------------------------------------------------------------------
#Region "Methods"

  ''' <summary>
  ''' Check if the current constraint definition is valid
  ''' </summary>
  Public MustOverride Function CheckValidity(ByRef plugin As cPlugin) As Boolean

  ''' <summary>
  ''' Retrieve constraint value during optimization run
  ''' </summary>
  Public MustOverride Function RetrieveConstraintValue(ByRef plugin As cPlugin) As Double

  ''' <summary>
  ''' write a constraint to an opened log file
  ''' </summary>
  ''' <param name="writer"></param>
  Public Sub Write(ByVal writer As System.IO.StreamWriter)
    '[Type] , [Name] , [Location] , Component , [Sense] [Target Value] , Stage , Benefit , Absolute Tolerance
    writer.Write(Me.Type)
    ' Appends one line to a log the caller has already opened; the writer is neither flushed nor
    ' closed here.
    writer.Write(" , ")
    writer.Write(Me._Name)
    writer.Write(" , ")
    writer.Write(Me._Location)
    writer.Write(" , ")
    writer.Write(Me._Component)
    writer.Write(" , ")
    ' Sense and target value share one field separated only by a space, so each line holds eight
    ' comma-separated fields.
    writer.Write(Me._Sense)
    writer.Write(" ")
    writer.Write(Me._TargetValue)
    writer.Write(" , ")
    writer.Write(Me._Stage)
    writer.Write(" , ")
    writer.Write(Me._Benefit)
    writer.Write(" , ")
    writer.Write(Me._AbsoluteTolerance)
    ' Ends the record so the next constraint starts on its own line.
    writer.WriteLine()

  End Sub

  ''' <summary>
  ''' Serialization routine
  ''' </summary>
  ''' <param name="stream"></param>
  Public Overridable Sub Serialize(ByVal stream As cWriteStream) _
      Implements ZENLELIX.Serializer.iSerializableObj.Serialize

    ' Rejects a missing stream before anything is written, so no partial record is produced.
    If stream Is Nothing Then
      Throw New ArgumentNullException()
    End If

    ' The version must come first because Deserialize reads it before any other key to decide how
    ' to read the rest.
    stream.Write("_ClassVersion", _ClassVersion)
    ' Keys and unit types here must match the ones read in Deserialize; an overriding class should
    ' call this to keep the base fields.
    stream.Write("Name", Name)
    stream.Write("Component", Component)
    stream.Write("Location", Location)
    stream.Write("Sense", Sense)
    ' The same unit type is passed when reading, so a stored value converts back the same way it
    ' was written.
    stream.Write("TargetValue", TargetValue, ZENLELIX.Units.eDisplayUnitType.Acceleration)
    stream.Write("Stage", Stage)
    stream.Write("Benefit", Benefit, ZENLELIX.Units.eDisplayUnitType.Acceleration)
    stream.Write("AbsoluteTolerance", AbsoluteTolerance, ZENLELIX.Units.eDisplayUnitType.Acceleration)

  End Sub

  ''' <summary>
  ''' DeSerialization routine
  ''' </summary>
  ''' <param name="stream"></param>
  Public Overridable Sub Deserialize(ByVal stream As cReadStream) _
      Implements ZENLELIX.Serializer.iSerializableObj.Deserialize

    If stream Is Nothing Then
      Throw New ArgumentNullException()
    End If

    With stream

      Dim iClassVersion As Integer

      ' Read first so the fields that follow are only read for a known version.
      .Read("_ClassVersion", iClassVersion)

      ' Every version up to the current one reads the same set of keys.
      If iClassVersion <= _ClassVersion Then
        .Read("Name", Name)
        .Read("Component", Component)
        .Read("Location", Location)
        .Read("Sense", Sense)
        .Read("TargetValue", TargetValue, ZENLELIX.Units.eDisplayUnitType.Acceleration)
        .Read("Stage", Stage)
        .Read("Benefit", Benefit, ZENLELIX.Units.eDisplayUnitType.Acceleration)
        .Read("AbsoluteTolerance", AbsoluteTolerance, ZENLELIX.Units.eDisplayUnitType.Acceleration)
      Else
        ' A file from a newer class version fails here instead of being read with a field layout
        ' that may not match.
        Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
      End If
    End With

  End Sub

#End Region

End Class
End Namespace
