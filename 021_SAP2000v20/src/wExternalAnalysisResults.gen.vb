' Adapts an inner object to the cExternalAnalysisResults interface by forwarding each call, with
' its arguments unchanged, to ObjInner from the cWrapper base. Each inner call's integer status is
' returned unchanged. Array and name arguments keep their ByRef passing, so anything the inner
' call fills or changes reaches the caller.
Option Explicit On
Option Strict On

Friend Class wExternalAnalysisResults
	Inherits cWrapper(Of cExternalAnalysisResults)
	Implements cExternalAnalysisResults

	#Region "Methods"


		Private Function DeleteAllFrameForces() As Integer Implements cExternalAnalysisResults.DeleteAllFrameForces
			Return ObjInner.DeleteAllFrameForces()
		End Function
		''' <summary>
		''' Name is passed ByRef, so any change the inner call makes to it is visible to the caller.
		''' </summary>
		Private Function DeleteFrameForces(ByRef Name As String) As Integer Implements cExternalAnalysisResults.DeleteFrameForces
			Return ObjInner.DeleteFrameForces(Name)
		End Function
		''' <summary>
		''' NumberStations and the six force arrays are outputs filled by the inner call. No length
		''' checks are made at this layer.
		''' </summary>
		Private Function GetFrameForce(Name As String, LoadCase As String, StepNum As Integer, ByRef NumberStations As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.GetFrameForce
			Return ObjInner.GetFrameForce(Name, LoadCase, StepNum, NumberStations, P, V2, V3, T, M2, M3)
		End Function
		Private Function GetFrameStations(ByRef Name As String, ByRef NumberStations As Integer, ByRef ObjSta() As Double) As Integer Implements cExternalAnalysisResults.GetFrameStations
			Return ObjInner.GetFrameStations(Name, NumberStations, ObjSta)
		End Function
		Private Function PresetFrameCases(ByRef Name As String, Count As Integer, ByRef LoadCase() As String) As Integer Implements cExternalAnalysisResults.PresetFrameCases
			Return ObjInner.PresetFrameCases(Name, Count, LoadCase)
		End Function
		Private Function SetFrameForce(Name As String, LoadCase As String, StepNum As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.SetFrameForce
			Return ObjInner.SetFrameForce(Name, LoadCase, StepNum, P, V2, V3, T, M2, M3)
		End Function
		Private Function SetFrameStations(ByRef Name As String, ByRef ObjSta() As Double) As Integer Implements cExternalAnalysisResults.SetFrameStations
			Return ObjInner.SetFrameStations(Name, ObjSta)
		End Function

		''' <summary>
		''' Handles many frames and load cases in one call. The counts and arrays are forwarded as
		''' given, without checking them against each other.
		''' </summary>
		Private Function SetFrameForceMultiple(NumberFrameNames As Integer, FrameName() As String, NumberLoadCases As Integer, LoadCase() As String, FirstStep() As Integer, LastStep() As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cExternalAnalysisResults.SetFrameForceMultiple
			Return ObjInner.SetFrameForceMultiple(NumberFrameNames, FrameName, NumberLoadCases, LoadCase, FirstStep, LastStep, P, V2, V3, T, M2, M3)
		End Function

	#End Region


	#Region "Constructors"

		''' <summary>
		''' Wraps an object that already exists.
		''' </summary>
		Public Sub New(objInner As Object)
			MyBase.New(objInner)
		End Sub

		''' <summary>
		''' Builds the wrapper from a channel name instead of an object.
		''' </summary>
		Public Sub New(channelName As String)
			MyBase.New(channelName)
		End Sub

	#End Region

End Class
