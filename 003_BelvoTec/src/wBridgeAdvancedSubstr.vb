' Forwards substructure result and request queries to an inner object and returns its integer
' status unchanged. GetRequestedBents and GetRequestedColumnStations return bent indexes, column
' lists and station lists for a named request, and callers can pass those values into the column
' force and frame queries. All outputs come back through ByRef arguments.
Option Strict Off
Option Explicit On

Friend Class wBridgeAdvancedSubstr
    Inherits cWrapper(Of cBridgeAdvancedSubstr)

    Implements cBridgeAdvancedSubstr


#Region "Interface Functions and Subs"

    ''' <summary>
    ''' BentIndex and ColumnNumber pick one column. NumberResults sizes the Stations, LoadCase, step
    ''' and six force arrays, which line up by index.
    ''' </summary>
    Private Function cBridgeAdvancedSubstr_GetColumnForces(ReqName As String, BentIndex As Integer, ColumnNumber As Integer, ByRef NumberResults As Integer, ByRef Stations() As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBridgeAdvancedSubstr.GetColumnForces
        Return ObjInner.GetColumnForces(ReqName, BentIndex, ColumnNumber, NumberResults, Stations, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    Private Function cBridgeAdvancedSubstr_GetColumnFrame(ReqName As String, BentIndex As Integer, ColumnNumber As Integer, ByRef FrameLabel As String) As Integer Implements cBridgeAdvancedSubstr.GetColumnFrame
        Return ObjInner.GetColumnFrame(ReqName, BentIndex, ColumnNumber, FrameLabel)
    End Function

    ''' <summary>
    ''' BentName and BentIndex are parallel arrays sized by NumberBents.
    ''' </summary>
    Private Function cBridgeAdvancedSubstr_GetRequestedBents(ReqName As String, ByRef NumberBents As Integer, ByRef BentName() As String, ByRef BentIndex() As Integer) As Integer Implements cBridgeAdvancedSubstr.GetRequestedBents
        Return ObjInner.GetRequestedBents(ReqName, NumberBents, BentName, BentIndex)
    End Function

    ''' <summary>
    ''' RangeIndex picks one requested range. It returns that range's column and station lists and a
    ''' single ResistanceProperty name.
    ''' </summary>
    Private Function cBridgeAdvancedSubstr_GetRequestedColumnStations(ReqName As String, RangeIndex As Integer, ByRef NumberColumns As Integer, ByRef ColumnList() As Integer, ByRef NumberStations As Integer, ByRef StationList() As Integer, ByRef ResistanceProperty As String) As Integer Implements cBridgeAdvancedSubstr.GetRequestedColumnStations
        Return ObjInner.GetRequestedColumnStations(ReqName, RangeIndex, NumberColumns, ColumnList, NumberStations, StationList, ResistanceProperty)
    End Function

#End Region

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
