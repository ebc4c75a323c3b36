' Declares the COM-visible contract for reading and assigning one function's data, either as a
' file description or as user-entered frequency and value pairs.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("1cfa8aec-888c-4808-a308-6d5a64773d86")> _
Public Interface cFunctionPSD
    ''' <summary>
    ''' Returns ByRef the same settings, in the same order, that SetFromFile accepts.
    ''' </summary>
    <DispId(1)>
    Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef FreqTypeInFile As Integer) As Integer

    <DispId(2)>
    Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer

    ''' <summary>
    ''' Omitting the last two arguments sends NumberFixed 10 and FreqTypeInFile 1.
    ''' </summary>
    <DispId(3)>
    Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal FreqTypeInFile As Integer = 1) As Integer

    ''' <summary>
    ''' NumberItems is passed ByVal, while the Frequency and Value arrays are ByRef.
    ''' </summary>
    <DispId(4)>
    Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer

End Interface
