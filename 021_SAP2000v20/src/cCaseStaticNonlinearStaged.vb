' Declares the COM-visible contract for reading and writing the settings of a named staged
' nonlinear static analysis case, picked by the Name string that most members take first. Get
' members hand values back through ByRef parameters, and the matching Set members take the same
' values as inputs. Every member returns an Integer. Stages are described in two layers: the stage
' definitions give per-stage Duration and Comment arrays, and the stage data lists the operations
' inside one numbered Stage.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' COM clients identify this interface by its Guid, so the value has to stay fixed for already
''' compiled clients to keep binding to it.
''' </summary>
<Guid("c994939d-1193-4040-a3c4-93abeed32134")> _
Public Interface cCaseStaticNonlinearStaged

	<DispId(1)> _
	Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer

	<DispId(2)> _
	Function GetHingeUnloading(ByVal Name As String, ByRef UnloadType As Integer) As Integer

	<DispId(3)> _
	Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer

	<DispId(4)> _
	Function GetMaterialNonlinearity(ByVal Name As String, ByRef TimeDepMatProp As Boolean) As Integer

	<DispId(5)> _
	Function GetResultsSaved(ByVal Name As String, ByRef StagedSaveOption As Integer, ByRef StagedMinSteps As Integer, ByRef StagedMinStepsTD As Integer) As Integer

	''' <summary>
	''' All ten solution-control values come back in one call, and SetSolControlParameters takes
	''' them in the same order with none optional, so changing a single value means reading all ten
	''' and passing every one back.
	''' </summary>
	<DispId(6)> _
	Function GetSolControlParameters(ByVal Name As String, ByRef MaxTotalSteps As Integer, ByRef MaxFailedSubSteps As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer

	''' <summary>
	''' Stage selects which stage of case Name to read. NumberOperations comes back together with
	''' six arrays: Operation, GroupName, Age, LoadType, LoadName and SF.
	''' </summary>
	<DispId(7)> _
	Function GetStageData(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef GroupName() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer

	''' <summary>
	''' Replaces GroupName with the ObjectType/ObjectName pair and LoadType/LoadName with
	''' MyType/MyName. Age stays an Integer array.
	''' </summary>
	<DispId(8)> _
	Function GetStageData_1(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Integer, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer

	<DispId(9)> _
	Function GetStageDefinitions(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Integer, ByRef Comment() As String) As Integer

	''' <summary>
	''' Adds the Output Boolean array and the OutputName array to the GetStageDefinitions outputs,
	''' placed between Duration and Comment.
	''' </summary>
	<DispId(10)> _
	Function GetStageDefinitions_1(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Integer, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer

	<DispId(11)> _
	Function GetTargetForceParameters(ByVal Name As String, ByRef TolConvF As Double, ByRef MaxIter As Integer, ByRef AccelFact As Double, ByRef NoStop As Boolean) As Integer

	<DispId(12)> _
	Function SetCase(ByVal Name As String) As Integer

	<DispId(13)> _
	Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer

	<DispId(14)> _
	Function SetHingeUnloading(ByVal Name As String, ByVal UnloadType As Integer) As Integer

	<DispId(15)> _
	Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer

	<DispId(16)> _
	Function SetMaterialNonlinearity(ByVal Name As String, ByVal TimeDepMatProp As Boolean) As Integer

	''' <summary>
	''' Both step counts are optional and default to 1, so SetResultsSaved(Name, opt) is the same
	''' call as SetResultsSaved(Name, opt, 1, 1).
	''' </summary>
	<DispId(17)> _
	Function SetResultsSaved(ByVal Name As String, ByVal StagedSaveOption As Integer, Optional ByVal StagedMinSteps As Integer = 1, Optional ByVal StagedMinStepsTD As Integer = 1) As Integer

	<DispId(18)> _
	Function SetSolControlParameters(ByVal Name As String, ByVal MaxTotalSteps As Integer, ByVal MaxFailedSubSteps As Integer, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer

	''' <summary>
	''' Stage and NumberOperations are passed by value while the arrays are ByRef, so the
	''' implementation receives the caller's array variables and is able to reassign them.
	''' </summary>
	<DispId(19)> _
	Function SetStageData(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef GroupName() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer

	<DispId(20)> _
	Function SetStageData_1(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Integer, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer

	<DispId(21)> _
	Function SetStageDefinitions(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Integer, ByRef Comment() As String) As Integer

	<DispId(22)> _
	Function SetStageDefinitions_1(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Integer, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer

	<DispId(23)> _
	Function SetTargetForceParameters(ByVal Name As String, ByVal TolConvF As Double, ByVal MaxIter As Integer, ByVal AccelFact As Double, ByVal NoStop As Boolean) As Integer

	<DispId(25)> _
	Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer

	<DispId(26)> _
	Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer

	''' <summary>
	''' Same layout as GetStageData_1 except that Age is Double. An age of 2.5 can therefore come
	''' back here, which the Integer Age of _1 cannot hold.
	''' </summary>
	<DispId(27)> _
	Function GetStageData_2(ByVal Name As String, ByRef Stage As Integer, ByRef NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Double, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer

	''' <summary>
	''' Matches GetStageDefinitions_1 but returns Duration as Double instead of Integer.
	''' </summary>
	<DispId(28)> _
	Function GetStageDefinitions_2(ByVal Name As String, ByRef NumberStages As Integer, ByRef Duration() As Double, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer

	<DispId(29)> _
	Function SetStageData_2(ByVal Name As String, ByVal Stage As Integer, ByVal NumberOperations As Integer, ByRef Operation() As Integer, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Age() As Double, ByRef MyType() As String, ByRef MyName() As String, ByRef SF() As Double) As Integer

	<DispId(30)> _
	Function SetStageDefinitions_2(ByVal Name As String, ByVal NumberStages As Integer, ByRef Duration() As Double, ByRef Output() As Boolean, ByRef OutputName() As String, ByRef Comment() As String) As Integer
	''' <summary>
	''' This member takes no case Name, and its DispId 24 is declared after 30. Late-bound COM calls
	''' dispatch by the ID number, not by declaration position, so the order is free but the number
	''' must not change.
	''' </summary>
	<DispId(24)>
	Function GetValidOperations(ByRef NumberOperations As Integer, ByRef OperationFlag() As Integer) As Integer
End Interface
