' Forwards PSD function calls to the inner cFunctionPSD object and returns its integer status
' unchanged. Getters hand back file-reading settings or frequency and value pairs through ByRef
' parameters, and setters pass their inputs straight on without any checking here.
Option Strict Off
Option Explicit On
Friend Class wFunctionPSD
    Inherits cWrapper(Of cFunctionPSD)
    Implements cFunctionPSD

	Public Function GetFromFile(Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef FreqTypeInFile As Integer) As Integer Implements cFunctionPSD.GetFromFile
		GetFromFile = ObjInner.GetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
	End Function

	Public Function GetUser(Name As String, ByRef NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer Implements cFunctionPSD.GetUser
		GetUser = ObjInner.GetUser(Name, NumberItems, Frequency, Value)
	End Function

	''' <summary>
	''' When NumberFixed or FreqTypeInFile is omitted, the defaults 10 and 1 are filled in at the
	''' call site and forwarded, so the inner method always receives explicit values.
	''' </summary>
	Public Function SetFromFile(Name As String, FileName As String, HeadLines As Integer, PreChars As Integer, PointsPerLine As Integer, ValueType As Integer, FreeFormat As Boolean, Optional NumberFixed As Integer = 10, Optional FreqTypeInFile As Integer = 1) As Integer Implements cFunctionPSD.SetFromFile
		SetFromFile = ObjInner.SetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
	End Function

	''' <summary>
	''' Frequency and Value are inputs but are declared ByRef, so any change the inner call makes to
	''' them reaches the caller's arrays.
	''' </summary>
	Public Function SetUser(Name As String, NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer Implements cFunctionPSD.SetUser
		SetUser = ObjInner.SetUser(Name, NumberItems, Frequency, Value)
	End Function

	Sub New(objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Sub New(channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
