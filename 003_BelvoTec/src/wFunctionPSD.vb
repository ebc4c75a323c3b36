''' <summary>
''' Adapts an inner object to the cFunctionPSD interface, where each of the four methods forwards
''' its arguments to ObjInner in the same order and returns the inner integer result unchanged. The
''' Get methods receive their results through ByRef parameters that the inner call fills, while the
''' Set methods hand their values to the inner call.
''' </summary>
Friend Class wFunctionPSD
	Inherits cWrapper(Of cFunctionPSD)
	Implements cFunctionPSD

	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub

	''' <summary>
	''' Every parameter after Name is ByRef, so the file settings come back to the caller through
	''' these arguments.
	''' </summary>
	Private Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef FreqTypeInFile As Integer) As Integer Implements cFunctionPSD.GetFromFile
		Return Me.ObjInner.GetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
	End Function

	Private Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef Frequency As Double(), ByRef Value As Double()) As Integer Implements cFunctionPSD.GetUser
		Return Me.ObjInner.GetUser(Name, NumberItems, Frequency, Value)
	End Function

	''' <summary>
	''' When the caller omits NumberFixed and FreqTypeInFile, this wrapper fills them in as 10 and 1
	''' before calling the inner object.
	''' </summary>
	Private Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal FreqTypeInFile As Integer = 1) As Integer Implements cFunctionPSD.SetFromFile
		Return Me.ObjInner.SetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
	End Function

	Private Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef Frequency As Double(), ByRef Value As Double()) As Integer Implements cFunctionPSD.SetUser
		Return Me.ObjInner.SetUser(Name, NumberItems, Frequency, Value)
	End Function
End Class
