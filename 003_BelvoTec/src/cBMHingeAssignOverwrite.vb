' Declares the COM contract for per-girder overwrites at a hinge, each selected by Name, SpanName,
' HingeDistance and GirderNumber. Count lists the girder numbers that have an overwrite at one
' hinge. AddNew creates an overwrite for one girder, and AddCopy duplicates another girder entry
' onto it. Every item after ClearAll is a Get/Set pair: the getter returns an Include flag and a
' value through ByRef parameters, and the setter takes the same two ByVal. Each overwritten
' quantity can therefore be switched on or off separately from its value. Every member returns an
' Integer.
Imports System.Runtime.InteropServices

<Guid("97f46609-e18e-415d-9d44-7b4ab09b61b8")> _
Public Interface cBMHingeAssignOverwrite

    ''' <summary>
    ''' GirderNumber is an array filled to NumberOverwrites entries. Its values are the GirderNumber
    ''' keys the other methods take.
    ''' </summary>
    <DispId(1)> _
    Function Count( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef NumberOverwrites As Integer, _
        ByRef GirderNumber() As Integer) _
        As Integer

    <DispId(2)> _
    Function AddNew( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer) _
        As Integer

    ''' <summary>
    ''' The first four arguments pick the target entry and the last three pick the source entry,
    ''' which shares the same Name.
    ''' </summary>
    <DispId(3)> _
    Function AddCopy( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal SpanNameToCopy As String, _
        ByVal HingeDistanceToCopy As Double, _
        ByVal GirderNumberToCopy As Integer) _
        As Integer

    <DispId(4)> _
    Function Delete( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer) _
        As Integer

    ''' <summary>
    ''' ClearAll takes the same four keys as Delete, including GirderNumber.
    ''' </summary>
    <DispId(5)> _
    Function ClearAll( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer) _
        As Integer

    ''' <summary>
    ''' Include and BearingProperty travel together, and the getter fills both.
    ''' </summary>
    <DispId(6)> _
    Function GetBearingProperty( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef BearingProperty As String) _
        As Integer

    <DispId(7)> _
    Function SetBearingProperty( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal BearingProperty As String) _
        As Integer

    ''' <summary>
    ''' Has the same shape as the first bearing property pair but carries a second bearing property
    ''' with its own Include flag.
    ''' </summary>
    <DispId(8)> _
    Function GetBearingPropertySecond( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef BearingProperty As String) _
        As Integer

    <DispId(9)> _
    Function SetBearingPropertySecond( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal BearingProperty As String) _
        As Integer

    <DispId(10)> _
    Function GetRestrainerPropertyAtBearing( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef RestrainerProperty As String) _
        As Integer

    <DispId(11)> _
    Function SetRestrainerPropertyAtBearing( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal RestrainerProperty As String) _
        As Integer

    ''' <summary>
    ''' Numeric quantities follow the same Include-plus-value pattern as the string ones, with a
    ''' Double in place of the name.
    ''' </summary>
    <DispId(12)> _
    Function GetBearingElevation( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef BearingElevation As Double) _
        As Integer

    <DispId(13)> _
    Function SetBearingElevation( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal BearingElevation As Double) _
        As Integer

    ''' <summary>
    ''' The rotation angle travels in a parameter named BearingElevation, the same name the
    ''' elevation pair uses, so the parameter name alone does not tell the two pairs apart.
    ''' </summary>
    <DispId(14)> _
    Function GetBearingRotationAngle( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef BearingElevation As Double) _
        As Integer

    <DispId(15)> _
    Function SetBearingRotationAngle( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal BearingElevation As Double) _
        As Integer

    ''' <summary>
    ''' The number of bearings is an Integer, set per girder with its own Include flag.
    ''' </summary>
    <DispId(16)> _
    Function GetNumberBearingsForSteelUGirder( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef NumberBearings As Integer) _
        As Integer

    <DispId(17)> _
    Function SetNumberBearingsForSteelUGirder( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal NumberBearings As Integer) _
        As Integer

    ''' <summary>
    ''' The restrainer property at the superstructure is kept separate from the restrainer property
    ''' at the bearing, which uses DispIds 10 and 11.
    ''' </summary>
    <DispId(18)> _
    Function GetRestrainerPropertyAtSuperstructure( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef RestrainerProperty As String) _
        As Integer

    <DispId(19)> _
    Function SetRestrainerPropertyAtSuperstructure( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal RestrainerProperty As String) _
        As Integer

    <DispId(20)> _
    Function GetElevationOfRestrainerAtSuperstructure( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByRef Include As Boolean, _
        ByRef RestrainerElevation As Double) _
        As Integer

    ''' <summary>
    ''' This is the last pair, DispIds 20 and 21. A new quantity would follow as 22 and 23 at the
    ''' end, keeping the earlier slots in place.
    ''' </summary>
    <DispId(21)> _
    Function SetElevationOfRestrainerAtSuperstructure( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal GirderNumber As Integer, _
        ByVal Include As Boolean, _
        ByVal RestrainerElevation As Double) _
        As Integer

End Interface
