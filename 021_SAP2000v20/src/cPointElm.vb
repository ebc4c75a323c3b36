' Declares the COM-visible contract for reading analysis point elements by name. It counts the
' elements and their assignments, reads coordinates in Cartesian, cylindrical or spherical form,
' and reads restraints, springs, loads, constraints, connectivity and pattern values. Every member
' returns an Integer and passes its real results back through ByRef parameters, so the caller
' supplies variables or arrays and reads them after the call. Only counters and getters are
' declared; no member here writes to a point element.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes this interface's COM identity. Changing it makes the interface a different type
''' to every client built against it.
''' </summary>
<Guid("3EDDBCC2-81EC-4500-B9FF-575D59B5D093")> _
Public Interface cPointElm

#Region " Methods "

    ''' <summary>
    ''' Count returns its number directly. The other Count members below instead hand their number
    ''' back through a ByRef Count and return a separate Integer, so callers must read the
    ''' parameter, not the return value.
    ''' </summary>
    <DispId(1)> _
    Function Count() As Integer

    <DispId(2)> _
    Function CountConstraint(ByRef Count As Integer, Optional ByVal Name As String = "") As Integer

    <DispId(3)> _
    Function CountLoadDispl(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer

    <DispId(4)> _
    Function CountLoadForce(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer

    <DispId(5)> _
    Function CountRestraint() As Integer

    <DispId(6)> _
    Function CountSpring() As Integer

    ''' <summary>
    ''' ObjectType, ObjectName and PointNumber are ByRef arrays, so the implementation can replace
    ''' them with arrays it sized itself. NumberItems comes back alongside them, telling the caller
    ''' how many entries to read.
    ''' </summary>
    <DispId(7)> _
    Function GetConnectivity(ByVal Name As String, ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String, ByRef PointNumber() As Integer) As Integer

    ''' <summary>
    ''' ItemTypeElm is typed eItemTypeElm and defaults to eItemTypeElm.Element. The matching
    ''' cPointObj members take eItemType with a default of eItemType.Objects instead, so arguments
    ''' cannot be passed between the two interfaces unchanged.
    ''' </summary>
    <DispId(8)> _
    Function GetConstraint(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef ConstraintName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

    ''' <summary>
    ''' Omitting CSys passes "Global". The cylindrical and spherical getters below use the same
    ''' default.
    ''' </summary>
    <DispId(9)> _
    Function GetCoordCartesian(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer

    <DispId(10)> _
    Function GetLoadDispl(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

    <DispId(11)> _
    Function GetLoadForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

    ''' <summary>
    ''' This version returns only A, B and C. The cPointObj counterpart also returns an Advanced
    ''' flag, so code that is shared between the two must not expect that flag here.
    ''' </summary>
    <DispId(12)> _
    Function GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double) As Integer

    <DispId(13)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    <DispId(14)> _
    Function GetObj(ByVal Name As String, ByRef Obj As String, ByRef ObjType As Integer) As Integer

    <DispId(15)> _
    Function GetPatternValue(ByVal Name As String, ByVal PatternName As String, ByRef Value As Double) As Integer

    <DispId(16)> _
    Function GetRestraint(ByVal Name As String, ByRef Value() As Boolean) As Integer

    <DispId(17)> _
    Function GetSpring(ByVal Name As String, ByRef K() As Double) As Integer

    <DispId(18)> _
    Function GetSpringCoupled(ByVal Name As String, ByRef K() As Double) As Integer

    <DispId(19)> _
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

    <DispId(20)> _
    Function IsSpringCoupled(ByVal Name As String, ByRef IsCoupled As Boolean) As Integer

    <DispId(21)> _
    Function GetCoordCylindrical(ByVal Name As String, _
                                 ByRef R As Double, _
                                 ByRef Theta As Double, _
                                 ByRef Z As Double, _
                                 Optional ByVal CSys As String = "Global") As Integer

    <DispId(22)> _
    Function GetCoordSpherical(ByVal Name As String, _
                               ByRef R As Double, _
                               ByRef A As Double, _
                               ByRef B As Double, _
                               Optional ByVal CSys As String = "Global") As Integer

    <DispId(23)> _
    Function GetMergeNumber(ByVal Name As String, ByRef MergeNumber As Integer) As Integer

#End Region

End Interface
