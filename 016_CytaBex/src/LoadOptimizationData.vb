' Connects a stored list of load assignments with the load cases of the analysis model reached
' through plugin.sapModel, in one variant for linear static cases and one for staged construction
' cases. RetrieveLoadCases lists candidate cases and, when no base case is chosen yet, makes the
' first one the base case. RetrieveLoadAssignments reads that base case into LoadAssignment
' records with default optimization settings. CheckLoadAssignsValidity re-reads the base case,
' compares it with the inherited LoadAssignments and refreshes their scale factors. CopyLoadCase
' clones a case under a new name and UpdateScaleFactors writes scale factors back into a case.
' BaseLoadCaseName must be set before the methods that read the base case are called.
Imports BelvoTec
Imports ZENLELIX.Serializer


Namespace CytaBex


   

    ''' <summary>
    ''' Handles linear static cases, where an assignment is one load entry of the base case with its
    ''' scale factor; such a case has no stages, operations or objects, so those fields are filled
    ''' with -1 and empty strings.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisibleAttribute(False)> _
    Friend Class LoadOptimizationDataLinear
        Inherits LoadOptimizationDataBase

#Region "Serialization Code"


        ''' <summary>
        ''' Constant that differs per subclass: 200 here, 202 for the staged variant.
        ''' </summary>
        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 200
            End Get
        End Property


        Public Sub New()
          
        End Sub

        ''' <summary>
        ''' Writes version 1 ahead of the base class data, so Deserialize must read the version
        ''' first and then delegate, in the same order.
        ''' </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)
            If stream Is Nothing Then
                Throw New ArgumentNullException()
            End If
            stream.Write("_ClassVersion", 1)
            MyBase.Serialize(stream)
        End Sub

        ''' <summary>
        ''' Any stored version up to 1 is read with the current layout; a stream written with
        ''' version 2 or higher throws before any base data is consumed.
        ''' </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)
            If stream Is Nothing Then
                Throw New ArgumentNullException()
            End If
            Dim ClassVersion As Integer
            stream.Read("_ClassVersion", ClassVersion)
            If (ClassVersion <= 1) Then
                MyBase.Deserialize(stream)
            Else
                Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End If
        End Sub
#End Region

        Public Overrides ReadOnly Property BaseLoadCaseType() As String
            Get
                Return "Linear Static"
            End Get
        End Property

        'Retrieve available load cases from the program
        Public Overrides Function RetrieveLoadCases(ByRef plugin As cPlugin) As String()
            Dim NumberNames As Integer
            Dim MyName() As String

            ' Only linear static cases are requested, and the count and names come back through
            ' the ByRef arguments.
            plugin.sapModel.LoadCases.GetNameList(NumberNames, MyName, eLoadCaseType.LinearStatic)
            If NumberNames > 0 Then
                RetrieveLoadCases = MyName
                ' The first name becomes the default base case only when none is set, so a name
                ' that was restored or chosen earlier is kept; with cases A and B and no base
                ' case, BaseLoadCaseName becomes A.
                If RetrieveLoadCases.Length > 0 AndAlso BaseLoadCaseName Is Nothing Then
                    BaseLoadCaseName = MyName(0)
                End If
            Else
                ' An empty array instead of Nothing lets callers loop over the result without a
                ' null check.
                RetrieveLoadCases = New String() {}
            End If
        End Function

        'Retrieve loads defined in the base load case
        Public Overrides Function RetrieveLoadAssignments(ByRef plugin As cPlugin) As LoadAssignmentCollection
            Dim NumberItems As Integer
            Dim LoadTypes() As String
            Dim LoadNames() As String
            Dim SF() As Double
            Dim i As Integer

            ' Starts empty, so a base case without loads gives an empty collection rather than
            ' Nothing.
            RetrieveLoadAssignments = New LoadAssignmentCollection

            ' Reads three parallel arrays for the base case, where index i of each describes the
            ' same load.
            plugin.sapModel.LoadCases.StaticLinear.GetLoads(BaseLoadCaseName, NumberItems, LoadTypes, LoadNames, SF)

            If NumberItems > 0 Then
                For i = 0 To NumberItems - 1
                    ' Each load gets the default optimization settings: Variable, sign +/-, cost 1
                    ' and perturbation factor 0.001, with stage and operation set to -1.
                    Dim TempLoadAssign As New LoadAssignment
                    TempLoadAssign.Stage = -1
                    TempLoadAssign.OperationType = -1
                    TempLoadAssign.ObjectType = ""
                    TempLoadAssign.ObjectName = ""
                    TempLoadAssign.LoadType = LoadTypes(i)
                    TempLoadAssign.LoadName = LoadNames(i)
                    TempLoadAssign.ScaleFactor = SF(i)
                    TempLoadAssign.Variable = "Variable"
                    TempLoadAssign.Sign = "+/-"
                    TempLoadAssign.Cost = 1
                    TempLoadAssign.PerturbationFactor = 0.001
                    RetrieveLoadAssignments.Add(TempLoadAssign)
                Next i
            End If
        End Function

        ''' <summary>
        ''' An empty sourceLoadCase means the base case; the destination receives the source's
        ''' initial case and its full load list with scale factors.
        ''' </summary>
        Public Overrides Sub CopyLoadCase(ByRef plugin As cPlugin, ByVal destinationLoadCase As String, Optional ByVal sourceLoadCase As String = "")
            Dim NumberItems As Integer
            Dim LoadType() As String
            Dim LoadName() As String
            Dim SF() As Double
            Dim TempCase As String

            If sourceLoadCase = "" Then
                sourceLoadCase = BaseLoadCaseName
            End If

            ' The destination is created as a linear static case first, because the following Set
            ' calls address it by name.
            plugin.sapModel.LoadCases.StaticLinear.SetCase(destinationLoadCase)
            plugin.sapModel.LoadCases.StaticLinear.GetInitialCase(sourceLoadCase, TempCase)
            plugin.sapModel.LoadCases.StaticLinear.SetInitialCase(destinationLoadCase, TempCase)

            plugin.sapModel.LoadCases.StaticLinear.GetLoads(sourceLoadCase, NumberItems, LoadType, LoadName, SF)
            plugin.sapModel.LoadCases.StaticLinear.SetLoads(destinationLoadCase, NumberItems, LoadType, LoadName, SF)
        End Sub


        ''' <summary>
        ''' Keeps the model's load types and names and replaces only the scale factors; entry i of
        ''' loadAssigns goes to load i, so the collection must list loads in the model's order, as
        ''' RetrieveLoadAssignments produces them.
        ''' </summary>
        Public Overrides Sub UpdateScaleFactors(ByRef plugin As cPlugin, ByVal loadCaseName As String, ByVal loadAssigns As LoadAssignmentCollection)
            Dim NumberItems As Integer
            Dim LoadType() As String
            Dim LoadName() As String
            Dim SF() As Double
            Dim i As Integer

            plugin.sapModel.LoadCases.StaticLinear.GetLoads(loadCaseName, NumberItems, LoadType, LoadName, SF)

            For i = 0 To loadAssigns.Data.Length - 1
                SF(i) = loadAssigns(i).ScaleFactor
            Next i
            plugin.sapModel.LoadCases.StaticLinear.SetLoads(loadCaseName, NumberItems, LoadType, LoadName, SF)
        End Sub


        ''' <summary>
        ''' Compares the model's base case with the stored LoadAssignments position by position; a
        ''' different count or any mismatched load type or name gives False.
        ''' </summary>
        Public Overrides Function CheckLoadAssignsValidity(ByRef plugin As cPlugin) As Boolean
            Dim ModelLoadAssigns As LoadAssignmentCollection
            Dim i As Integer

            ModelLoadAssigns = RetrieveLoadAssignments(plugin)
            If ModelLoadAssigns.Data.Length <> LoadAssignments.Data.Length Then
                Return False
            Else
                For i = 0 To ModelLoadAssigns.Data.Length - 1
                    If ModelLoadAssigns(i).LoadType = LoadAssignments(i).LoadType And _
                    ModelLoadAssigns(i).LoadName = LoadAssignments(i).LoadName Then
                        ' A matching entry takes the model's current scale factor, so after a True
                        ' result the stored factors equal the model's; if entry 2 mismatches,
                        ' entries 0 and 1 are already updated when False is returned.
                        LoadAssignments(i).ScaleFactor = ModelLoadAssigns(i).ScaleFactor
                    Else
                        Return (False)
                    End If
                Next i
                Return (True)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Handles staged construction cases, where each assignment belongs to a numbered stage and
    ''' also records its operation type, object type and object name.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisibleAttribute(False)> _
   Friend Class LoadOptimizationDataStaged
        Inherits LoadOptimizationDataBase

#Region "Serialization Code"

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 202
            End Get
        End Property


        Public Sub New()
           
        End Sub

        Public Overrides Sub Serialize(ByVal stream As cWriteStream)
            If stream Is Nothing Then
                Throw New ArgumentNullException()
            End If
            stream.Write("_ClassVersion", 1)
            MyBase.Serialize(stream)
        End Sub

        ''' <summary>
        ''' Same version scheme as the linear class: version 1 is written before the base data, and
        ''' higher versions are rejected on read.
        ''' </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)
            If stream Is Nothing Then
                Throw New ArgumentNullException()
            End If
            Dim ClassVersion As Integer
            stream.Read("_ClassVersion", ClassVersion)
            If (ClassVersion <= 1) Then
                MyBase.Deserialize(stream)
            Else
                Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End If
        End Sub
#End Region

        Public Overrides ReadOnly Property BaseLoadCaseType() As String
            Get
                Return "Staged Construction"
            End Get
        End Property

        'Retrieve available load cases from the program
        Public Overrides Function RetrieveLoadCases(ByRef plugin As cPlugin) As String()
            'Modify this function to get the list of load cases of interest
            Dim NumberNames As Integer
            Dim MyName() As String
            Dim CaseType As eLoadCaseType
            Dim SubCaseType As Integer
            Dim DesignLoadCaseType As eLoadPatternType
            Dim DesignActionType As Integer
            Dim RunFlag As Integer


            ' Only nonlinear static cases are listed; the loop below narrows them by subtype.
            plugin.sapModel.LoadCases.GetNameList(NumberNames, MyName, eLoadCaseType.NonlinearStatic)

            'Find names that are Staged 
            Dim tempLoadCases As New ArrayList
            ' When nonlinear cases exist but none passes the subtype check, the result is an empty
            ' array and BaseLoadCaseName stays unchanged.
            If NumberNames > 0 Then
                For Each s As String In MyName
                    ' Only SubCaseType decides here; the other values filled by this call are not
                    ' used.
                    plugin.sapModel.LoadCases.GetTypeOAPI_1(s, CaseType, SubCaseType, DesignLoadCaseType, DesignActionType, RunFlag)

                    If (SubCaseType = 2) Then
                        tempLoadCases.Add(s)
                    End If
                Next s

                'convert the arraylist into a string array
                RetrieveLoadCases = DirectCast(tempLoadCases.ToArray(GetType(String)), String())

                'Set the default BaseLoadCase = First staged load case found in the model
                If RetrieveLoadCases.Length > 0 AndAlso BaseLoadCaseName Is Nothing Then
                    ' tempLoadCases(0) is the same name as the first element of the returned
                    ' array.
                    BaseLoadCaseName = CStr(tempLoadCases(0))
                End If
            Else
                'Return a zero length string array instead of nothing
                RetrieveLoadCases = New String() {}
            End If
        End Function

        'Retrieve loads defined in the base load case
        Public Overrides Function RetrieveLoadAssignments(ByRef plugin As cPlugin) As LoadAssignmentCollection
            'Modify this function to get load assignments that are in the base load case
            'the user is interested in setting up optimization runs for
            Dim NumberStages, StageNumber, NumberLoadAssigns As Integer
            Dim idxAssignment As Integer

            Dim OutputStage() As Integer
            Dim DefineStage() As Boolean
            Dim StageName() As String
            Dim StageComment() As String

            Dim ObjectType() As String
            Dim LoadType() As String
            Dim LoadName() As String
            Dim ScaleFactor() As Double
            Dim ObjectName() As String
            Dim Age() As Integer

            Dim operType() As Integer

            ' Starts empty, so a base case without stages gives an empty collection.
            RetrieveLoadAssignments = New LoadAssignmentCollection

            'Get Number of Stages
            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetStageDefinitions_1(BaseLoadCaseName, NumberStages, OutputStage, DefineStage, StageName, StageComment)

            'Get staged Loads
            If NumberStages > 0 Then
                ' Stages are numbered from 1 in these calls, while the per-stage arrays are
                ' 0-based; assignments are appended stage by stage, so the collection is ordered
                ' by stage and then by position within the stage, which is the order
                ' UpdateScaleFactors and CheckLoadAssignsValidity rely on.
                For StageNumber = 1 To NumberStages
                    ' Age is read only because the call needs it and is not stored in the
                    ' assignment.
                    plugin.sapModel.LoadCases.StaticNonlinearStaged.GetStageData_1(BaseLoadCaseName, StageNumber, NumberLoadAssigns, operType, ObjectType, ObjectName, Age, LoadType, LoadName, ScaleFactor)
                    If NumberLoadAssigns > 0 Then
                        For idxAssignment = 0 To NumberLoadAssigns - 1
                            Dim TempLoadAssign As New LoadAssignment
                            With TempLoadAssign
                                .Stage = StageNumber
                                .OperationType = operType(idxAssignment)
                                .ObjectType = ObjectType(idxAssignment)
                                .ObjectName = ObjectName(idxAssignment)
                                .LoadType = LoadType(idxAssignment)
                                .LoadName = LoadName(idxAssignment)
                                .ScaleFactor = ScaleFactor(idxAssignment)
                                'set defaults to variable, stage and objectname can be Fixed
                                If .OperationType = 3 Or .OperationType = 4 Then
                                    ' Only operation types 3 and 4 start as Variable; an entry
                                    ' with any other operation type, such as 1, starts as Fixed.
                                    .Variable = "Variable"
                                Else
                                    .Variable = "Fixed"
                                End If
                                ' Sign, cost and perturbation defaults are the same as in the
                                ' linear class.
                                .Sign = "+/-"
                                .Cost = 1
                                .PerturbationFactor = 0.001
                            End With
                            RetrieveLoadAssignments.Add(TempLoadAssign)
                        Next idxAssignment
                    End If
                Next StageNumber
            End If
        End Function

        ''' <summary>
        ''' Rebuilds the source under the destination name: after SetCase, each group of analysis
        ''' settings is read from the source and written to the destination, then the stage
        ''' definitions, then each stage's data, and finally the target force parameters.
        ''' </summary>
        Public Overrides Sub CopyLoadCase(ByRef plugin As cPlugin, ByVal destinationLoadCase As String, Optional ByVal sourceLoadCase As String = "")
            'Modify this function to copy the base load case to the new load case

            If sourceLoadCase = "" Then
                sourceLoadCase = BaseLoadCaseName
            End If

            ' Must run first, because every later Set call addresses the destination by name.
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetCase(destinationLoadCase)

            'Analysis parameters
            Dim GeomNonlinParam As Integer
            Dim HingeUnloadParam As Integer
            Dim TempCase As String
            Dim MaterialNonlinParam As Boolean
            Dim SavedResultsParam, MinStatesParam, MaxStatesParam As Integer
            Dim _MaxTotalSteps, _MaxFailedSteps, _MaxIterCtrl As Integer
            Dim _MinDivisions As Integer
            Dim _StiffnessTolerance As Double
            Dim _MaterialNonlinearParam As Boolean
            Dim AccelCFvip As Double
            Dim AccelMaxStepsvip As Integer
            Dim AccelRestartvip, AccelStepCut As Double

            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetGeometricNonlinearity(sourceLoadCase, GeomNonlinParam)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetGeometricNonlinearity(destinationLoadCase, GeomNonlinParam)

            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetHingeUnloading(sourceLoadCase, HingeUnloadParam)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetHingeUnloading(destinationLoadCase, HingeUnloadParam)

            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetInitialCase(sourceLoadCase, TempCase)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetInitialCase(destinationLoadCase, TempCase)

            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetMaterialNonlinearity(sourceLoadCase, MaterialNonlinParam)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetMaterialNonlinearity(destinationLoadCase, MaterialNonlinParam)

            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetResultsSaved(sourceLoadCase, SavedResultsParam, MinStatesParam, MaxStatesParam)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetResultsSaved(destinationLoadCase, SavedResultsParam, MinStatesParam, MaxStatesParam)

            ' The same variables sit in the same positions in both calls, so each value lands in
            ' its own slot; reordering one call without the other would swap parameters.
            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetSolControlParameters(sourceLoadCase, _MaxTotalSteps, _MaxFailedSteps, _MaxIterCtrl, _MinDivisions, _StiffnessTolerance, _MaterialNonlinearParam, AccelCFvip, AccelMaxStepsvip, AccelStepCut, AccelRestartvip)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetSolControlParameters(destinationLoadCase, _MaxTotalSteps, _MaxFailedSteps, _MaxIterCtrl, _MinDivisions, _StiffnessTolerance, _MaterialNonlinearParam, AccelCFvip, AccelMaxStepsvip, AccelStepCut, AccelRestartvip)

            'Get Number of Stages and copy the stage definitions
            Dim NumberStages, StageNumber, _NumberLoadAssigns As Integer
            Dim _OutputStage() As Integer
            Dim _DefineStage() As Boolean
            Dim _StageName() As String
            Dim _StageComment() As String


            ' Definitions are written before the stage data, so the stage numbers used in the loop
            ' below refer to stages now defined on the destination.
            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetStageDefinitions_1(sourceLoadCase, NumberStages, _OutputStage, _DefineStage, _StageName, _StageComment)
            Call plugin.sapModel.LoadCases.StaticNonlinearStaged.SetStageDefinitions_1(destinationLoadCase, NumberStages, _OutputStage, _DefineStage, _StageName, _StageComment)

            Dim _ObjectType(), _ObjectName() As String
            Dim _Age() As Integer
            Dim _LoadType(), _LoadName() As String
            Dim _ScaleFactor() As Double
            Dim _operType() As Integer

            If NumberStages > 0 Then
                For StageNumber = 1 To NumberStages
                    ' The per-stage arrays are reused on each pass, and each Get call refills them
                    ' before the matching Set.
                    plugin.sapModel.LoadCases.StaticNonlinearStaged.GetStageData_1(sourceLoadCase, StageNumber, _NumberLoadAssigns, _operType, _ObjectType, _ObjectName, _Age, _LoadType, _LoadName, _ScaleFactor)
                    plugin.sapModel.LoadCases.StaticNonlinearStaged.SetStageData_1(destinationLoadCase, StageNumber, _NumberLoadAssigns, _operType, _ObjectType, _ObjectName, _Age, _LoadType, _LoadName, _ScaleFactor)
                Next StageNumber
            End If

            Dim _UseTargetForceParameters As Boolean
            Dim _MaxNumberSteps As Integer
            Dim _ConvergenceTolerance As Double
            Dim _AccelerationFactor As Double

            ' Copied last; like the other settings, the values pass through unchanged.
            plugin.sapModel.LoadCases.StaticNonlinearStaged.GetTargetForceParameters(sourceLoadCase, _ConvergenceTolerance, _MaxNumberSteps, _AccelerationFactor, _UseTargetForceParameters)
            plugin.sapModel.LoadCases.StaticNonlinearStaged.SetTargetForceParameters(destinationLoadCase, _ConvergenceTolerance, _MaxNumberSteps, _AccelerationFactor, _UseTargetForceParameters)
        End Sub

        ''' <summary>
        ''' For each stage from 1 to the last stage in loadAssigns, reads the stage data, replaces
        ''' its scale factors with those from the assignments of that stage and writes the stage
        ''' back with all other data unchanged.
        ''' </summary>
        Public Overrides Sub UpdateScaleFactors(ByRef plugin As cPlugin, ByVal loadCaseName As String, ByVal loadAssigns As LoadAssignmentCollection)
            Dim operType() As Integer
            Dim ObjectType() As String
            Dim ObjectName() As String
            Dim Age() As Integer
            Dim LoadType() As String
            Dim LoadName() As String
            Dim SF() As Double
            Dim i, n, m, l As Integer

            For i = 1 To loadAssigns.GetLastStage()

                plugin.sapModel.LoadCases.StaticNonlinearStaged.GetStageData_1(loadCaseName, i, n, operType, ObjectType, ObjectName, Age, LoadType, LoadName, SF)

                ' m counts the assignments of stage i seen so far and indexes SF, so the k-th
                ' assignment of the stage overwrites the k-th entry; with assignments in stages 1,
                ' 2, 2, stage 2 sets SF(0) and SF(1) from the second and third entries.
                m = 0
                For l = 0 To loadAssigns.Data.Length - 1
                    If loadAssigns(l).Stage = i Then
                        'update SF
                        SF(m) = loadAssigns(l).ScaleFactor
                        m += 1
                    End If
                Next l

                ' The model's own count n is written back, so the stage keeps its number of
                ' entries.
                plugin.sapModel.LoadCases.StaticNonlinearStaged.SetStageData_1(loadCaseName, i, n, operType, ObjectType, ObjectName, Age, LoadType, LoadName, SF)

            Next i
        End Sub


        ''' <summary>
        ''' Like the linear check, but a match also requires the same stage, operation type, object
        ''' type and object name; a match copies the model's scale factor into the stored
        ''' assignment.
        ''' </summary>
        Public Overrides Function CheckLoadAssignsValidity(ByRef plugin As cPlugin) As Boolean
            Dim ModelLoadAssigns As LoadAssignmentCollection
            Dim i As Integer

            ' Reads the base case, so BaseLoadCaseName must name the case the stored
            ' LoadAssignments were taken from.
            ModelLoadAssigns = RetrieveLoadAssignments(plugin)
            If ModelLoadAssigns.Data.Length <> LoadAssignments.Data.Length Then
                Return False
            Else
                For i = 0 To ModelLoadAssigns.Data.Length - 1
                    If ModelLoadAssigns(i).Stage = LoadAssignments(i).Stage And _
                    ModelLoadAssigns(i).OperationType = LoadAssignments(i).OperationType And _
                    ModelLoadAssigns(i).ObjectType = LoadAssignments(i).ObjectType And _
                    ModelLoadAssigns(i).ObjectName = LoadAssignments(i).ObjectName And _
                    ModelLoadAssigns(i).LoadType = LoadAssignments(i).LoadType And _
                    ModelLoadAssigns(i).LoadName = LoadAssignments(i).LoadName Then
                        LoadAssignments(i).ScaleFactor = ModelLoadAssigns(i).ScaleFactor
                    Else
                        ' The first mismatch returns at once, and entries before it have already
                        ' taken the model's scale factors.
                        Return (False)
                    End If
                Next i
                Return (True)
            End If
        End Function

    End Class


End Namespace
