' Declares a COM-visible interface for editing points: aligning, changing coordinates, connecting,
' disconnecting and merging. Point lists pass in and out through a ByRef count and a ByRef name
' array.
Imports System.Runtime.InteropServices

<Guid("6EEFE911-22E5-423E-9810-428206F49A3A")> _
Public Interface cEditPoint

    <DispId(1)> Function Align(ByVal MyType As Integer, ByVal Ordinate As Double, ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer

    <DispId(2)> Function ChangeCoordinates(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Integer

    ''' <summary>
    ''' This takes the same inputs as ChangeCoordinates plus an Optional NoRefresh flag defaulting
    ''' to False. It has its own DispId, so both members coexist for callers.
    ''' </summary>
    <DispId(3)> Function ChangeCoordinates_1(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal NoRefresh As Boolean = False) As Integer

    <DispId(4)> Function Connect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer

    <DispId(5)> Function Disconnect(ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer

    <DispId(6)> Function Merge(ByVal MergeTol As Double, ByRef NumberPoints As Integer, ByRef PointName() As String) As Integer

End Interface
