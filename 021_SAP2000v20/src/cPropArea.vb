' Declares the COM-visible contract for named area properties. It covers counting, listing,
' renaming and deleting them, reading and writing modifiers, and getting and setting shell, plane,
' Asolid, layered-shell, shell-design and notional-size data. Several Get/Set pairs come in
' numbered editions (_1, _2). Each edition keeps the earlier signature under its own name and
' DispId and adds or reorders parameters, so callers choose the layout they were built for.
' Results come back through ByRef parameters beside an Integer return.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes this interface's COM identity. Adding members keeps it, but existing members and
''' DispIds must stay as declared.
''' </summary>
<Guid("2CFA4C6D-AD55-41FE-9A03-B8805C4EFC1E")> _
Public Interface cPropArea

#Region " Methods "

    <DispId(1)> _
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    ''' <summary>
    ''' PropType is optional and defaults to 0, as in GetNameList. Count returns its number directly
    ''' rather than through a ByRef.
    ''' </summary>
    <DispId(2)> _
    Function Count(Optional ByVal PropType As Integer = 0) As Integer

    <DispId(3)> _
    Function Delete(ByVal Name As String) As Integer

    <DispId(4)> _
    Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

    <DispId(5)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, _
                         Optional ByVal PropType As Integer = 0) As Integer

    ''' <summary>
    ''' Every design value is a ByRef output. SetShellDesign takes the same fields in the same order
    ''' as ByVal inputs.
    ''' </summary>
    <DispId(8)> _
    Function GetShellDesign(ByVal Name As String, ByRef MatProp As String, _
                            ByRef SteelLayoutOption As Integer, _
                            ByRef DesignCoverTopDir1 As Double, ByRef DesignCoverTopDir2 As Double, _
                            ByRef DesignCoverBotDir1 As Double, ByRef DesignCoverBotDir2 As Double) As Integer

    ''' <summary>
    ''' GetShellLayer gives each layer a Boolean Nonlinear. GetShellLayer_1 drops that array and
    ''' adds MyType, S11Type, S22Type and S12Type. It also moves NumIntegrationPts ahead of MatProp,
    ''' so argument lists cannot be reused between the two.
    ''' </summary>
    <DispId(9)> _
    Function GetShellLayer(ByVal Name As String, ByRef NumberLayers As Integer, _
                           ByRef LayerName() As String, ByRef Dist() As Double, _
                           ByRef Thickness() As Double, ByRef MatProp() As String, _
                           ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, _
                           ByRef NumIntegrationPts() As Integer) As Integer

    <DispId(10)> _
    Function GetShellLayer_1(ByVal Name As String, ByRef NumberLayers As Integer, _
                             ByRef LayerName() As String, ByRef Dist() As Double, _
                             ByRef Thickness() As Double, ByRef MyType() As Integer, _
                             ByRef NumIntegrationPts() As Integer, _
                             ByRef MatProp() As String, ByRef MatAng() As Double, _
                             ByRef S11Type() As Integer, ByRef S22Type() As Integer, _
                             ByRef S12Type() As Integer) As Integer

    <DispId(11)> _
    Function GetTypeOAPI(ByVal Name As String, ByRef PropType As Integer) As Integer

    <DispId(12)> _
    Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

    <DispId(15)> _
    Function SetShellDesign(ByVal Name As String, ByVal MatProp As String, ByVal SteelLayoutOption As Integer, ByVal DesignCoverTopDir1 As Double, ByVal DesignCoverTopDir2 As Double, ByVal DesignCoverBotDir1 As Double, ByVal DesignCoverBotDir2 As Double) As Integer

    ''' <summary>
    ''' NumberLayers is ByVal here but ByRef in SetShellLayer_1 and SetShellLayer_2, so those
    ''' editions can write a count back into the caller's variable.
    ''' </summary>
    <DispId(16)> _
    Function SetShellLayer(ByVal Name As String, ByVal NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MatProp() As String, ByRef Nonlinear() As Boolean, ByRef MatAng() As Double, ByRef NumIntegrationPts() As Integer) As Integer

    ''' <summary>
    ''' The array order matches GetShellLayer_1 exactly, so a caller can read layers with one and
    ''' write them with the other unchanged.
    ''' </summary>
    <DispId(17)> _
    Function SetShellLayer_1(ByVal Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer

    ''' <summary>
    ''' GetShell_1 inserts IncludeDrillingDOF after ShellType and otherwise returns the same
    ''' outputs. Code moving between the two must shift every later argument by one.
    ''' </summary>
    <DispId(6)> _
    Function GetShell(ByVal Name As String, ByRef ShellType As Integer, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    <DispId(7)> _
    Function GetShell_1(ByVal Name As String, ByRef ShellType As Integer, ByRef IncludeDrillingDOF As Boolean, ByRef MatProp As String, ByRef MatAng As Double, ByRef Thickness As Double, ByRef Bending As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' MatAng, Arc and Incompatible come back first. CSys, Color, Notes and GUID follow, mirroring
    ''' the order that SetAsolid accepts.
    ''' </summary>
    <DispId(36)> _
    Function GetAsolid(ByVal Name As String, ByRef MatProp As String, ByRef MatAng As Double, ByRef Arc As Double, ByRef Incompatible As Boolean, ByRef CSys As String, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' stype is passed as a String, not an Integer code, both here and in SetNotionalSize.
    ''' </summary>
    <DispId(37)> _
    Function GetNotionalSize(ByVal Name As String, ByRef stype As String, ByRef Value As Double) As Integer

    <DispId(38)> _
    Function GetPlane(ByVal Name As String, ByRef MyType As Integer, ByRef MatProp As String, _
                      ByRef MatAng As Double, ByRef Thickness As Double, ByRef Incompatible As Boolean, _
                      ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' The optional tail defaults CSys to "Global" and Color to -1. SetPlane, SetShell and
    ''' SetShell_1 share the same Color, Notes and GUID defaults.
    ''' </summary>
    <DispId(39)> _
    Function SetAsolid(ByVal Name As String, ByVal MatProp As String, ByVal MatAng As Double, ByVal Arc As Double, ByVal Incompatible As Boolean, Optional ByVal CSys As String = "Global", Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer

    <DispId(40)> _
    Function SetNotionalSize(ByVal Name As String, ByVal stype As String, ByVal Value As Double) As Integer

    <DispId(41)> _
    Function SetPlane(ByVal Name As String, ByVal MyType As Integer, ByVal MatProp As String, ByVal MatAng As Double, ByVal Thickness As Double, ByVal Incompatible As Boolean, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer

    <DispId(13)> _
    Function SetShell(ByVal Name As String, ByVal ShellType As Integer, ByVal MatProp As String, ByVal MatAng As Double, ByVal Thickness As Double, ByVal Bending As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer

    ''' <summary>
    ''' IncludeDrillingDOF is required here and sits right after ShellType, matching GetShell_1.
    ''' </summary>
    <DispId(14)> _
    Function SetShell_1(ByVal Name As String, ByVal ShellType As Integer, ByVal IncludeDrillingDOF As Boolean, ByVal MatProp As String, ByVal MatAng As Double, ByVal Thickness As Double, ByVal Bending As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer

#End Region

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(42)> Function GetShellLayer_2(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer
    ''' <summary>
    ''' Both _2 members extend the _1 layout with a MatBehavior array placed after MatAng. Name
    ''' carries no ByVal or ByRef keyword, which in VB.NET means ByVal.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(43)> Function SetShellLayer_2(Name As String, ByRef NumberLayers As Integer, ByRef LayerName() As String, ByRef Dist() As Double, ByRef Thickness() As Double, ByRef MyType() As Integer, ByRef NumIntegrationPts() As Integer, ByRef MatProp() As String, ByRef MatAng() As Double, ByRef MatBehavior() As Integer, ByRef S11Type() As Integer, ByRef S22Type() As Integer, ByRef S12Type() As Integer) As Integer
End Interface
