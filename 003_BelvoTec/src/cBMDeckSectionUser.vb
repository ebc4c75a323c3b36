' Declares the COM contract for a user-defined deck section made of named polygons placed relative
' to an insertion point. GetPolygonNameList returns parallel arrays of names, types and point
' counts, which a caller uses to size and request each polygon through GetPolygon. Polygons are
' created with AddNewPolygon, which takes a PolygonType, and replaced with SetPolygon, which does
' not; DeletePolygon removes one by name. Every member returns an Integer.
Imports System.Runtime.InteropServices

<Guid("731329fe-6da0-47da-a9ef-d943058dbae9")> _
Public Interface cBMDeckSectionUser

    <DispId(1)> _
    Function GetInsertionPoint( _
        ByVal Name As String, _
    ByRef X As Double, _
    ByRef Y As Double) _
    As Integer

    <DispId(2)> _
    Function SetInsertionPoint( _
        ByVal Name As String, _
    ByVal X As Double, _
    ByVal Y As Double) _
    As Integer

    <DispId(3)> _
    Function GetPolygonNameList( _
        ByVal Name As String, _
    ByRef NumberPolygonNames As Integer, _
    ByRef PolygonName() As String, _
    ByRef PolygonType() As Integer, _
    ByRef NumberPolygonPoints() As Integer) _
    As Integer

    ''' <summary>
    ''' X, Y and Radius are parallel arrays with one entry per point, and NumberPoints gives how
    ''' many entries are used.
    ''' </summary>
    <DispId(4)> _
    Function GetPolygon( _
        ByVal Name As String, _
    ByVal PolygonName As String, _
    ByRef PolygonType As Integer, _
    ByRef Material As String, _
    ByRef NumberPoints As Integer, _
    ByRef X() As Double, _
    ByRef Y() As Double, _
    ByRef Radius() As Double) _
    As Integer

    <DispId(5)> _
    Function SetPolygon( _
        ByVal Name As String, _
    ByVal PolygonName As String, _
    ByVal Material As String, _
    ByVal NumberPoints As Integer, _
    ByRef X() As Double, _
    ByRef Y() As Double, _
    ByRef Radius() As Double) _
    As Integer

    <DispId(6)> _
    Function DeletePolygon( _
        ByVal Name As String, _
    ByVal PolygonName As String) _
    As Integer

    <DispId(7)> _
    Function GetBaseMaterial( _
        ByVal Name As String, _
    ByRef BaseMaterial As String) _
    As Integer

    ''' <summary>
    ''' BaseMaterial belongs to the section as a whole and is separate from each polygon's Material.
    ''' </summary>
    <DispId(8)> _
    Function SetBaseMaterial( _
        ByVal Name As String, _
    ByVal BaseMaterial As String) _
    As Integer

    <DispId(9)> _
    Function AddNewPolygon( _
        ByVal Name As String, _
    ByVal PolygonName As String, _
    ByVal PolygonType As Integer, _
    ByVal Material As String, _
    ByVal NumberPoints As Integer, _
    ByRef X() As Double, _
    ByRef Y() As Double, _
    ByRef Radius() As Double) _
    As Integer

End Interface
