Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' COM identifies this interface by its Guid, so the Guid must not change once clients exist.
''' Late-bound callers reach members by DispId. Early-bound callers reach them by slot, and slot
''' order follows declaration order. GetDiaphragm is declared before GetBeam but carries DispId
''' 7, so reordering members and renumbering them each break a different group of callers.
''' </summary>
<Guid("71C928CD-2FCC-4731-ABEB-163ED21CBCE8")>
Public Interface cConstraint

    ' Constraint Functions 
    ' function to change the name of an existing constraint  
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    ' function to count the total number of defined constraints  
    <DispId(2)>
    Function Count(Optional ByVal ConstraintType As eConstraintType = Nothing) As Integer

    ' function to delete a constraint  
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer

    ' function to get the axis and csys of objects in a diaphragm constraint  
    <DispId(7)>
    Function GetDiaphragm(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

    ' function to get the beam constraint definition  
    <DispId(4)>
    Function GetBeam(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

    ' function to get the body constraint definition  
    <DispId(5)>
    Function GetBody(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

    ' function to get the constraint type  
    <DispId(6)>
    Function GetConstraintType(ByVal Name As String, ByRef ConstraintType As eConstraintType) As Integer

    ' function to get the equal constraint definition  
    <DispId(8)>
    Function GetEqual(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

    ' function to get the line constraint definition  
    <DispId(9)>
    Function GetLine(ByVal Name As String, ByRef Value() As Boolean, ByRef CSys As String) As Integer

    ' function to get the local constraint definition  
    <DispId(10)>
    Function GetLocal(ByVal Name As String, ByRef Value() As Boolean) As Integer

    ' function to get the list of defined constraints  
    <DispId(11)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ' function to get the plate constraint definition  
    <DispId(12)>
    Function GetPlate(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

    ' function to get the rod constraint definition  
    <DispId(13)>
    Function GetRod(ByVal Name As String, ByRef Axis As eConstraintAxis, ByRef CSys As String) As Integer

    ' function to get the list of defined special rigid diaphragms  
    <DispId(14)>
    Function GetSpecialRigidDiaphragmList(ByRef Num As Integer, ByRef Diaph() As String) As Integer

    ' function to get the weld constraint definition  
    <DispId(15)>
    Function GetWeld(ByVal Name As String, ByRef Value() As Boolean, ByRef Tolerance As Double,
                     ByRef CSys As String) As Integer

    ' function to set the beam constraint definition  
    <DispId(16)>
    Function SetBeam(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis,
                     Optional ByVal CSys As String = "Global") As Integer

    ' function to set the body constraint definition  
    <DispId(17)>
    Function SetBody(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") _
    As Integer

    ' function to set a diaphragm constraint definition  
    <DispId(18)>
    Function SetDiaphragm(
        ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis,
        Optional ByVal CSys As String = "Global") As Integer

    ' function to set the equal constraint definition  
    <DispId(19)>
    Function SetEqual(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") _
    As Integer

    ' function to set the line constraint definition  
    <DispId(20)>
    Function SetLine(ByVal Name As String, ByRef Value() As Boolean, Optional ByVal CSys As String = "Global") _
    As Integer

    ' function to set the local constraint definition.  
    <DispId(21)>
    Function SetLocal(ByVal Name As String, ByRef Value() As Boolean) As Integer

    ' function to set the Plate constraint definition  
    <DispId(22)>
    Function SetPlate(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis,
                      Optional ByVal CSys As String = "Global") As Integer

    ' function to set the Rod constraint definition  
    <DispId(23)>
    Function SetRod(ByVal Name As String, Optional ByVal Axis As eConstraintAxis = eConstraintAxis.AutoAxis,
                    Optional ByVal CSys As String = "Global") As Integer

    ' function to set the Weld constraint definition  
    <DispId(24)>
    Function SetWeld(ByVal Name As String, ByRef Value() As Boolean, ByVal Tolerance As Double,
                     Optional ByVal CSys As String = "Global") As Integer
End Interface

''' <summary>
''' In GetCoordSys and SetCoordSys the angles come as RZ, RY, RX, the reverse of the X, Y, Z
''' translation order. Positional callers must keep that sequence.
''' </summary>
<Guid("EDEBCD63-E24A-4C10-A395-E1A7B87A331A")>
Public Interface cCoordSys
    ' function to change the name of a Coordinate System  
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

    ' function to count the total number of defined coordinate systems  
    <DispId(2)>
    Function Count() As Integer

    ' function to delete a Cartesian Coordinate System  
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer

    ' function to get the x, y, z location and three angles defining the orientation of the coordinate system  
    <DispId(4)>
    Function GetCoordSys(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double,
                         ByRef RZ As Double,
                         ByRef RY As Double,
                         ByRef RX As Double) As Integer

    ' function to get the name of every defined Coordinate System  
    <DispId(5)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ' function to get the transformation matrix for a specified coordinate system  
    <DispId(6)>
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

    ' function to set the x, y, z location and three angles defining the orientation of the coordinate system  
    'All translation and rotations are with respect to the global system  
    <DispId(7)>
    Function SetCoordSys(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double,
                         ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double) As Integer


    ' function to get the x, y, z location and three angles defining the orientation of the coordinate system  
    <DispId(8)>
    Function GetCoordSys_2(ByVal name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, _
                           ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumXLines As Integer, _
                           ByRef NumYLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDX() As String, _
                           ByRef GridLineIDY() As String, ByRef GridLineIDZ() As String, _
                           ByRef CoordinateX() As Double, ByRef CoordinateY() As Double, ByRef CoordinateZ() As Double, _
                           ByRef LineTypeX() As String, ByRef LineTypeY() As String, ByRef LineTypeZ() As String, _
                           ByRef VisibleX() As Boolean, ByRef VisibleY() As Boolean, ByRef VisibleZ() As Boolean, _
                           ByRef BubbleLocX() As String, ByRef BubbleLocY() As String, ByRef BubbleLocZ() _
                           As String, _
                           ByRef ColorX() As Integer, ByRef ColorY() As Integer, ByRef ColorZ() As Integer) _
                           As Integer

    ' function to get the r, t, z location and three angles defining the orientation of the coordinate system  
    <DispId(9)>
    Function GetCoordSysCylindrical(ByVal name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, _
                           ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumRLines As Integer, _
                           ByRef NumTLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDR() As String, _
                           ByRef GridLineIDT() As String, ByRef GridLineIDZ() As String, _
                           ByRef CoordinateR() As Double, ByRef CoordinateT() As Double, ByRef CoordinateZ() As Double, _
                           ByRef LineTypeR() As String, ByRef LineTypeT() As String, ByRef LineTypeZ() As String, _
                           ByRef VisibleR() As Boolean, ByRef VisibleT() As Boolean, ByRef VisibleZ() As Boolean, _
                           ByRef BubbleLocR() As String, ByRef BubbleLocT() As String, ByRef BubbleLocZ() _
                           As String, _
                           ByRef ColorR() As Integer, ByRef ColorT() As Integer, ByRef ColorZ() As Integer) _
                           As Integer

    ' function to get the coordinate system grid system type  
    <DispId(10)>
    Function GetCoordSysType(ByVal Name As String, ByRef GridSysType As String) As Integer

End Interface

''' <summary>
''' Members are declared as GetOverwrite, SetOverwrite, GetPreference, SetPreference, while
''' their DispIds run 1, 3, 2, 4. Calls by DispId therefore line up with the other detailing
''' interfaces. Slot order does not, so code that walks these interfaces by slot position cannot
''' treat them as one layout.
''' </summary>
<Guid("C20447DB-D2BB-4A27-8CCB-BD71FA700979")>
Public Interface cDCoAASHTO_07
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' This interface uses the same declaration order as the neighbouring AASHTO interfaces, so its
''' slot order differs from its DispId order. Its Guid must stay distinct, since COM would treat
''' two interfaces sharing a Guid as one contract.
''' </summary>
<Guid("CEDEA059-EC7B-4606-B6E5-14163D537C3B")>
Public Interface cDCoAASHTO_12
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The layout matches the other AASHTO detailing interfaces, with DispIds 1, 3, 2, 4 in
''' declaration order. Keep that order when editing so early-bound clients find each member in
''' its old slot.
''' </summary>
<Guid("4E341A6F-1465-44B6-A726-DDD8A7A0B7DE")>
Public Interface cDCoAASHTO_14
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' Unlike the AASHTO interfaces, members are declared in DispId order 1 to 4, so slot and
''' DispId agree here. Preferences take only Item and Value, while overwrites also need a Name.
''' </summary>
<Guid("695D171D-ED4E-4F98-B010-1A27CDCB7F76")>
Public Interface cDCoACI318_08_IBC2009
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer
End Interface

''' <summary>
''' Every item travels as a Double, whatever it stands for, so choices and flags must be passed
''' and read as numbers.
''' </summary>
<Guid("4DB0D8CC-A5E9-4A26-B716-A9A45690B96A")>
Public Interface cDCoACI318_11
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The member set, order and DispIds match the other ACI detailing interfaces. Only the Guid
''' tells them apart, so it must stay unique and fixed.
''' </summary>
<Guid("A04F6594-E6A1-4DC2-A949-0099E64E6E8A")>
Public Interface cDCoACI318_14
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The layout is the same as the other ACI detailing interfaces. Omitting ItemType on
''' SetOverwrite passes eItemType.Objects, and GetOverwrite cannot be given an ItemType at all.
''' </summary>
<Guid("4A5A1EE4-9DA8-49C4-B80C-C1631A98C669")>
Public Interface cDCoACI318_19
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The detailing layout is kept in DispId order 1 to 4. A member added here would need a new
''' DispId and a slot after SetPreference, so existing numbers and slots stay put.
''' </summary>
<Guid("9FDDAD88-D52E-410A-9282-A77E2C3A6537")>
Public Interface cDCoACI350_20
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' Item is an Integer with no enum, so valid items are not checked at compile time. ProgDet is
''' an output only.
''' </summary>
<Guid("75F7167B-A04D-47EC-87E9-88A9C01D2CE1")>
Public Interface cDCoCSA_A23_3_04
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The layout matches the other CSA detailing interfaces, with the same DispIds and declaration
''' order.
''' </summary>
<Guid("7BFA045A-6B6E-4B7F-973A-D6F3D23B8928")>
Public Interface cDCoCSA_A23_3_14
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The same four-member detailing layout is used, with its own Guid.
''' </summary>
<Guid("D231870E-32A9-4781-94FA-E387C5378DEF")>
Public Interface cDCoCSA_A23_3_19
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The detailing layout is in DispId order 1 to 4. Values are Doubles regardless of item.
''' </summary>
<Guid("8E91A6CB-FC43-4115-AD6A-1FB8063DCDF8")>
Public Interface cDCoChinese_2002

    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The layout is the same as the other Chinese detailing interface. The two are separate COM
''' contracts only because of their Guids.
''' </summary>
<Guid("8964EC08-A3C8-46DF-8008-631868E9D988")>
Public Interface cDCoChinese_2010

    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The detailing layout is in DispId order. Overwrites are addressed by Name plus Item, and
''' preferences by Item alone.
''' </summary>
<Guid("74A542F0-E972-490A-99E1-779D3E0AD3F1")>
Public Interface cDCoEurocode_2_2004
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface


''' <summary>
''' The standard four-member detailing layout is used, with its own Guid.
''' </summary>
<Guid("3D95F382-68FF-4980-B3B0-06C1BEC652DC")>
Public Interface cDCoIndian_IRC_112_2020

    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The standard four-member detailing layout is used, declared in DispId order.
''' </summary>
<Guid("050E5202-04FE-4DA7-AD90-F3183C6D3812")>
Public Interface cDCoSP63133302011
    ' function to get a detailing coefficient overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a detailing coefficient preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a detailing coefficient overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a detailing coefficient preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface


''' <summary>
''' Composite column interfaces share the detailing layout, with GetOverwrite 1, GetPreference
''' 2, SetOverwrite 3 and SetPreference 4, declared in that order.
''' </summary>
<Guid("5F1EA9ED-B8DC-4BF2-93D8-E39E57A460C9")>
Public Interface cDCompColAISC360_22
    ' function to get a composite column overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a composite column preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a composite column overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a composite column preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The composite column layout is in DispId order. ProgDet is returned only by GetOverwrite.
''' </summary>
<Guid("45B53C77-F54C-4C8E-8757-72A9132CD667")>
Public Interface cDCompColCSAS16_19
    ' function to get a composite column overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a composite column preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a composite column overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a composite column preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The layout matches the other CSA composite column interface, distinguished only by its Guid.
''' </summary>
<Guid("71B7E916-FC3D-47D4-B6B7-CCF71B1672D5")>
Public Interface cDCompColCSAS16_24
    ' function to get a composite column overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a composite column preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a composite column overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a composite column preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The composite column layout is used. Item is an unchecked Integer, and Value is always a
''' Double.
''' </summary>
<Guid("B70AF376-C59B-4115-9602-CFAFC2CC68CC")>
Public Interface cDCompColEurocode_4_2004
    ' function to get a composite column overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a composite column preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a composite column overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a composite column preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The composite column layout is used in DispId order 1 to 4.
''' </summary>
<Guid("03B4F59E-3191-4E90-B31A-307FF903FFF6")>
Public Interface cDCompColIS11384_2022
    ' function to get a composite column overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a composite column preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a composite column overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a composite column preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' DispIds here run the other way from the detailing, composite and steel interfaces: 1 and 2
''' are GetPreference and SetPreference, and 3 and 4 are the overwrites. A late-bound caller
''' that reuses DispIds from those interfaces would reach a different member.
''' </summary>
<Guid("92AB3BCA-4548-46B0-97EC-DA68AB6A1EA7")>
Public Interface cDConcShellACI350_20
    ' function to get the current value of a concrete shell design preference  
    <DispId(1)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' function to set the current value of a concrete shell design preference  
    <DispId(2)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

    ' function to get a concrete shell design overwrite  
    <DispId(3)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    'function to set a concrete shell design overwrite  
    <DispId(4)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

End Interface

''' <summary>
''' The concrete shell numbering is used, with preferences at DispIds 1 and 2 and overwrites at
''' 3 and 4, declared in that order.
''' </summary>
<Guid("BAED48E1-8CC1-4061-A941-72497C49BEEC")>
Public Interface cDConcShellEurocode_2_2004
    ' function to get the current value of a concrete shell design preference  
    <DispId(1)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    ' function to set the current value of a concrete shell design preference  
    <DispId(2)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

    ' function to get a concrete shell design overwrite  
    <DispId(3)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    'function to set a concrete shell design overwrite  
    <DispId(4)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

End Interface

''' <summary>
''' DispIds do not follow declaration order: GetRequestList is 4, GetGroupList 5, SetGroup 6,
''' GetComboList 7, SetCombo 8 and SetAutoCombo 9. Reordering or renumbering would therefore
''' break either early-bound or late-bound callers.
''' </summary>
<Guid("5ECAFD43-82B2-4E7F-9254-AFE5CEA99565")>
Public Interface cDConcreteShellDesignRequest
    ' function to add a new concrete shell design request  
    <DispId(1)>
    Function Add(ByVal RequestName As String, ByVal GroupList() As String, ByVal ComboList() As String,
                 ByVal AutoCombo As Boolean, ByVal AutoComboCaseList() As String) As Integer

    ' function to change the name of an existing concrete shell design request  
    <DispId(2)>
    Function ChangeName(ByVal RequestName As String, ByVal NewRequestName As String) As Integer

    ' function to delete a concrete shell design request  
    <DispId(3)>
    Function Delete(ByVal RequestName As String) As Integer

    ' function to get the list of combinations for shell design of a specified concrete shell design request  
    <DispId(7)>
    Function GetComboList(ByVal RequestName As String, ByRef NumberCombo As Integer,
                          ByRef ComboList() As String) As Integer

    ' function to get the list of group assignments for shell design of a specified concrete shell design request  
    <DispId(5)>
    Function GetGroupList(ByVal RequestName As String, ByRef NumberGroup As Integer,
                          ByRef GroupList() As String) As Integer

    ' function to get the list of concrete shell design request 
    <DispId(4)>
    Function GetRequestList(ByRef NumberRequest As Integer, ByRef RequestList() As String) As Integer

    ' function to assign one or more analysis or combinations to a concrete shell design request 
    <DispId(9)>
    Function SetAutoCombo(ByVal RequestName As String, ByVal AutoComboCaseList() As String) As Integer

    ' function to assign combinations to a concrete shell design request 
    <DispId(8)>
    Function SetCombo(ByVal RequestName As String, ByVal ComboList() As String) As Integer

    ' function to assign groups to a concrete shell design request 
    <DispId(6)>
    Function SetGroup(ByVal RequestName As String, ByVal GroupList() As String) As Integer

End Interface

''' <summary>
''' The steel frame interfaces use the detailing layout, with GetOverwrite 1, GetPreference 2,
''' SetOverwrite 3 and SetPreference 4, declared in that order.
''' </summary>
<Guid("C2715144-753B-431F-BD88-42A048E20244")>
Public Interface cDStAISC360_05_IBC2006
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
''' <summary>
''' The steel frame layout is in DispId order. Preferences take no Name, and overwrites need
''' one.
''' </summary>
<Guid("CCE8CD2C-13F3-4180-A75D-B9F2A3D6D98E")>
Public Interface cDStAISC360_10
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is used, distinguished from the other AISC interfaces only by its
''' Guid.
''' </summary>
<Guid("46805895-F612-471E-BECF-BD48C91D78D6")>
Public Interface cDStAISC360_16
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
''' <summary>
''' The steel frame layout is used. Item is an unchecked Integer, and Value is always a Double.
''' </summary>
<Guid("2AC49B38-B692-4573-A490-CDBC0CC39A65")>
Public Interface cDStAISC360_22
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
''' <summary>
''' The steel frame layout is in DispId order 1 to 4.
''' </summary>
<Guid("D9061C4E-D1FE-4390-A0D7-207D45AFB765")>
Public Interface cDStAISC_ASD89
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
''' <summary>
''' The steel frame layout is used. GetOverwrite's ProgDet has no setter counterpart.
''' </summary>
<Guid("EA8970D4-D38D-4228-90AB-C3A844B7C166")>
Public Interface cDStAPI_4F_2020
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface


''' <summary>
''' The steel frame layout matches the other Canadian steel interfaces.
''' </summary>
<Guid("13419DFC-C610-4D5C-B9E5-59F793940D33")>
Public Interface cDStCanadian_S16_09
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is in DispId order, with its own Guid.
''' </summary>
<Guid("DEC28A15-0FC1-427D-98EF-0C06F11D9CE3")>
Public Interface cDStCanadian_S16_14
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is used. Omitting ItemType on SetOverwrite passes eItemType.Objects.
''' </summary>
<Guid("A94487AF-A08C-4C26-BFEB-F457554F4C85")>
Public Interface cDStCanadian_S16_19
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is in DispId order 1 to 4.
''' </summary>
<Guid("33107A3A-5F7A-4384-8DEE-88164B29015E")>
Public Interface cDStCanadian_S16_24
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout matches the other Chinese steel interfaces.
''' </summary>
<Guid("12DDA51B-FD19-4D39-8D8C-93DE37855888")>
Public Interface cDStChinese_2002

    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is in DispId order, with its own Guid.
''' </summary>
<Guid("20194F87-FAB3-4E08-893D-24E953B4C102")>
Public Interface cDStChinese_2010

    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is used. Item is an unchecked Integer, and Value is always a Double.
''' </summary>
<Guid("5F2E9D64-6CF0-462F-B259-B71734A7C6CC")>
Public Interface cDStChinese_2018

    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface

''' <summary>
''' The steel frame layout is in DispId order 1 to 4.
''' </summary>
<Guid("7FFA8FAB-C713-45A4-AB81-7F0FF8E88D76")>
Public Interface cDStEN1993_1_1_2005
    ' function to get a steel frame overwrite  
    <DispId(1)>
    Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double,
                          ByRef ProgDet As Boolean) As Integer

    ' function to get the current value of a steel frame preference  
    <DispId(2)>
    Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer

    'function to set a steel frame overwrite  
    <DispId(3)>
    Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double,
                          Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

    ' function to set the current value of a steel frame preference  
    <DispId(4)>
    Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer

End Interface
