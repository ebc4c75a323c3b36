' Declares the COM interface for querying area elements: their count and names, the owning object,
' local axes, material, modifiers, offsets, points, property, thickness, transformation matrix and
' assigned loads. Every member returns an Integer and passes data back through ByRef parameters.
' All six load getters share one shape: a Name, a ByRef NumberItems count, AreaName and LoadPat
' arrays, then load-specific arrays, then an Optional ItemTypeElm.
Imports System.Runtime.InteropServices

<Guid("149a6727-4014-4af3-91fb-ac2a82210ece")> _
Public Interface cAreaElm
  <DispId(1)> _
  Function Count() As Integer
  ''' <summary>
  ''' When ItemTypeElm is omitted, eItemTypeElm.Element is passed. A caller wanting any other mode
  ''' must pass it explicitly, and the same holds for every load getter here.
  ''' </summary>
  <DispId(2)> _
    Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  ''' <summary>
  ''' This method returns a CSys string array and an Integer Dir array beside Value, with no
  ''' PatternName array.
  ''' </summary>
  <DispId(3)> _
    Function GetLoadUniform(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  <DispId(4)> _
    Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double) As Integer
  <DispId(5)> _
    Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer
  <DispId(6)> _
    Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer
  ''' <summary>
  ''' This method returns a count in NumberNames and the names in MyName.
  ''' </summary>
  <DispId(7)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
  <DispId(8)> _
    Function GetObj(ByVal Name As String, ByRef Obj As String) As Integer
  ''' <summary>
  ''' GetOffsets and GetThickness have the same layout: an Integer type, a pattern name, a Double
  ''' pattern scale factor, and a Double array.
  ''' </summary>
  <DispId(9)> _
    Function GetOffsets(ByVal Name As String, ByRef OffsetType As Integer, ByRef OffsetPattern As String, ByRef OffsetPatternSF As Double, ByRef Offset() As Double) As Integer
  <DispId(10)> _
    Function GetPoints(ByVal Name As String, ByRef NumberPoints As Integer, ByRef Point() As String) As Integer
  <DispId(11)> _
    Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer
  <DispId(12)> _
    Function GetThickness(ByVal Name As String, ByRef ThicknessType As Integer, ByRef ThicknessPattern As String, ByRef ThicknessPatternSF As Double, ByRef Thickness() As Double) As Integer
  <DispId(13)> _
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer
  ''' <summary>
  ''' The gravity values are split into X, Y and Z arrays next to a CSys array.
  ''' </summary>
  <DispId(14)> _
    Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  <DispId(15)> _
    Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  <DispId(16)> _
    Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  ''' <summary>
  ''' Face is an Integer array here, sitting where Component sits in GetLoadStrain and MyType in
  ''' GetLoadTemperature.
  ''' </summary>
  <DispId(17)> _
    Function GetLoadSurfacePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef AreaName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
  ''' <summary>
  ''' Temp and PatternName are single values rather than arrays, and this method takes no
  ''' ItemTypeElm.
  ''' </summary>
  <DispId(18)> _
    Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
End Interface
