' Declares the COM-visible contract for named functions: renaming, converting, counting, deleting,
' listing, type lookup and value retrieval. Read-only properties hand out the cFunctionRS,
' cFunctionTH, cFunctionPSD and cFunctionSS interfaces for work specific to each function type.
Option Strict On
Option Explicit On


Imports System.Runtime.InteropServices

<Guid("cddf0775-0799-4fd8-8729-90a0978b5cc4")> _
Public Interface cFunction
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    <DispId(2)>
    Function ConvertToUser(ByVal Name As String) As Integer

    ''' <summary>
    ''' FuncType is an Integer defaulting to 0, the same default GetNameList uses.
    ''' </summary>
    <DispId(3)>
    Function Count(Optional ByVal FuncType As Integer = 0) As Integer

    <DispId(4)>
    Function Delete(ByVal Name As String) As Integer

    ''' <summary>
    ''' Read-only, so callers reach the sub-interface through this property and cannot assign a
    ''' different one.
    ''' </summary>
    <DispId(5)>
    ReadOnly Property FuncRS() As cFunctionRS

    <DispId(6)>
    ReadOnly Property FuncTH() As cFunctionTH

    <DispId(7)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal FuncType As Integer = 0) As Integer

    <DispId(12)>
    Function GetTypeOAPI(ByVal Name As String, ByRef FuncType As Integer, ByRef AddType As Integer) As Integer

    ''' <summary>
    ''' MyTime and Value come back as parallel arrays, sized by NumberItems.
    ''' </summary>
    <DispId(9)>
    Function GetValues(ByVal Name As String, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer

    <DispId(10)>
    ReadOnly Property FuncPSD() As cFunctionPSD

    <DispId(11)>
    ReadOnly Property FuncSS() As cFunctionSS

End Interface
