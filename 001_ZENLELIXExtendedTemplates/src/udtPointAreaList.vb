Option Explicit On
''' <summary>
''' Arrays are Nothing until dimensioned; AreaCount is stored separately from their lengths.
''' </summary>
Public Structure udtPointAreaList
    Dim AreaCount As Integer
    Dim AreaID() As Integer 'AreaID
    Dim AreaPtID() As Integer 'PtID on AreaID element
End Structure
