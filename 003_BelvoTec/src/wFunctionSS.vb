' Implements the cFunctionSS interface by passing each call, with its arguments unchanged, to the
' inner object reached through ObjInner from the cWrapper base, and returns that object's integer
' result as-is. The Get methods take their outputs ByRef, so values the inner call writes reach
' the caller. The Set methods pass their inputs on. The inner object and a version number are
' given once, to the constructor.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Every member is Private with an Implements clause, so callers reach it only through a
''' cFunctionSS reference.
''' </summary>
Friend Class wFunctionSS
    Inherits cWrapper(Of cFunctionSS)
    Implements cFunctionSS

    Private Function GetFromFile(ByVal Name As String, _
                                ByRef FileName As String, _
                                ByRef HeadLines As Integer, _
                                ByRef PreChars As Integer, _
                                ByRef PointsPerLine As Integer, _
                                ByRef ValueType As Integer, _
                                ByRef FreeFormat As Boolean, _
                                ByRef NumberFixed As Integer, _
                                ByRef FreqTypeInFile As Integer) As Integer _
                                Implements cFunctionSS.GetFromFile
        ' Each ByRef argument is handed on directly, so whatever the inner GetFromFile stores into
        ' it is what the caller sees afterwards.
        GetFromFile = ObjInner.GetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
    End Function

    Private Function GetUser(ByVal Name As String, _
                            ByRef NumberItems As Integer, _
                            ByRef Frequency As Double(), _
                            ByRef Value As Double()) As Integer _
                            Implements cFunctionSS.GetUser
        ' Frequency and Value are ByRef, which lets the inner call assign whole new arrays rather
        ' than only fill the caller's existing ones.
        GetUser = ObjInner.GetUser(Name, NumberItems, Frequency, Value)
    End Function

    Private Function SetFromFile(ByVal Name As String, _
                                ByVal FileName As String, _
                                ByVal HeadLines As Integer, _
                                ByVal PreChars As Integer, _
                                ByVal PointsPerLine As Integer, _
                                ByVal ValueType As Integer, _
                                ByVal FreeFormat As Boolean, _
                                Optional ByVal NumberFixed As Integer = 10, _
                                Optional ByVal FreqTypeInFile As Integer = 1) As Integer _
                                Implements cFunctionSS.SetFromFile
        ' When a caller omits them, NumberFixed arrives as 10 and FreqTypeInFile as 1, and those
        ' values are forwarded like any other.
        SetFromFile = ObjInner.SetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, FreqTypeInFile)
    End Function

    Private Function SetUser(ByVal Name As String, _
                            ByVal NumberItems As Integer, _
                            ByRef Frequency As Double(), _
                            ByRef Value As Double()) As Integer _
                            Implements cFunctionSS.SetUser
        SetUser = ObjInner.SetUser(Name, NumberItems, Frequency, Value)
    End Function

#Region "Deprecated"
#End Region

    ''' <summary>
    ''' Both arguments go straight to the cWrapper constructor; nothing else is set up here.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)

        MyBase.New(objInner, version)

    End Sub

End Class
