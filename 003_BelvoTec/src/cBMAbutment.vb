Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Abutments are addressed by a name string. Count returns the number directly, while the other
''' members return an Integer status and pass data through ByRef arguments. AddNew and AddCopy
''' take Name ByRef, so the name in force after the call is read back from that argument.
''' GetAbutment and SetAbutment carry the same seven fields in the same order.
''' </summary>
<Guid("b887c366-7d7a-45b1-aaeb-c24486a611c9")> _
Public Interface cBMAbutment

    ' Get number of defined abutments
    <DispId(1)> Function Count() As Integer

    ' Get abutment names
    <DispId(2)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ' Delete abutment
    <DispId(3)> Function Delete(ByVal Name As String) As Integer

    ' Change name of abutment
    <DispId(4)> Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    ' Add new (default) abutment
    <DispId(5)> Function AddNew(ByRef Name As String) As Integer

    ' Add copy of abutment
    <DispId(6)> Function AddCopy(ByRef Name As String, ByVal AbutmentToCopy As String) As Integer

    ' Get general data for abutment 
    <DispId(7)> Function GetAbutment(ByVal Name As String, ByRef SuperConnection As Integer, ByRef DistanceFromBridgeEnd As Double, ByRef FoundationProperty As String, ByRef SubstructureType As Integer, ByRef BeamProperty As String, ByRef BeamLength As Double) As Integer

    ' Set general data for abutment 
    <DispId(8)> Function SetAbutment(ByVal Name As String, ByVal SuperConnection As Integer, ByVal DistanceFromBridgeEnd As Double, ByVal FoundationProperty As String, ByVal SubstructureType As Integer, ByVal BeamProperty As String, ByVal BeamLength As Double) As Integer

End Interface
