' Declares the COM-visible contract for point objects. It covers creating them from Cartesian,
' cylindrical or spherical coordinates, and renaming, selecting, grouping and tagging them with
' GUIDs. It also covers getting, setting, counting and deleting their restraints, springs, masses,
' constraints, panel zones, pattern values, loads, merge numbers and local axes. Each member
' returns an Integer and exchanges data through ByRef parameters; setters that take arrays take
' them ByRef too. Most setters end in an optional ItemType that defaults to eItemType.Objects, and
' many have an optional Replace flag. As a result, what an omitted argument means depends on each
' member's own default.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' .NET exposes an interface to COM as dual by default. Declaration order therefore fixes the
''' vtable slots for early-bound clients, while the DispIds serve late-bound ones. Keep both the
''' order and the numbers, and add new members at the end.
''' </summary>
<Guid("34ECD7A8-43D6-4B80-BA55-0C23EDA79D7E")> _
Public Interface cPointObj

#Region " Methods "

    ''' <summary>
    ''' Name is ByRef, so the implementation can write the name it assigned back into the caller's
    ''' variable. Omitting the optional tail passes CSys "Global", MergeOff False and MergeNumber 0.
    ''' AddCylindrical and AddSpherical use the same tail.
    ''' </summary>
    <DispId(1)> _
    Function AddCartesian(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, _
                          ByRef Name As String, _
                          Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global", Optional ByVal MergeOff As Boolean = False, Optional ByVal MergeNumber As Integer = 0) As Integer

    <DispId(2)> _
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    ''' <summary>
    ''' Count returns its number directly. CountLoadDispl, CountLoadForce and CountConstraint
    ''' instead write theirs to a ByRef Count and return a separate Integer.
    ''' </summary>
    <DispId(3)> _
    Function Count() As Integer

    ''' <summary>
    ''' Name and LoadPat are both optional here, but DeleteLoadDispl and DeleteLoadForce require
    ''' LoadPat.
    ''' </summary>
    <DispId(5)> _
    Function CountLoadDispl(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer

    <DispId(6)> _
    Function CountLoadForce(ByRef Count As Integer, Optional ByVal Name As String = "", Optional ByVal LoadPat As String = "") As Integer

    <DispId(7)> _
    Function CountPanelZone() As Integer

    <DispId(8)> _
    Function CountRestraint() As Integer

    <DispId(9)> _
    Function CountSpring() As Integer

    ''' <summary>
    ''' LoadPat is required, and ItemType defaults to eItemType.Objects, as it does in every Delete
    ''' member that takes it.
    ''' </summary>
    <DispId(11)> _
    Function DeleteLoadDispl(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(12)> _
    Function DeleteLoadForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(13)> _
    Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(14)> _
    Function DeletePanelZone(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(16)> _
    Function DeleteRestraint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(17)> _
    Function DeleteSpecialPoint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(18)> _
    Function DeleteSpring(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(19)> _
    Function GetCommonTo(ByVal Name As String, ByRef CommonTo As Integer) As Integer

    <DispId(20)> _
    Function GetConnectivity(ByVal Name As String, ByRef NumberItems As Integer, _
                             ByRef ObjectType() As Integer, ByRef ObjectName() As String, _
                             ByRef PointNumber() As Integer) As Integer

    <DispId(22)> _
    Function GetCoordCartesian(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, Optional ByVal CSys As String = "Global") As Integer

    <DispId(23)> _
    Function GetCoordCylindrical(ByVal Name As String, _
                                 ByRef R As Double, _
                                 ByRef Theta As Double, _
                                 ByRef Z As Double, _
                                 Optional ByVal CSys As String = "Global") As Integer

    <DispId(24)> _
    Function GetCoordSpherical(ByVal Name As String, _
                               ByRef R As Double, _
                               ByRef A As Double, _
                               ByRef B As Double, _
                               Optional ByVal CSys As String = "Global") As Integer

    <DispId(25)> _
    Function GetElm(ByVal Name As String, ByRef Elm As String) As Integer

    <DispId(26)> _
    Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer

    ''' <summary>
    ''' GetLoadDispl and GetLoadForce return one set of ByRef arrays together with NumberItems.
    ''' GetLoadForceWithGUID repeats the force layout and adds a GUID array just before ItemType.
    ''' </summary>
    <DispId(27)> _
    Function GetLoadDispl(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(28)> _
    Function GetLoadForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Advanced comes back alongside A, B and C. The full set of advanced settings is read through
    ''' GetLocalAxesAdvanced.
    ''' </summary>
    <DispId(29)> _
    Function GetLocalAxes(ByVal Name As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Advanced As Boolean) As Integer

    <DispId(31)> _
    Function GetMass(ByVal Name As String, ByRef M() As Double) As Integer

    <DispId(32)> _
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ''' <summary>
    ''' Every value is a ByRef output. SetPanelZone takes the same fields in the same order as ByVal
    ''' inputs, plus a trailing ItemType.
    ''' </summary>
    <DispId(33)> _
    Function GetPanelZone(ByVal Name As String, ByRef PropType As Integer, ByRef Thickness As Double, ByRef K1 As Double, ByRef K2 As Double, ByRef LinkProp As String, ByRef Connectivity As Integer, ByRef LocalAxisFrom As Integer, ByRef LocalAxisAngle As Double) As Integer

    <DispId(35)> _
    Function GetRestraint(ByVal Name As String, ByRef Value() As Boolean) As Integer

    <DispId(36)> _
    Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer

    <DispId(37)> _
    Function GetSpecialPoint(ByVal Name As String, ByRef SpecialPoint As Boolean) As Integer

    <DispId(38)> _
    Function GetSpring(ByVal Name As String, ByRef K() As Double) As Integer

    <DispId(39)> _
    Function GetSpringCoupled(ByVal Name As String, ByRef K() As Double) As Integer

    ''' <summary>
    ''' IsGlobal defaults to True, so omitting it passes True.
    ''' </summary>
    <DispId(40)> _
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer

    <DispId(41)> _
    Function IsSpringCoupled(ByVal Name As String, ByRef IsCoupled As Boolean) As Integer

    ''' <summary>
    ''' Remove defaults to False and ItemType to eItemType.Objects. GroupName is required.
    ''' </summary>
    <DispId(43)> _
    Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' GUID is optional. Unlike most setters here, SetGUID takes no ItemType argument.
    ''' </summary>
    <DispId(44)> _
    Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer

    ''' <summary>
    ''' CSys defaults to "Local" here but to "Global" in SetLoadForce, so omitting it gives
    ''' different systems on the two calls. Replace defaults to False on both.
    ''' </summary>
    <DispId(45)> _
    Function SetLoadDispl(ByVal Name As String, ByVal LoadPat As String, ByRef Value() As Double, Optional ByVal Replace As Boolean = False, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(46)> _
    Function SetLoadForce(ByVal Name As String, _
                          ByVal LoadPat As String, _
                          ByRef Value() As Double, _
                          Optional ByVal Replace As Boolean = False, _
                          Optional ByVal CSys As String = "Global", _
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' SetMass, SetMassByVolume and SetMassByWeight share the optional tail ItemType, IsLocalCSys
    ''' True and Replace False. Only SetMassByVolume also takes MatProp.
    ''' </summary>
    <DispId(49)> _
    Function SetMass(ByVal Name As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer

    <DispId(50)> _
    Function SetMassByVolume(ByVal Name As String, ByVal MatProp As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer

    <DispId(51)> _
    Function SetMassByWeight(ByVal Name As String, ByRef M() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer

    <DispId(52)> _
    Function SetPanelZone(ByVal Name As String, ByVal PropType As Integer, ByVal Thickness As Double, ByVal K1 As Double, ByVal K2 As Double, ByVal LinkProp As String, ByVal Connectivity As Integer, ByVal LocalAxisFrom As Integer, ByVal LocalAxisAngle As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(55)> _
    Function SetRestraint(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(56)> _
    Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(57)> _
    Function SetSpecialPoint(ByVal Name As String, ByVal SpecialPoint As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' IsLocalCSys defaults to True here but to False in SetSpringCoupled. The same omitted
    ''' argument therefore passes opposite values on the two calls.
    ''' </summary>
    <DispId(58)> _
    Function SetSpring(ByVal Name As String, ByRef K() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = True, Optional ByVal Replace As Boolean = False) As Integer

    <DispId(59)> _
    Function SetSpringCoupled(ByVal Name As String, ByRef K() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal IsLocalCSys As Boolean = False, Optional ByVal Replace As Boolean = False) As Integer

    ''' <summary>
    ''' This member is declared after DispId 59 yet numbered 76, and the members that follow carry
    ''' lower numbers. Dispatch goes by number, so positions in this listing say nothing about
    ''' DispIds.
    ''' </summary>
    <DispId(76)> _
    Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer

    <DispId(4)> _
    Function CountConstraint(ByRef Count As Integer, Optional ByVal Name As String = "") As Integer

    <DispId(10)> _
    Function DeleteConstraint(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(21)> _
    Function GetConstraint(ByVal Name As String, ByRef NumberItems As Integer, _
                           ByRef PointName() As String, ByRef ConstraintName() As String, _
                           Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' Replace defaults to True here, whereas the load, mass, spring and pattern setters default it
    ''' to False. ConstraintName is passed ByRef.
    ''' </summary>
    <DispId(42)> _
    Function SetConstraint(ByVal Name As String, ByRef ConstraintName As String, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Replace As Boolean = True) As Integer

    <DispId(15)> _
    Function DeletePatternValue(ByVal Name As String, ByVal PatternName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(34)> _
    Function GetPatternValue(ByVal Name As String, ByVal PatternName As String, ByRef Value As Double) As Integer

    ''' <summary>
    ''' Z and W are ByVal, while U and R are ByRef, so the implementation can write to the caller's
    ''' U and R. Restriction defaults to 0 and Replace to False.
    ''' </summary>
    <DispId(53)> _
    Function SetPatternByPressure(ByVal Name As String, ByVal PatternName As String, ByVal Z As Double, ByVal W As Double, ByRef U As Double, ByRef R As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Restriction As Integer = 0, Optional ByVal Replace As Boolean = False) As Integer

    ''' <summary>
    ''' Takes four ByVal Doubles, A to D, with the same optional ItemType, Restriction and Replace
    ''' tail as SetPatternByPressure.
    ''' </summary>
    <DispId(54)> _
    Function SetPatternByXYZ(ByVal Name As String, ByVal PatternName As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, ByVal D As Double, Optional ByVal ItemType As eItemType = eItemType.Objects, Optional ByVal Restriction As Integer = 0, Optional ByVal Replace As Boolean = False) As Integer

    ''' <summary>
    ''' The parameters follow SetLocalAxesAdvanced in the same order, so a caller can pass the
    ''' results straight back. The scalars are ByRef outputs here and ByVal inputs there, while the
    ''' arrays are ByRef in both.
    ''' </summary>
    <DispId(30)> _
    Function GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer

    ''' <summary>
    ''' This writes only A, B and C. SetLocalAxesAdvanced takes the further settings.
    ''' </summary>
    <DispId(47)> _
    Function SetLocalAxes(ByVal Name As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(48)> _
    Function SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(63)> _
    Function AddCylindrical(ByVal R As Double, _
                            ByVal Theta As Double, _
                            ByVal Z As Double, _
                            ByRef Name As String, _
                            Optional ByVal UserName As String = "", _
                            Optional ByVal CSys As String = "Global", _
                            Optional ByVal MergeOff As Boolean = False, _
                            Optional ByVal MergeNumber As Integer = 0) As Integer

    <DispId(64)> _
    Function AddSpherical(ByVal R As Double, _
                          ByVal A As Double, _
                          ByVal B As Double, _
                          ByRef Name As String, _
                          Optional ByVal UserName As String = "", _
                          Optional ByVal CSys As String = "Global", _
                          Optional ByVal MergeOff As Boolean = False, _
                          Optional ByVal MergeNumber As Integer = 0) As Integer

    ''' <summary>
    ''' This reads the value that the Add members accept through their optional MergeNumber.
    ''' SetMergeNumber changes it afterwards and also takes an optional ItemType.
    ''' </summary>
    <DispId(65)> _
    Function GetMergeNumber(ByVal Name As String, ByRef MergeNumber As Integer) As Integer

    <DispId(66)> _
    Function SetMergeNumber(ByVal Name As String, ByVal MergeNumber As Integer, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    <DispId(70)> _
    Function GetLoadForceWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef LoadPat() As String, ByRef LcStep() As Integer, ByRef CSys() As String, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ''' <summary>
    ''' GUID is ByRef, so the implementation can write a value back into the caller's variable.
    ''' Unlike SetLoadForce, this setter has no ItemType, and CSys again defaults to "Global".
    ''' </summary>
    <DispId(71)> _
    Function SetLoadForceWithGUID(ByVal Name As String, _
                                  ByVal LoadPat As String, _
                                  ByRef Value() As Double, _
                                  ByRef GUID As String, _
                                  Optional ByVal Replace As Boolean = False, _
                                  Optional ByVal CSys As String = "Global") As Integer

    ''' <summary>
    ''' This removes by Name and GUID alone and takes neither LoadPat nor ItemType.
    ''' </summary>
    <DispId(72)> _
    Function DeleteLoadForceWithGUID(ByVal Name As String, ByVal GUID As String) As Integer

#End Region

End Interface
