' Declares the COM contract for managing named diaphragm property definitions. It lists, renames,
' deletes, creates and copies them, and reads or writes the data for several diaphragm kinds.
' GetNameList returns each name with an integer type, and that type decides which Get/Set pair
' applies to the name; the type codes themselves are not defined here. AddNew and AddCopy take
' Name ByRef, so the implementation can return a name different from the one passed in. Every
' member returns an Integer.
Imports System.Runtime.InteropServices
<Guid("9bf2e2b7-7ab8-469d-8ad2-a1cc2bf8fc62")> _
Public Interface cBMDiaphragm

    ''' <summary>
    ''' Count takes no arguments and returns the number directly rather than through a ByRef
    ''' parameter.
    ''' </summary>
    <DispId(1)> _
    Function Count() As Integer

    ''' <summary>
    ''' MyName and MyType are parallel arrays filled to NumberNames entries.
    ''' </summary>
    <DispId(2)> _
    Function GetNameList( _
        ByRef NumberNames As Integer, _
        ByRef MyName() As String, _
        ByRef MyType() As Integer) _
        As Integer

    <DispId(3)> _
    Function Delete( _
        ByVal Name As String) _
        As Integer

    <DispId(4)> _
    Function ChangeName( _
       ByVal Name As String, _
       ByVal Newname As String) _
       As Integer

    <DispId(5)> _
    Function AddNew( _
        ByRef Name As String, _
        ByVal MyType As Integer) _
        As Integer

    ''' <summary>
    ''' DiaphragmToCopy names the source definition, and Name is ByRef here just as in AddNew.
    ''' </summary>
    <DispId(6)> _
    Function AddCopy( _
    ByRef Name As String, _
    ByVal DiaphragmToCopy As String) _
    As Integer

    ''' <summary>
    ''' Depth and Material are each paired with a Boolean naming an alternative source, so each
    ''' value and its flag travel together.
    ''' </summary>
    <DispId(7)> _
    Function GetSolid( _
        ByVal Name As String, _
        ByRef Thickness As Double, _
        ByRef Depth As Double, _
        ByRef UseGirderDepthInstead As Boolean, _
        ByRef Material As String, _
        ByRef UseSlabMaterialInstead As Boolean) _
        As Integer

    <DispId(8)> _
    Function SetSolid( _
        ByVal Name As String, _
        ByVal Thickness As Double, _
        ByVal Depth As Double, _
        ByVal UseGirderDepthInstead As Boolean, _
        ByVal Material As String, _
        ByVal UseSlabMaterialInstead As Boolean) _
        As Integer

    ''' <summary>
    ''' This is the longest pair, with 26 values after Name. They run as five inclusion flags, then
    ''' the top chord, brace and bottom chord settings (section, orientation, location and pinned,
    ''' with a type added for the brace). Next come four connection plate values, two gusset plate
    ''' values and two work point elevation changes.
    ''' </summary>
    <DispId(9)> _
    Function GetChordAndBrace( _
        ByVal Name As String, _
        ByRef IncludeConnectionPlates As Boolean, _
        ByRef IncludeHorizontalEccentricity As Boolean, _
        ByRef IncludeTopChord As Boolean, _
        ByRef IncludeBrace As Boolean, _
        ByRef IncludeBottomChord As Boolean, _
        ByRef TopChordSection As String, _
        ByRef TopChordOrientation As Integer, _
        ByRef TopChordLocation As Integer, _
        ByRef TopChordIsPinned As Boolean, _
        ByRef BraceType As Integer, _
        ByRef BraceSection As String, _
        ByRef BraceOrientation As Integer, _
        ByRef BraceLocation As Integer, _
        ByRef BraceIsPinned As Boolean, _
        ByRef BottomChordSection As String, _
        ByRef BottomChordOrientation As Integer, _
        ByRef BottomChordLocation As Integer, _
        ByRef BottomChordIsPinned As Boolean, _
        ByRef ConnectionPlateWidth As Double, _
        ByRef ConnectionPlateThickness As Double, _
        ByRef ConnectionPlateMaterial As String, _
        ByRef ConnectionPlateOnBothSidesOfWeb As Boolean, _
        ByRef GussetPlateThickness As Double, _
        ByRef GussetPlateLocation As Integer, _
        ByRef WorkPointElevationChangeTop As Double, _
        ByRef WorkPointElevationChangeBottom As Double) _
        As Integer

    ''' <summary>
    ''' The parameter order must match GetChordAndBrace exactly. Many adjacent arguments share a
    ''' type, so a positional call that swaps two of them still compiles.
    ''' </summary>
    <DispId(10)> _
    Function SetChordAndBrace( _
        ByVal Name As String, _
        ByVal IncludeConnectionPlates As Boolean, _
        ByVal IncludeHorizontalEccentricity As Boolean, _
        ByVal IncludeTopChord As Boolean, _
        ByVal IncludeBrace As Boolean, _
        ByVal IncludeBottomChord As Boolean, _
        ByVal TopChordSection As String, _
        ByVal TopChordOrientation As Integer, _
        ByVal TopChordLocation As Integer, _
        ByVal TopChordIsPinned As Boolean, _
        ByVal BraceType As Integer, _
        ByVal BraceSection As String, _
        ByVal BraceOrientation As Integer, _
        ByVal BraceLocation As Integer, _
        ByVal BraceIsPinned As Boolean, _
        ByVal BottomChordSection As String, _
        ByVal BottomChordOrientation As Integer, _
        ByVal BottomChordLocation As Integer, _
        ByVal BottomChordIsPinned As Boolean, _
        ByVal ConnectionPlateWidth As Double, _
        ByVal ConnectionPlateThickness As Double, _
        ByVal ConnectionPlateMaterial As String, _
        ByVal ConnectionPlateOnBothSidesOfWeb As Boolean, _
        ByVal GussetPlateThickness As Double, _
        ByVal GussetPlateLocation As Integer, _
        ByVal WorkPointElevationChangeTop As Double, _
        ByVal WorkPointElevationChangeBottom As Double) _
        As Integer

    ''' <summary>
    ''' Shares the four connection plate parameters with the chord-and-brace kind, and adds a beam
    ''' section, a top elevation change and ModelMixed.
    ''' </summary>
    <DispId(11)> _
    Function GetSingleBeam( _
        ByVal Name As String, _
        ByRef BeamSection As String, _
        ByRef ElevationChangeTop As Double, _
        ByRef ModelMixed As Boolean, _
        ByRef ConnectionPlateWidth As Double, _
        ByRef ConnectionPlateThickness As Double, _
        ByRef ConnectionPlateMaterial As String, _
        ByRef ConnectionPlateOnBothSidesOfWeb As Boolean) _
        As Integer

    <DispId(12)> _
    Function SetSingleBeam( _
        ByVal Name As String, _
        ByVal BeamSection As String, _
        ByVal ElevationChangeTop As Double, _
        ByVal ModelMixed As Boolean, _
        ByVal ConnectionPlateWidth As Double, _
        ByVal ConnectionPlateThickness As Double, _
        ByVal ConnectionPlateMaterial As String, _
        ByVal ConnectionPlateOnBothSidesOfWeb As Boolean) _
        As Integer

    ''' <summary>
    ''' Describes a plate diaphragm by its material, web thickness, and top flange width and
    ''' thickness.
    ''' </summary>
    <DispId(13)> _
    Function GetSteelPlate( _
        ByVal Name As String, _
        ByRef Material As String, _
        ByRef WebThickness As Double, _
        ByRef TopFlangeWidth As Double, _
        ByRef TopFlangeThickness As Double) _
        As Integer

    <DispId(14)> _
    Function SetSteelPlate( _
        ByVal Name As String, _
        ByVal Material As String, _
        ByVal WebThickness As Double, _
        ByVal TopFlangeWidth As Double, _
        ByVal TopFlangeThickness As Double) _
        As Integer

    ''' <summary>
    ''' Resembles the solid kind, but with a ConnectionType code after Thickness and a
    ''' TransverseExtension at the end, so Solid and ClosurePour argument positions do not line up.
    ''' </summary>
    <DispId(15)> _
    Function GetClosurePour( _
        ByVal Name As String, _
        ByRef Thickness As Double, _
        ByRef ConnectionType As Integer, _
        ByRef Depth As Double, _
        ByRef UseGirderDepthInstead As Boolean, _
        ByRef Material As String, _
        ByRef UseSlabMaterialInstead As Boolean, _
        ByRef TransverseExtension As Double) _
        As Integer

    <DispId(16)> _
    Function SetClosurePour( _
        ByVal Name As String, _
        ByVal Thickness As Double, _
        ByVal ConnectionType As Integer, _
        ByVal Depth As Double, _
        ByVal UseGirderDepthInstead As Boolean, _
        ByVal Material As String, _
        ByVal UseSlabMaterialInstead As Boolean, _
        ByVal TransverseExtension As Double) _
        As Integer

End Interface
