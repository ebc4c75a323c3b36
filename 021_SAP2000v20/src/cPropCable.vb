' Declares the COM-visible contract for named cable properties, covering renaming, counting,
' deletion, listing, modifiers and the core property record. Every result except Count's is passed
' back through ByRef parameters.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("768AB05D-DF80-459B-85CE-0FAD91CA5D9D")> _
Public Interface cPropCable

#Region " Methods "

    <DispId(1)> _
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    <DispId(2)> _
    Function Count() As Integer

    <DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <DispId(4)> _
    Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

    <DispId(5)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <DispId(6)> _
    Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef Area As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    <DispId(7)> _
    Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

    ''' <summary>
    ''' SetProp takes the fields GetProp returns, in the same order. Color, Notes and GUID are
    ''' optional, and Color defaults to -1.
    ''' </summary>
    <DispId(8)> _
    Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal Area As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer

#End Region

End Interface
