' Adapts the shared load optimization data to the nonlinear static analysis cases of the SAP2000
' model reached through plugin.sapModel. Case discovery fills BaseLoadCaseName when it is still
' unset. Later calls read that case's loads as LoadAssignment items, clone a case so a working
' copy can be analysed, and write optimized scale factors back. Loads are matched purely by
' position, so every method depends on the order in which the API returns them. Serialization
' writes a class version ahead of the base data.
#Region " Imports "

Imports ZENLELIX.Serializer

Imports BelvoTec

#End Region ' Imports

Namespace CytaBex

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)> Friend Class LoadOptimizationDataNonlinear : Inherits LoadOptimizationDataBase


#Region " Properties "

        Public Overrides ReadOnly Property ClassTypeTag() As Integer
            Get
                Return 201
            End Get
        End Property

#End Region ' Properties

#Region " Base Load Case Type "

        Public Overrides ReadOnly Property BaseLoadCaseType() As String
            Get
                Return "Nonlinear Static"
            End Get
        End Property

#End Region ' Base Load Case Type

#Region " ILoadOptimizationData Implementations "

        Public Overrides Function RetrieveLoadCases(ByRef plugin As CytaBex.cPlugin) As String()

            ' Receives the first output of GetTypeOAPI_1, which the filter below does not use.
            Dim TemporaryTypeCheck As SAP2000v20.eLoadCaseType
            Dim LoadCaseCount, CaseType, DesignType, DesAct As Integer
            Dim LoadPatternType As SAP2000v20.eLoadPatternType
            Dim SAPLoadCaseCollection() As String
            Dim AppropriateLoadCases As ArrayList
            Dim FoundLoadCases() As String

            ' Find all the nonlinear static load cases that are present in the model
            plugin.sapModel.LoadCases.GetNameList(LoadCaseCount, SAPLoadCaseCollection, SAP2000v20.eLoadCaseType.NonlinearStatic)

            ' Extract all static nonlinear load cases.
            AppropriateLoadCases = New ArrayList
            ' When the model has no nonlinear static cases, an empty array is returned and
            ' BaseLoadCaseName stays unchanged.
            If LoadCaseCount > 0 Then
                For Each eachSAPLoadCase In SAPLoadCaseCollection
                    ' The status returned here is not checked. A name whose lookup fails keeps the
                    ' CaseType left from the previous name, or 0 for the first name.
                    plugin.sapModel.LoadCases.GetTypeOAPI_1(eachSAPLoadCase, TemporaryTypeCheck, CaseType, LoadPatternType, DesignType, DesAct)
                    ' Only names whose reported CaseType equals 1 are kept. This can make
                    ' FoundLoadCases empty even when LoadCaseCount is positive.
                    If CaseType = 1 Then AppropriateLoadCases.Add(eachSAPLoadCase)
                Next
                FoundLoadCases = CType(AppropriateLoadCases.ToArray(GetType(String)), String())

                ' Update the initial load case of the class.
                If FoundLoadCases.Length > 0 AndAlso BaseLoadCaseName Is Nothing Then
                    ' An existing BaseLoadCaseName is never replaced, so a case the user already
                    ' chose survives repeated calls.
                    BaseLoadCaseName = FoundLoadCases(0)
                End If
            Else
                FoundLoadCases = New String() {}
            End If

            Return FoundLoadCases

        End Function

        ''' <summary>
        ''' Builds one LoadAssignment per load in BaseLoadCaseName, in the API's order.
        ''' CheckLoadAssignsValidity and UpdateScaleFactors depend on that order.
        ''' </summary>
        Public Overrides Function RetrieveLoadAssignments(ByRef plugin As CytaBex.cPlugin) As LoadAssignmentCollection

            Dim assignN As Integer
            Dim loadtype(), loadname() As String
            Dim sf() As Double
            Dim idx As Integer
            Dim assignments As New LoadAssignmentCollection
            Dim item As LoadAssignment

            'ZENLELIX/SAP 2000 OAPI for retrieving load assignments to the selected load case
            plugin.sapModel.LoadCases.StaticNonlinear.GetLoads(BaseLoadCaseName, assignN, loadtype, loadname, sf)

            ' If assignN is zero, the collection is returned empty.
            If assignN > 0 Then
                For idx = 0 To assignN - 1
                    item = New LoadAssignment
                    ' Every field except LoadType, LoadName and ScaleFactor gets a fixed default
                    ' here. Stage and OperationType are -1, ObjectType and ObjectName are empty,
                    ' Cost is 1.0 and PerturbationFactor is 0.001.
                    item.Stage = -1
                    item.OperationType = -1
                    item.ObjectType = ""
                    item.ObjectName = ""
                    item.LoadType = loadtype(idx)
                    item.LoadName = loadname(idx)
                    item.ScaleFactor = sf(idx)
                    item.Variable = "Variable"
                    item.Sign = "+/-"
                    item.Cost = 1.0#
                    item.PerturbationFactor = 0.001
                    assignments.Add(item)
                Next
            End If

            Return assignments

        End Function

        ''' <summary>
        '''   Duplicates the selected nonlinear static analysis case in the plugin. To be able to run the analysis without
        '''   significantly changing the load pattern of the original model.
        ''' </summary>
        Public Overrides Sub CopyLoadCase(ByRef plugin As CytaBex.cPlugin, ByVal destinationLoadCase As String, _
                                              Optional ByVal sourceLoadCase As String = "")

            ' An empty sourceLoadCase means the case being optimized is copied.
            If sourceLoadCase = "" Then sourceLoadCase = BaseLoadCaseName

            Dim StatusNo As Integer

            ' Tmp0 is reused for several unrelated settings. Each Get must stay directly before
            ' its matching Set, or the wrong value would be written.
            Dim Tmp0, Tmp3, dispTypeTmp As Integer

            ' Tmp1 and Tmp2 are filled by GetLoadApplication and later overwritten by
            ' GetSolControlParameters. Keep each Get/Set pair adjacent.
            Dim Tmp1, Tmp2 As Integer

            Dim displTmp As Double

            ' NLAppCase carries the initial case first and the modal case later.
            Dim NLAppCase, pointNameTmp, gDisplTmp As String

            ' first create the case with default values . . .
            plugin.sapModel.LoadCases.StaticNonlinear.SetCase(destinationLoadCase)
            ' StatusNo is overwritten by every call and never inspected. A failed Get leaves the
            ' previous contents of the shared variable, and the Set then writes those.
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetGeometricNonlinearity(sourceLoadCase, Tmp0)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetGeometricNonlinearity(destinationLoadCase, Tmp0)

            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetHingeUnloading(sourceLoadCase, Tmp0)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetHingeUnloading(destinationLoadCase, Tmp0)

            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetInitialCase(sourceLoadCase, NLAppCase)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetInitialCase(destinationLoadCase, NLAppCase)

            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetLoadApplication(sourceLoadCase, Tmp0, dispTypeTmp, displTmp, Tmp1, Tmp2, pointNameTmp, gDisplTmp)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetLoadApplication(destinationLoadCase, Tmp0, dispTypeTmp, displTmp, Tmp1, Tmp2, pointNameTmp, gDisplTmp)

            Dim loadType(), loadName() As String
            Dim sf() As Double

            'Load Assignment Data is a function call and here we get the active load type, name, and scale factor
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetLoads(sourceLoadCase, Tmp3, loadType, loadName, sf)
            ' Copies the load list unchanged: same types, names and scale factors, in the source
            ' order.
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetLoads(destinationLoadCase, Tmp3, loadType, loadName, sf)

            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetModalCase(sourceLoadCase, NLAppCase)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetModalCase(destinationLoadCase, NLAppCase)

            Dim IsCaseSaved, saveSubstepsTmp As Boolean
            Dim multistepTmp, nonlinearTmp As Integer
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetResultsSaved(sourceLoadCase, IsCaseSaved, multistepTmp, nonlinearTmp, saveSubstepsTmp)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetResultsSaved(destinationLoadCase, IsCaseSaved, multistepTmp, nonlinearTmp, saveSubstepsTmp)
            Dim maxTotalSteps, maxIterationsPerStep As Integer
            Dim maxIterCS As Integer
            Dim useEventStepping As Boolean
            Dim iterTolConverge, eventTolerance, subdivisionFactor, subdivisionFactorCS As Double
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetSolControlParameters(sourceLoadCase, maxTotalSteps, Tmp2, maxIterationsPerStep, Tmp1, iterTolConverge, useEventStepping, eventTolerance, maxIterCS, subdivisionFactor, subdivisionFactorCS)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetSolControlParameters(destinationLoadCase, maxTotalSteps, Tmp2, maxIterationsPerStep, Tmp1, iterTolConverge, useEventStepping, eventTolerance, maxIterCS, subdivisionFactor, subdivisionFactorCS)

            Dim constraintParam, tolerance As Double
            Dim iterationMethodTmp As Integer
            Dim doEnergyIter As Boolean
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.GetTargetForceParameters(sourceLoadCase, constraintParam, iterationMethodTmp, tolerance, doEnergyIter)
            StatusNo = plugin.sapModel.LoadCases.StaticNonlinear.SetTargetForceParameters(destinationLoadCase, constraintParam, iterationMethodTmp, tolerance, doEnergyIter)

        End Sub

        ''' <summary>
        '''   Updates the given load case's scale factors to the scale factors of the given load assignments.
        ''' </summary>
        Public Overrides Sub UpdateScaleFactors(ByRef plugin As CytaBex.cPlugin, ByVal loadCaseName As String, ByVal loadAssigns As LoadAssignmentCollection)

            ' Reads the current loads of loadCaseName so that their types and names are written
            ' back unchanged. Only the factors are replaced.
            Dim assignN As Integer
            Dim loadtype(), loadname() As String
            Dim newsf() As Double

            'ZENLELIX/SAP 2000 OAPI for retrieving load assignments to the selected load case
            plugin.sapModel.LoadCases.StaticNonlinear.GetLoads(loadCaseName, assignN, loadtype, loadname, newsf)

            'update only the load scale factors
            For idx As Integer = 0 To loadAssigns.Data.Length - 1
                ' Writes by position. loadAssigns must be in the case's load order and no longer
                ' than its list. Extra case loads keep their current factors. Example: the case
                ' holds factors 1, 1, 1 and the assignments hold 0.5 and 2, so SetLoads writes
                ' 0.5, 2, 1.
                newsf(idx) = loadAssigns(idx).ScaleFactor
            Next

            'ZENLELIX/SAP 2000 OAPI for updating load scale factors
            plugin.sapModel.LoadCases.StaticNonlinear.SetLoads(loadCaseName, assignN, loadtype, loadname, newsf)

        End Sub

        ''' <summary>
        ''' Returns True only when BaseLoadCaseName in the model has the same number of loads as
        ''' LoadAssignments, each with the same type and name at the same position.
        ''' </summary>
        Public Overrides Function CheckLoadAssignsValidity(ByRef plugin As CytaBex.cPlugin) As Boolean

            Dim loadAssignsTmp As LoadAssignmentCollection
            Dim Tmp0 As Boolean

            loadAssignsTmp = Me.RetrieveLoadAssignments(plugin)
            ' A count mismatch fails the check before any scale factor is touched.
            If loadAssignsTmp.Data.Length <> Me.LoadAssignments.Data.Length Then
                Tmp0 = False
            Else
                For idx As Integer = 0 To loadAssignsTmp.Data.Length - 1
                    ' Uses And, which evaluates both comparisons; both must hold.
                    If loadAssignsTmp(idx).LoadType = Me.LoadAssignments(idx).LoadType And _
                    loadAssignsTmp(idx).LoadName = Me.LoadAssignments(idx).LoadName Then
                        'in this case, scale factors can be updated from current model
                        Me.LoadAssignments(idx).ScaleFactor = loadAssignsTmp(idx).ScaleFactor
                    Else
                        ' Scale factors of earlier matching items have already been overwritten
                        ' when this returns. Example: stored DEAD then LIVE against model DEAD
                        ' then WIND. The DEAD factor is refreshed, then False is returned at index
                        ' 1.
                        Return False
                    End If
                Next

                Tmp0 = True

            End If

            Return Tmp0
        End Function

#End Region ' ILoadOptimizationData Implementations

#Region " Serialization "

        ''' <summary> Writes information necessary to serialize the object to a stream. </summary>
        Public Overrides Sub Serialize(ByVal stream As cWriteStream)

            ' Writes the class version before the base fields; Deserialize reads them in that same
            ' order.
            If stream Is Nothing Then Throw New ArgumentNullException()

            ' (_ClassVersion was not previously written, so it's assumed to be 0 in Deserialize)
            stream.Write("_ClassVersion", 1)

            MyBase.Serialize(stream)

        End Sub
        ''' <summary> Reads information to deserialize the object from a stream. </summary>
        Public Overrides Sub Deserialize(ByVal stream As cReadStream)

            If stream Is Nothing Then Throw New ArgumentNullException()

            Dim objectVersionTmp As Integer
            stream.Read("_ClassVersion", objectVersionTmp)

            Select Case objectVersionTmp
                ' Accepts versions 0 and 1 with the same base read. Raising the version written in
                ' Serialize needs a matching case here, or saved data would be rejected.
                Case Is <= 1
                    MyBase.Deserialize(stream)

                Case Else
                    ' Data written by a newer class version fails here instead of being misread.
                    Throw New ArgumentOutOfRangeException("_ClassVersion", "Unknown class version")
            End Select

        End Sub

#End Region ' Serialization 

    End Class

End Namespace
