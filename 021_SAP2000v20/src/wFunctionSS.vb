' Implements cFunctionSS by passing each call, with its arguments in the same order, to ObjInner
' from the cWrapper base. It returns the inner integer result unchanged; ByRef arguments are
' passed on ByRef, so values written by the inner call reach the caller.
Option Strict Off
Option Explicit On

Friend Class wFunctionSS
    Inherits cWrapper(Of cFunctionSS)
    Implements cFunctionSS

    ''' <summary>
    ''' The caller's current ByRef values go in as they are, and the inner call's outputs come back
    ''' through the same variables.
    ''' </summary>
    Private Function GetFromFile(ByVal [Name] As String, ByRef [FileName] As String, ByRef [HeadLines] As Integer, ByRef [PreChars] As Integer, ByRef [PointsPerLine] As Integer, ByRef [ValueType] As Integer, ByRef [FreeFormat] As Boolean, ByRef [NumberFixed] As Integer, ByRef [FreqTypeInFile] As Integer) As Integer Implements cFunctionSS.GetFromFile
        Return ObjInner.GetFromFile([Name], [FileName], [HeadLines], [PreChars], [PointsPerLine], [ValueType], [FreeFormat], [NumberFixed], [FreqTypeInFile])
    End Function
    Private Function GetUser(ByVal [Name] As String, ByRef [NumberItems] As Integer, ByRef [Frequency]() As Double, ByRef [Value]() As Double) As Integer Implements cFunctionSS.GetUser
        Return ObjInner.GetUser([Name], [NumberItems], [Frequency], [Value])
    End Function
    ''' <summary>
    ''' Omitted optionals become 10 and 1 here and are then passed explicitly.
    ''' </summary>
    Private Function SetFromFile(ByVal [Name] As String, ByVal [FileName] As String, ByVal [HeadLines] As Integer, ByVal [PreChars] As Integer, ByVal [PointsPerLine] As Integer, ByVal [ValueType] As Integer, ByVal [FreeFormat] As Boolean, Optional ByVal [NumberFixed] As Integer = 10, Optional ByVal [FreqTypeInFile] As Integer = 1) As Integer Implements cFunctionSS.SetFromFile
        Return ObjInner.SetFromFile([Name], [FileName], [HeadLines], [PreChars], [PointsPerLine], [ValueType], [FreeFormat], [NumberFixed], [FreqTypeInFile])
    End Function
    ''' <summary>
    ''' NumberItems is copied in, while both arrays are passed on ByRef.
    ''' </summary>
    Private Function SetUser(ByVal [Name] As String, ByVal [NumberItems] As Integer, ByRef [Frequency]() As Double, ByRef [Value]() As Double) As Integer Implements cFunctionSS.SetUser
        Return ObjInner.SetUser([Name], [NumberItems], [Frequency], [Value])
    End Function

    ''' <summary>
    ''' cWrapper decides how this object becomes the wrapped instance.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' cWrapper decides how this channel name is used.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
