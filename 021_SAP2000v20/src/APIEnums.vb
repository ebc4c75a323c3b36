Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Enums of the API that no file declares, with the members that the files use. Numbers start at 1,
''' as in the enums beside them; eConstraintType keeps 0 free because an omitted ConstraintType
''' passes 0 (all constraints).
''' </summary>
Public Enum eMatType
    <DispId(1)> Steel = 1
    <DispId(2)> Concrete = 2
    <DispId(3)> Aluminum = 3
    <DispId(4)> ColdFormed = 4
    <DispId(5)> Rebar = 5
    <DispId(6)> Tendon = 6
End Enum

Public Enum eMatTypeSteel
    <DispId(1)> ASTM_A992_Fy50 = 1
End Enum

Public Enum eMatTypeConcrete
    <DispId(1)> FC4000_NormalWeight = 1
End Enum

Public Enum eMatTypeAluminum
    <DispId(1)> SubType_6061_T6 = 1
End Enum

Public Enum eMatTypeColdFormed
    <DispId(1)> ASTM_A653SQGr50 = 1
End Enum

Public Enum eLoadPatternType
    <DispId(1)> Dead = 1
End Enum

Public Enum eLoadCaseType
    <DispId(1)> LinearStatic = 1
    <DispId(2)> NonlinearStatic = 2
End Enum

''' <summary>
''' One member for each kind of constraint that cConstraint sets (SetBeam … SetWeld).
''' </summary>
Public Enum eConstraintType
    <DispId(1)> Body = 1
    <DispId(2)> Diaphragm = 2
    <DispId(3)> Plate = 3
    <DispId(4)> Rod = 4
    <DispId(5)> Beam = 5
    <DispId(6)> Equal = 6
    <DispId(7)> Local = 7
    <DispId(8)> Weld = 8
    <DispId(9)> Line = 9
End Enum

''' <summary>
''' Template of cFile.New2DFrame / New3DFrame. No caller names a member; one is given.
''' </summary>
Public Enum e2DFrameType
    <DispId(1)> PortalFrame = 1
End Enum

Public Enum e3DFrameType
    <DispId(1)> OpenFrame = 1
End Enum

''' <summary>
''' Kind of a named set (cNamedSet). All, the default of GetNameList, selects every kind.
''' </summary>
Public Enum eNamedSetType
    <DispId(1)> All = 1
End Enum

''' <summary>
''' Part of a bridge object's foundation that an area or frame object is flagged as.
''' </summary>
Public Enum eBridgeObjectFoundationPart
    <DispId(1)> Footing = 1
    <DispId(2)> Column = 2
    <DispId(3)> Cofferdam = 3
End Enum

''' <summary>
''' Type of a user point on a bridge span; General is the default of the user-point calls.
''' </summary>
Public Enum eBridgeObjectUserPointType
    <DispId(1)> General = 1
End Enum

''' <summary>
''' Type of a bridge object given to cBridge.Add. No caller names a member; one is given.
''' </summary>
Public Enum eBridgeObjectType
    <DispId(1)> General = 1
End Enum

''' <summary>
''' Coupled model type of a material (cPropMaterial Get/SetCoupledModelType). No caller names a
''' member; one is given.
''' </summary>
Public Enum eMatCoupledType
    <DispId(1)> None = 1
End Enum
