' Declares a read-only query interface over area elements. Every member is Count or a Get call,
' Name is the only ByVal String input, and results come back through ByRef scalars or arrays. The
' load getters share one shape: NumberItems, then AreaName and LoadPat arrays, then load-specific
' arrays, with an optional ItemTypeElm last.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("58ac6cbe-609d-40dc-95f8-38f217688789")> _
Public Interface cAreaElm

    ''' <summary>
    ''' Takes no arguments and returns its Integer result as the function value, unlike GetNameList,
    ''' which returns NumberNames through a ByRef.
    ''' </summary>
    <DispId(1)> _
    Function Count( _
    ) As Integer

    ''' <summary>
    ''' Omitting ItemTypeElm queries with eItemTypeElm.Element. The load getters put it last as an
    ''' Optional, whereas the cAnalysisResults calls require it as the second argument.
    ''' </summary>
    <DispId(2)> _
    Function GetLoadTemperature( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName() As String, _
        ByRef LoadPat() As String, _
        ByRef MyType() As Integer, _
        ByRef Value() As Double, _
        ByRef PatternName() As String, _
        Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element _
    ) As Integer

    <DispId(3)> _
    Function GetLoadUniform( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName() As String, _
        ByRef LoadPat() As String, _
        ByRef CSys() As String, _
        ByRef Dir() As Integer, _
        ByRef Value() As Double, _
        Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element _
    ) As Integer

    <DispId(4)> _
    Function GetLocalAxes( _
        ByVal Name As String, _
        ByRef Ang As Double _
    ) As Integer

    <DispId(5)> _
    Function GetMaterialOverwrite( _
        ByVal Name As String, _
        ByRef PropName As String _
    ) As Integer

    <DispId(6)> _
    Function GetModifiers( _
        ByVal Name As String, _
        ByRef Value() As Double _
    ) As Integer

    ''' <summary>
    ''' Takes no Name. Both parameters are outputs, and because MyName is ByRef the implementation
    ''' can hand back a new array.
    ''' </summary>
    <DispId(7)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName() As String _
    ) As Integer

    <DispId(8)> _
    Function GetObj( _
        ByVal Name As String, _
        ByRef Obj As String _
    ) As Integer

    ''' <summary>
    ''' GetOffsets and GetThickness share one layout: an Integer type, a pattern name, a pattern
    ''' scale factor and a Double array. One routine can unpack either result.
    ''' </summary>
    <DispId(9)> _
    Function GetOffsets( _
        ByVal Name As String, _
        ByRef OffsetType As Integer, _
        ByRef OffsetPattern As String, _
        ByRef OffsetPatternSF As Double, _
        ByRef Offset() As Double _
    ) As Integer

    <DispId(10)> _
    Function GetPoints( _
        ByVal Name As String, _
        ByRef NumberPoints As Integer, _
        ByRef Point() As String _
    ) As Integer

    <DispId(11)> _
    Function GetProperty( _
        ByVal Name As String, _
        ByRef PropName As String _
    ) As Integer

    <DispId(12)> _
    Function GetThickness( _
        ByVal Name As String, _
        ByRef ThicknessType As Integer, _
        ByRef ThicknessPattern As String, _
        ByRef ThicknessPatternSF As Double, _
        ByRef Thickness() As Double _
    ) As Integer

    <DispId(13)> _
    Function GetTransformationMatrix( _
        ByVal Name As String, _
        ByRef Value() As Double _
    ) As Integer

    ''' <summary>
    ''' Returns a CSys array with separate X, Y and Z Double arrays, where GetLoadUniform returns a
    ''' Dir Integer array with one Value array.
    ''' </summary>
    <DispId(14)> _
            Function GetLoadGravity( _
        ByVal Name As String, _
            ByRef NumberItems As Integer, _
            ByRef AreaName() As String, _
            ByRef LoadPat() As String, _
            ByRef CSys() As String, _
            ByRef X() As Double, _
            ByRef Y() As Double, _
            ByRef Z() As Double, _
            Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element _
        ) As Integer

    ''' <summary>
    ''' The only load getter here with no CSys, Dir, MyType, Component or Face array: Value and
    ''' PatternName follow LoadPat directly.
    ''' </summary>
    <DispId(15)> _
        Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
    <DispId(16)> _
    Function GetLoadStrain( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName() As String, _
        ByRef LoadPat() As String, _
        ByRef Component() As Integer, _
        ByRef Value() As Double, _
        ByRef PatternName() As String, _
        Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element _
    ) As Integer

    <DispId(17)> _
    Function GetLoadSurfacePressure( _
        ByVal Name As String, _
        ByRef NumberItems As Integer, _
        ByRef AreaName() As String, _
        ByRef LoadPat() As String, _
        ByRef Face() As Integer, _
        ByRef Value() As Double, _
        ByRef PatternName() As String, _
        Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element _
    ) As Integer

    ''' <summary>
    ''' Returns one Temp and one PatternName as scalars with no count, so it gives a single entry
    ''' for the given Name.
    ''' </summary>
    <DispId(18)> _
    Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer

End Interface
