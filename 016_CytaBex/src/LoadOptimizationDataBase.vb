' Holds the settings of one load-optimization data set: its name, base load case, objective type,
' iteration controls, load assignments, constraint definitions and output location. Subclasses
' supply every plugin-facing operation (listing load cases and assignments, copying a load case,
' updating scale factors, checking assignments), while this base adds constraint checking, a
' plain-text report and versioned serialization. Serialize and Deserialize use the same keys under
' class version 1, so a field added to one must be added to the other. Write prints the scalar
' settings, then hands the two collections the writer with their own headings.
Imports BelvoTec
Imports ZENLELIX.Serializer
Imports ZENLELIX_Load_Optimization
Imports ZENLELIX.Units

Namespace CytaBex

    <Serializable()> _
    <System.Runtime.InteropServices.ComVisible(False)> _
    Friend MustInherit Class LoadOptimizationDataBase
        Implements iSerializableObj

        ''' <summary>
        ''' Each concrete subclass supplies its own tag through the serializer interface.
        ''' </summary>
        Public MustOverride ReadOnly Property ClassTypeTag() As Integer Implements ZENLELIX.Serializer.iSerializableObj.ClassTypeTag
        Public MustOverride ReadOnly Property BaseLoadCaseType As String
        ''' <summary>
        ''' The abstract members from here on are where subclasses reach the plugin; of them, the
        ''' base itself uses only BaseLoadCaseType, and only in Write.
        ''' </summary>
        Public MustOverride Function RetrieveLoadCases(ByRef plugin As cPlugin) As String()
        Public MustOverride Function RetrieveLoadAssignments(ByRef plugin As cPlugin) As LoadAssignmentCollection
        Public MustOverride Sub CopyLoadCase(ByRef plugin As cPlugin, ByVal destinationLoadCase As String, Optional ByVal sourceLoadCase As String = "")
        Public MustOverride Sub UpdateScaleFactors(ByRef plugin As cPlugin, ByVal loadCaseName As String, ByVal loadAssigns As LoadAssignmentCollection)
        Public MustOverride Function CheckLoadAssignsValidity(ByRef plugin As cPlugin) As Boolean

        ''' <summary>
        ''' Written first by Serialize and checked first by Deserialize, which accepts values up to
        ''' 1; raising it needs a matching branch in Deserialize.
        ''' </summary>
        Private Const _ClassVersion As Integer = 1
        ''' <summary>
        ''' Exposed only through VersionID and never serialized, so a deserialized object keeps
        ''' whatever this initializer sets.
        ''' </summary>
        Private _VersionID As String = "1.03"
        Protected _Name As String
        Protected _BaseLoadCaseName As String
        Protected _ObjectiveFunctionType As String
        Protected _ACCELERATION_FACTOR As Double
        Protected _CONVERGENCE_TOLERANCE As Double
        Protected _MAXIMUM_ITERATIONS As Integer
        ''' <summary>
        ''' Both collections are created up front so Write, Serialize, CheckConstraintsValidity and
        ''' Deserialize can use them on a fresh instance; the setters can still replace them,
        ''' including with Nothing.
        ''' </summary>
        Protected _LoadAssignments As New LoadAssignmentCollection
        Protected _ConstraintDefinitions As New ConstraintDefinitionCollection
        Private _PhysicalModelNameOnly As String
        Private _OutputPath As String
        Private _OutputFileName As String

        Public ReadOnly Property VersionID() As String
            Get
                Return _VersionID
            End Get
        End Property
        Public Property PhysicalModelNameOnly() As String
            Get
                Return _PhysicalModelNameOnly
            End Get
            Set(ByVal value As String)
                _PhysicalModelNameOnly = value
            End Set
        End Property
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Public Property BaseLoadCaseName() As String
            Get
                Return _BaseLoadCaseName
            End Get
            Set(ByVal value As String)
                _BaseLoadCaseName = value
            End Set
        End Property
        Public Property ObjectiveFunctionType() As String
            Get
                Return _ObjectiveFunctionType
            End Get
            Set(ByVal value As String)
                _ObjectiveFunctionType = value
            End Set
        End Property
        Public Property ACCELERATION_FACTOR() As Double
            Get
                Return _ACCELERATION_FACTOR
            End Get
            Set(ByVal value As Double)
                _ACCELERATION_FACTOR = value
            End Set
        End Property
        Public Property CONVERGENCE_TOLERANCE() As Double
            Get
                Return _CONVERGENCE_TOLERANCE
            End Get
            Set(ByVal value As Double)
                _CONVERGENCE_TOLERANCE = value
            End Set
        End Property
        Public Property MAXIMUM_ITERATIONS() As Integer
            Get
                Return _MAXIMUM_ITERATIONS
            End Get
            Set(ByVal value As Integer)
                _MAXIMUM_ITERATIONS = value
            End Set
        End Property
        Public Property LoadAssignments() As LoadAssignmentCollection
            Get
                Return _LoadAssignments
            End Get
            Set(ByVal value As LoadAssignmentCollection)
                _LoadAssignments = value
            End Set
        End Property
        Public Property ConstraintDefinitions() As ConstraintDefinitionCollection
            Get
                Return _ConstraintDefinitions
            End Get
            Set(ByVal value As ConstraintDefinitionCollection)
                _ConstraintDefinitions = value
            End Set
        End Property
        Public Property OutputPath() As String
            Get
                Return _OutputPath
            End Get
            Set(ByVal value As String)
                _OutputPath = value
            End Set
        End Property
        Public Property OutputFileName() As String
            Get
                Return _OutputFileName
            End Get
            Set(ByVal value As String)
                _OutputFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Stops at the first constraint whose CheckValidity fails and returns False, leaving later
        ''' constraints unchecked; an empty collection gives True.
        ''' </summary>
        Public Function CheckConstraintsValidity(ByRef plugin As cPlugin) As Boolean
            Dim Cnstr As ConstraintDefinitionBase
            For Each Cnstr In ConstraintDefinitions.Data
                If Not Cnstr.CheckValidity(plugin) Then Return False
            Next Cnstr
            Return True
        End Function

        ''' <summary>
        ''' Each setting sits after a blank line; numbers are joined with &amp; and so are formatted
        ''' by the current culture, for example 50 iterations prints as "Maximum Iterations: 50".
        ''' Output path, file name, physical model name and objective type are not printed.
        ''' </summary>
        Public Sub Write(ByVal writer As System.IO.StreamWriter)
            writer.WriteLine()
            writer.WriteLine("Data Set Name: " & _Name)
            writer.WriteLine()
            writer.WriteLine("Base Load Case Type: " & BaseLoadCaseType)
            writer.WriteLine()
            writer.WriteLine("Base Load Case Name: " & _BaseLoadCaseName)
            writer.WriteLine()
            writer.WriteLine("Maximum Iterations: " & _MAXIMUM_ITERATIONS)
            writer.WriteLine()
            writer.WriteLine("Acceleration Factor: " & _ACCELERATION_FACTOR)
            writer.WriteLine()
            writer.WriteLine("Relative Convergence Tolerance: " & _CONVERGENCE_TOLERANCE)
            ' The collections write their own sections under the headings passed here, after the
            ' tolerance line, which gets no trailing blank line.
            _LoadAssignments.Write(writer, "Load Assignments")
            _ConstraintDefinitions.Write(writer, "Goals and Limits")
        End Sub

#Region " iSerializableObj "

        Public Overridable Sub Serialize(ByVal stream As ZENLELIX.Serializer.cWriteStream) Implements ZENLELIX.Serializer.iSerializableObj.Serialize
            ' A null stream is rejected before anything is written.
            If stream Is Nothing Then Throw New ArgumentNullException
            stream.Write("_ClassVersion", _ClassVersion)
            stream.Write("PhysicalModelNameOnly", PhysicalModelNameOnly)
            stream.Write("Name", [Name])
            stream.Write("BaseLoadCaseName", BaseLoadCaseName)
            stream.Write("ObjectiveFunctionType", ObjectiveFunctionType)
            ' Both dimensionless settings are tagged NORMALIZED, and Deserialize reads them back
            ' with the same tag.
            stream.Write("ACCELERATION_FACTOR", ACCELERATION_FACTOR, ZENLELIX.Units.eDisplayUnitType.NORMALIZED)
            stream.Write("CONVERGENCE_TOLERANCE", CONVERGENCE_TOLERANCE, ZENLELIX.Units.eDisplayUnitType.NORMALIZED)
            stream.Write("MAXIMUM_ITERATIONS", MAXIMUM_ITERATIONS)
            ' Nested objects are handed to the stream as whole objects, so their own serialization
            ' decides their keys.
            stream.WriteObj("LoadAssignments", LoadAssignments)
            stream.WriteObj("ConstraintDefinitions", ConstraintDefinitions)
            stream.Write("OutputPath", OutputPath)
            stream.Write("OutputFileName", OutputFileName)
        End Sub

        Public Overridable Sub Deserialize(ByVal stream As ZENLELIX.Serializer.cReadStream) Implements ZENLELIX.Serializer.iSerializableObj.Deserialize
            If stream Is Nothing Then Throw New ArgumentNullException
            With stream
                Dim classVer As Integer
                ' The version key is read before any data so the branch below can choose the
                ' layout.
                .Read("_ClassVersion", classVer)
                ' Versions 0 and 1 share one layout; any larger value raises
                ' ArgumentOutOfRangeException instead of guessing at fields.
                If classVer <= 1 Then
                    .Read("PhysicalModelNameOnly", PhysicalModelNameOnly)
                    .Read("Name", [Name])
                    .Read("BaseLoadCaseName", BaseLoadCaseName)
                    .Read("ObjectiveFunctionType", ObjectiveFunctionType)
                    .Read("ACCELERATION_FACTOR", ACCELERATION_FACTOR, ZENLELIX.Units.eDisplayUnitType.NORMALIZED)
                    .Read("CONVERGENCE_TOLERANCE", CONVERGENCE_TOLERANCE, ZENLELIX.Units.eDisplayUnitType.NORMALIZED)
                    .Read("MAXIMUM_ITERATIONS", MAXIMUM_ITERATIONS)
                    ' ReadObj gets ObjectFactory.GetSerializedObjType for the nested collection
                    ' and the existing instance to read into.
                    .ReadObj("LoadAssignments", ObjectFactory.GetSerializedObjType, Me.LoadAssignments)
                    .ReadObj("ConstraintDefinitions", ObjectFactory.GetSerializedObjType, Me.ConstraintDefinitions)
                    .Read("OutputPath", OutputPath)
                    ' Read in the same key order Serialize wrote them, ending with the output
                    ' location.
                    .Read("OutputFileName", OutputFileName)
                Else : Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
                End If
            End With
        End Sub

#End Region

    End Class

End Namespace
