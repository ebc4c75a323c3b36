' Declares the COM contract for hinges placed along a named object, each identified by a span name
' and a distance on that span. Count returns those keys as parallel arrays, and the other methods
' take Name, SpanName and HingeDistance to create, move or select one hinge. Hinge-wide bearing,
' restrainer and diaphragm data are read and written here. Per-girder exceptions are reached
' through the Overwrite property, which exposes the cBMHingeAssignOverwrite interface.
Imports System.Runtime.InteropServices

<Guid("6d243c3f-6fb2-4b39-8537-99db9d82f1eb")> _
Public Interface cBMHingeAssign

    ''' <summary>
    ''' Overwrite is ReadOnly, so clients obtain the overwrite interface from this property but
    ''' cannot set it.
    ''' </summary>
    <DispId(1)> _
    ReadOnly Property Overwrite() As cBMHingeAssignOverwrite

    <DispId(2)> _
    Function Count( _
        ByVal Name As String, _
        ByRef NumberHinges As Integer, _
        ByRef SpanName() As String, _
        ByRef HingeDistance() As Double) _
        As Integer

    <DispId(3)> _
    Function AddNew( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef ErrorMessage As String) _
        As Integer

    ''' <summary>
    ''' The new hinge's span and distance come first, followed by the span and distance of the hinge
    ''' being copied. ErrorMessage is ByRef to report problems.
    ''' </summary>
    <DispId(4)> _
    Function AddCopy( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal SpanNameToCopyFrom As String, _
        ByVal HingeDistanceToCopyFrom As Double, _
        ByRef ErrorMessage As String) _
        As Integer

    <DispId(5)> _
    Function Delete( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double) _
        As Integer

    ''' <summary>
    ''' Unlike AddNew and AddCopy, Move has no ErrorMessage parameter.
    ''' </summary>
    <DispId(6)> _
    Function Move( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal NewHingeDistance As Double) _
        As Integer

    <DispId(7)> _
    Function GetHingeDirection( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef HingeDirection As String) _
        As Integer

    <DispId(8)> _
    Function SetHingeDirection( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal HingeDirection As String) _
        As Integer

    ''' <summary>
    ''' The bearing and restrainer values here apply to the hinge as a whole; per-girder values go
    ''' through Overwrite.
    ''' </summary>
    <DispId(9)> _
    Function GetHingeData( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef BearingProperty As String, _
        ByRef BearingElevation As Double, _
        ByRef BearingRotationAngle As Double, _
        ByRef RestrainerPropertyAtBearing As String) _
        As Integer

    <DispId(10)> _
    Function SetHingeData( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByVal BearingProperty As String, _
        ByVal BearingElevation As Double, _
        ByVal BearingRotationAngle As Double, _
        ByVal RestrainerPropertyAtBearing As String) _
        As Integer

    <DispId(11)> _
    Function GetSuperstructureDataAtHinge( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef DiaphragmPropertyBefore As String, _
        ByRef DiaphragmPropertyAfter As String, _
        ByRef RestrainerPropertyAtSuperstructure As String, _
        ByRef RestrainerElevation As Double) _
        As Integer

    ''' <summary>
    ''' All four data parameters are ByRef even though this is a setter, so the implementation can
    ''' write values back into the caller's variables.
    ''' </summary>
    <DispId(12)> _
    Function SetSuperstructureDataAtHinge( _
        ByVal Name As String, _
        ByVal SpanName As String, _
        ByVal HingeDistance As Double, _
        ByRef DiaphragmPropertyBefore As String, _
        ByRef DiaphragmPropertyAfter As String, _
        ByRef RestrainerPropertyAtSuperstructure As String, _
        ByRef RestrainerElevation As Double) _
        As Integer

End Interface
