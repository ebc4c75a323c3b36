''' <summary>
''' Several members take Name ByRef even though it serves as an input. The callee can therefore
''' replace the caller's string variable, and changing this to ByVal alters the binding seen by
''' clients. Results are loaded in a fixed order. DeleteAllFrameForces runs once before the first
''' load. DeleteFrameForces runs per frame so that no load case or step gets two entries. Then
''' either SetFrameStations or PresetFrameCases runs, and only after that SetFrameForce, which
''' writes at those stations. GetFrameStations reports the stations that were set. In
''' SetFrameForceMultiple, the frame names, load cases and step ranges are passed ByVal. FirstStep
''' and LastStep give one step range per load case. The six force arrays, P, V2, V3, T, M2 and M3,
''' are passed ByRef, as they are in SetFrameForce and GetFrameForce.
''' </summary>
<System.Runtime.InteropServices.Guid("1a5f9d23-bf52-43bb-8b8b-6ac5fce08331")> _
Public Interface cExternalAnalysisResults

		'''Deletes all frame force data in the model.  This function should be called before adding results for the first time so old data will not be included.
		'''Returns zero if all the data are successfully deleted or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(1)> _
		Function DeleteAllFrameForces() As Integer


		#Region"cExternalAnalysisResults specific"
		'''Deletes all previously specified frame force data for the specified frame object. This function should be called before adding results for each frame object, thereby negating any possibility of adding results with multiple entries per load case/step.
		'''Returns zero if the data are successfully specified or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(2)> _
		Function DeleteFrameForces(ByRef Name As String) As Integer

		'''Retrieves all the frame force data for the specified frame object, at the specified location, for the specified load case/step
		'''Returns zero if the data are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(3)> _
		Function GetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef NumberStations As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer

		'''Retrieves the number and location of stations, for a specified frame object. These stations are specified by carrying out a SetFrameForce with each station at which you have results.
		'''Returns zero if the data are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(4)> _
		Function GetFrameStations(ByRef Name As String, ByRef NumberStations As Integer, ByRef ObjSta() As Double) As Integer

		'''Presets the combinations/cases and stations for which you will specify results for this frame object.  This function should be used as an alternative to SetFrameStations.  You use this function to specify the load combinations/cases for which you will specify forces, and ensures uniformity when specifying results for more than one combination/load case/step.
		'''Returns zero if the data are successfully retrieved or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(5)> _
		Function PresetFrameCases(ByRef Name As String, ByVal Count As Integer, ByRef LoadCase() As String) As Integer

		'''Specifies frame force data for the specified frame object, at the specified location, for the specified load case/step.
		'''Returns zero if the data are successfully specified or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(6)> _
		Function SetFrameForce(ByVal Name As String, ByVal LoadCase As String, ByVal StepNum As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer

		'''Specifies the number and location of stations, for which you will specify results. These stations are used by SetFrameForce when specifying the results.
		'''Returns zero if the data are successfully specified or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(7)> _
		Function SetFrameStations(ByRef Name As String, ByRef ObjSta() As Double) As Integer

		'''Specifies frame force data for multiple stations of multiple frame objects for the specified load cases/step range.
		'''Returns zero if the data are successfully specified or nonzero if an error occurs.
		<System.Runtime.InteropServices.DispId(8)> _
		Function SetFrameForceMultiple(ByVal NumberFrameNames As Integer, ByVal FrameName() As String, ByVal NumberLoadCases As Integer, ByVal LoadCase() As String, ByVal FirstStep() As Integer, ByVal LastStep() As Integer, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer

#End Region
End Interface
