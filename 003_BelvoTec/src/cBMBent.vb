Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("918edf9a-ce42-4d76-9315-f1955246fa2d")> _
Public Interface cBMBent

    ' Get number of defined bents
    <DispId(1)> Function Count() As Integer

    ' Get bent names
    <DispId(2)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ' Delete bent
    <DispId(3)> Function Delete(ByVal Name As String) As Integer

    ' Change name of bent
    <DispId(4)> Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    ' Add new (default) bent
    <DispId(5)> Function AddNew(ByRef Name As String) As Integer

    ' Add copy of bent
    <DispId(6)> Function AddCopy(ByRef Name As String, ByVal BentToCopy As String) As Integer

    ' Get general data for bent 
    '
    'SupportType values:
    '1 - Column
    '2 - Wall
    '3 - Column with Integral Cap Beam
    <DispId(7)> Function GetGeneralData(ByVal Name As String, ByRef CapBeamSection As String, ByRef CapBeamLength As Double, ByRef SupportType As Integer, ByRef NumberColumns As Integer, ByRef Foundation As String, ByRef BentType As Integer) As Integer

    ' Set general data for bent 
    '
    'SupportType values:
    '1 - Column
    '2 - Wall
    '3 - Column with Integral Cap Beam
    <DispId(8)> Function SetGeneralData(ByVal Name As String, ByVal CapBeamSection As String, ByVal CapBeamLength As Double, ByVal SupportType As Integer, ByVal NumberColumns As Integer, ByVal Foundation As String, ByVal BentType As Integer) As Integer

    ' Get super connection for single line bent.
    '
    ' SuperConnection values:
    '    1 - Moment Connection at Bent
    '    2 - Link to Left Span
    '    3 - Link to Right Span
    <DispId(9)> Function GetSuperConnectionSingleLine(ByVal Name As String, ByRef SuperConnection As Integer) As Integer

    ' Set super connection for single line bent.
    '
    ' SuperConnection values:
    '    1 - Moment Connection at Bent
    '    2 - Link to Left Span
    '    3 - Link to Right Span
    <DispId(10)> Function SetSuperConnectionSingleLine(ByVal Name As String, ByVal SuperConnection As Integer) As Integer

    ' Get super connection for two-span bent, double line.
    '
    ' SuperConnection values:
    '    1 - Moment Connection at Bent
    '    2 - Link to Left Span
    '    3 - Link to Right Span
    <DispId(11)> Function GetSuperConnectionDoubleLine(ByVal Name As String, ByRef BeforeSuperConnection As Integer, ByRef BeforeDistanceToBearingLine As Double, ByRef BeforeDistanceToEndOfGirder As Double, ByRef AfterSuperConnection As Integer, ByRef AfterDistanceToBearingLine As Double, ByRef AfterDistanceToEndOfGirder As Double) As Integer

    ' Set super connection for two-span bent, double line.
    '
    ' SuperConnection values:
    '    1 - Moment Connection at Bent
    '    2 - Link to Left Span
    '    3 - Link to Right Span
    <DispId(12)> Function SetSuperConnectionDoubleLine(ByVal Name As String, ByVal BeforeSuperConnection As Integer, ByVal BeforeDistanceToBearingLine As Double, ByVal BeforeDistanceToEndOfGirder As Double, ByVal AfterSuperConnection As Integer, ByVal AfterDistanceToBearingLine As Double, ByVal AfterDistanceToEndOfGirder As Double) As Integer

    ' Get column pier data.  This array data applies only
    ' when Column type is used for bent support.
    '
    ' Section values:
    '    Empty String: Excludes this column from bent
    '    None: Column does not exist
    '    Other section or material name: type of column to use 
    <DispId(13)> Function GetColumnData(ByVal Name As String, ByRef Section() As String, ByRef Distance() As Double, ByRef Height() As Double, ByRef Angle() As Double, ByRef Foundation() As String) As Integer

    ' Set column pier data.  This array data applies only
    ' when Column type is used for bent support.
    '
    ' Section values:
    '    Empty String: Excludes this column from bent
    '    None: Column does not exist
    '    Other section or material name: type of column to use 
    <DispId(14)> Function SetColumnData(ByVal Name As String, ByRef Section() As String, ByRef Distance() As Double, ByRef Height() As Double, ByRef Angle() As Double, ByRef Foundation() As String) As Integer

    ' Get seismic hinge definitions for columns.  This array may be used for any 
    ' type of pier.
    <DispId(15)> Function GetSeismicHingeData(ByVal Name As String, ByRef RelHeightLongitudinal() As Double, ByRef RelHeightTransverse() As Double, ByRef HingePropTop() As String, ByRef HingePropBottom() As String) As Integer

    ' Set seismic hinge definitions for columns.  This array may be used for any 
    ' type of pier.
    <DispId(16)> Function SetSeismicHingeData(ByVal Name As String, ByRef RelHeightLongitudinal() As Double, ByRef RelHeightTransverse() As Double, ByRef HingePropTop() As String, ByRef HingePropBottom() As String) As Integer

    ' Get joint release data for released joints at top of bent.
    '
    'ReleaseType values:
    '0 - No Release
    '1 - Fixed
    '2 - User Specified
    <DispId(17)> Function GetTopMomentReleaseData(ByVal Name As String, ByRef R1Type() As Integer, ByRef R2Type() As Integer, ByRef R3Type() As Integer, ByRef R1Stiffness() As Double, ByRef R2Stiffness() As Double, ByRef R3Stiffness() As Double) As Integer

    ' Set joint release data for released joints at top of bent.
    '
    'ReleaseType values:
    '0 - No Release
    '1 - Fixed
    '2 - User Specified
    <DispId(18)> Function SetTopMomentReleaseData(ByVal Name As String, ByRef R1Type() As Integer, ByRef R2Type() As Integer, ByRef R3Type() As Integer, ByRef R1Stiffness() As Double, ByRef R2Stiffness() As Double, ByRef R3Stiffness() As Double) As Integer

    ' Get wall data for when a wall is used for bent support.
    '
    ' Number of wall sections is between 1 and 3.  If there is
    ' a discontinuity in the wall, specify more than one section.
    '
    'WallSectMaterial values:
    'Empty, when no wall exists for this wall section
    'Otherwise is the name of the section or material
    <DispId(19)> Function GetWallData(ByVal Name As String, ByRef NumWallSections As Integer, ByRef WallSectMaterial() As String, ByRef Thickness() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WidthOffset() As Double, ByRef NumDivsInHeight() As Integer, ByRef NumDivsInWidth As Integer) As Integer

    ' Set wall data for when a wall is used for bent support.
    '
    ' Number of wall sections is between 1 and 3.  If there is
    ' a discontinuity in the wall, specify more than one section.
    '
    'WallSectMaterial values:
    'Empty, when no wall exists for this wall section
    'Otherwise is the name of the section or material
    <DispId(20)> Function SetWallData(ByVal Name As String, ByVal NumWallSections As Integer, ByRef WallSectMaterial() As String, ByRef Thickness() As Double, ByRef Width() As Double, ByRef Height() As Double, ByRef WidthOffset() As Double, ByRef NumDivsInHeight() As Integer, ByVal NumDivsInWidth As Integer) As Integer

End Interface
