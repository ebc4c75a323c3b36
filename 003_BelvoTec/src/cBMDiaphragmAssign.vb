' Declares the COM contract for placing diaphragm properties along the spans of a named object,
' each placement identified by a span name and a distance along that span. Count returns those two
' keys as parallel arrays, and Delete, Move, GetOneDiaphragm and SetOneDiaphragm take them back to
' select one placement. GetAllDiaphragms returns every field of every placement at once. Every
' member returns an Integer.
Imports System.Runtime.InteropServices
<Guid("33248109-ba76-457a-b5df-59fa0703dc19")> _
Public Interface cBMDiaphragmAssign
    <DispId(1)> _
    Function Count(ByVal Name As String, _
    ByRef NumberDiaphragms As Integer, _
    ByRef SpanName() As String, _
    ByRef DiaphragmDistance() As Double) _
    As Integer

    ''' <summary>
    ''' AddNew and Move report problems through a ByRef ErrorMessage in addition to the Integer
    ''' result.
    ''' </summary>
    <DispId(2)> _
    Function AddNew(ByVal Name As String, _
    ByVal SpanName As String, _
    ByVal DiaphragmDistance As Double, _
    ByVal DiaphragmProperty As String, _
    ByVal Location As Integer, _
    ByVal GirderNumber As Integer, _
    ByVal Bearing As String, _
    ByVal ReferenceLine As Integer, _
    ByRef ErrorMessage As String) _
    As Integer

    <DispId(3)> _
    Function Delete(ByVal Name As String, _
    ByVal SpanName As String, _
    ByVal DiaphragmDistance As Double) _
    As Integer

    ''' <summary>
    ''' DeleteAll is limited to the one span named by SpanName.
    ''' </summary>
    <DispId(4)> _
    Function DeleteAll(ByVal Name As String, _
    ByVal SpanName As String) _
    As Integer

    ''' <summary>
    ''' NewDiaphragmDistance replaces DiaphragmDistance, so once the move is applied, the old
    ''' distance no longer identifies the placement.
    ''' </summary>
    <DispId(5)> _
    Function Move(ByVal Name As String, _
    ByVal SpanName As String, _
    ByVal DiaphragmDistance As Double, _
    ByVal NewDiaphragmDistance As Double, _
    ByRef ErrorMessage As String) _
    As Integer

    <DispId(6)> _
    Function GetOneDiaphragm(ByVal Name As String, _
    ByVal SpanName As String, _
    ByVal DiaphragmDistance As Double, _
    ByRef DiaphragmProperty As String, _
    ByRef Location As Integer, _
    ByRef GirderNumber As Integer, _
    ByRef Bearing As String, _
    ByRef ReferenceLine As Integer) _
    As Integer

    <DispId(7)> _
    Function SetOneDiaphragm(ByVal Name As String, _
    ByVal SpanName As String, _
    ByVal DiaphragmDistance As Double, _
    ByVal DiaphragmProperty As String, _
    ByVal Location As Integer, _
    ByVal GirderNumber As Integer, _
    ByVal Bearing As String, _
    ByVal ReferenceLine As Integer) _
    As Integer

    ''' <summary>
    ''' All seven output arrays are parallel and filled to NumberDiaphragms entries.
    ''' </summary>
    <DispId(8)> _
    Function GetAllDiaphragms(ByVal Name As String, _
    ByRef NumberDiaphragms As Integer, _
    ByRef SpanName() As String, _
    ByRef DiaphragmDistance() As Double, _
    ByRef DiaphragmProperty() As String, _
    ByRef Location() As Integer, _
    ByRef GirderNumber() As Integer, _
    ByRef Bearing() As String, _
    ByRef ReferenceLine() As Integer) _
    As Integer

End Interface
