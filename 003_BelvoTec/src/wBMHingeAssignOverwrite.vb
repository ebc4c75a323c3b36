''' <summary>
''' Exposes hinge-assignment overwrite operations by forwarding every call of the
''' cBMHingeAssignOverwrite interface to the inner object held by its cWrapper base. No member keeps
''' state or changes data. Arguments reach ObjInner in the same order, and the Integer it returns
''' comes back unchanged. Every operation except Count is keyed by the same four values: a name, a
''' span name, a hinge distance and a girder number. Each Get/Set pair mirrors the other: Get takes
''' Include and the value as ByRef outputs, while Set takes them by value.
''' </summary>
Friend Class wBMHingeAssignOverwrite
    Inherits cWrapper(Of cBMHingeAssignOverwrite)
    Implements cBMHingeAssignOverwrite

    ''' <summary>
    ''' Count takes GirderNumber as a ByRef Integer array, while every other method takes one girder
    ''' number. Both ByRef outputs are handed straight to the inner call, with no local copy or
    ''' resizing.
    ''' </summary>
    Private Function Count(Name As String, SpanName As String, HingeDistance As Double, ByRef NumberOverwrites As Integer, ByRef GirderNumber As Integer()) As Integer Implements cBMHingeAssignOverwrite.Count
        ' The inner call's result is returned as is, so any status code from ObjInner reaches the
        ' caller untouched.
        Return ObjInner.Count(Name, SpanName, HingeDistance, NumberOverwrites, GirderNumber)
    End Function

    ''' <summary>
    ''' Because this and every other member here is Private, code outside the class can reach it
    ''' only through a cBMHingeAssignOverwrite reference, not through the wrapper type.
    ''' </summary>
    Private Function AddNew(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer) As Integer Implements cBMHingeAssignOverwrite.AddNew
        Return ObjInner.AddNew(Name, SpanName, HingeDistance, GirderNumber)
    End Function

    ''' <summary>
    ''' The first four arguments are the key of the entry being created. The three ToCopy arguments
    ''' are the key of the entry it is copied from.
    ''' </summary>
    Private Function AddCopy(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, SpanNameToCopy As String, HingeDistanceToCopy As Double, GirderNumberToCopy As Integer) As Integer Implements cBMHingeAssignOverwrite.AddCopy
        ' Arguments are passed by position, so swapping the destination and source groups here
        ' would change which entry the inner call treats as the source.
        Return ObjInner.AddCopy(Name, SpanName, HingeDistance, GirderNumber, SpanNameToCopy, HingeDistanceToCopy, GirderNumberToCopy)
    End Function

    ''' <summary>
    ''' Delete and ClearAll take identical arguments and forward them the same way; they differ only
    ''' in which inner member is called.
    ''' </summary>
    Private Function Delete(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer) As Integer Implements cBMHingeAssignOverwrite.Delete
        Return ObjInner.Delete(Name, SpanName, HingeDistance, GirderNumber)
    End Function

    Private Function ClearAll(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer) As Integer Implements cBMHingeAssignOverwrite.ClearAll
        Return ObjInner.ClearAll(Name, SpanName, HingeDistance, GirderNumber)
    End Function

    'bearing prop
    Private Function GetBearingProperty(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMHingeAssignOverwrite.GetBearingProperty
        ' Include and BearingProperty are ByRef outputs. The wrapper neither sets defaults nor
        ' reads them before or after the call.
        Return ObjInner.GetBearingProperty(Name, SpanName, HingeDistance, GirderNumber, Include, BearingProperty)
    End Function

    ''' <summary>
    ''' Mirrors GetBearingProperty with Include and BearingProperty passed by value, so this wrapper
    ''' never writes back to the caller.
    ''' </summary>
    Private Function SetBearingProperty(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, BearingProperty As String) As Integer Implements cBMHingeAssignOverwrite.SetBearingProperty
        Return ObjInner.SetBearingProperty(Name, SpanName, HingeDistance, GirderNumber, Include, BearingProperty)
    End Function
    'bearing prop second
    Private Function GetBearingPropertySecond(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef BearingProperty As String) As Integer Implements cBMHingeAssignOverwrite.GetBearingPropertySecond
        ' The second bearing pair has exactly the same shape as the first and forwards to its own
        ' inner members.
        Return ObjInner.GetBearingPropertySecond(Name, SpanName, HingeDistance, GirderNumber, Include, BearingProperty)
    End Function

    Private Function SetBearingPropertySecond(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, BearingProperty As String) As Integer Implements cBMHingeAssignOverwrite.SetBearingPropertySecond
        Return ObjInner.SetBearingPropertySecond(Name, SpanName, HingeDistance, GirderNumber, Include, BearingProperty)
    End Function
    'RestrainerPropertyAtBearing
    Private Function GetRestrainerPropertyAtBearing(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer Implements cBMHingeAssignOverwrite.GetRestrainerPropertyAtBearing
        ' The restrainer value is a String, like the bearing properties, and is passed through
        ' ByRef.
        Return ObjInner.GetRestrainerPropertyAtBearing(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerProperty)
    End Function

    Private Function SetRestrainerPropertyAtBearing(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, RestrainerProperty As String) As Integer Implements cBMHingeAssignOverwrite.SetRestrainerPropertyAtBearing
        Return ObjInner.SetRestrainerPropertyAtBearing(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerProperty)
    End Function
    'GetBearingElevation
    Private Function GetBearingElevation(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer Implements cBMHingeAssignOverwrite.GetBearingElevation
        ' BearingElevation is a Double rather than a String. Otherwise the call follows the same
        ' Include-plus-value pattern as the property getters.
        Return ObjInner.GetBearingElevation(Name, SpanName, HingeDistance, GirderNumber, Include, BearingElevation)
    End Function

    Private Function SetBearingElevation(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, BearingElevation As Double) As Integer Implements cBMHingeAssignOverwrite.SetBearingElevation
        Return ObjInner.SetBearingElevation(Name, SpanName, HingeDistance, GirderNumber, Include, BearingElevation)
    End Function
    'GetBearingRotationAngle
    Private Function GetBearingRotationAngle(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef BearingElevation As Double) As Integer Implements cBMHingeAssignOverwrite.GetBearingRotationAngle
        ' The ByRef output is named BearingElevation, as in the elevation pair, and is passed
        ' through to the inner rotation-angle call as is.
        Return ObjInner.GetBearingRotationAngle(Name, SpanName, HingeDistance, GirderNumber, Include, BearingElevation)
    End Function

    Private Function SetBearingRotationAngle(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, BearingElevation As Double) As Integer Implements cBMHingeAssignOverwrite.SetBearingRotationAngle
        Return ObjInner.SetBearingRotationAngle(Name, SpanName, HingeDistance, GirderNumber, Include, BearingElevation)
    End Function
    'GetNumberBearings...
    Private Function GetNumberBearingsForSteelUGirder(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef NumberBearings As Integer) As Integer Implements cBMHingeAssignOverwrite.GetNumberBearingsForSteelUGirder
        ' NumberBearings is an Integer output. It is the only per-entry value in this class that
        ' is neither a String nor a Double.
        Return ObjInner.GetNumberBearingsForSteelUGirder(Name, SpanName, HingeDistance, GirderNumber, Include, NumberBearings)
    End Function

    Private Function SetNumberBearingsForSteelUGirder(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, NumberBearings As Integer) As Integer Implements cBMHingeAssignOverwrite.SetNumberBearingsForSteelUGirder
        Return ObjInner.SetNumberBearingsForSteelUGirder(Name, SpanName, HingeDistance, GirderNumber, Include, NumberBearings)
    End Function
    'GetRestrainerPropertyAtSuperstructure
    Private Function GetRestrainerPropertyAtSuperstructure(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerProperty As String) As Integer Implements cBMHingeAssignOverwrite.GetRestrainerPropertyAtSuperstructure
        ' The superstructure restrainer pair forwards exactly like the bearing restrainer pair and
        ' calls separate inner members.
        Return ObjInner.GetRestrainerPropertyAtSuperstructure(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerProperty)
    End Function

    Private Function SetRestrainerPropertyAtSuperstructure(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, RestrainerProperty As String) As Integer Implements cBMHingeAssignOverwrite.SetRestrainerPropertyAtSuperstructure
        Return ObjInner.SetRestrainerPropertyAtSuperstructure(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerProperty)
    End Function
    'GetElevationOfRestrainerAtSuperstructure
    Private Function GetElevationOfRestrainerAtSuperstructure(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, ByRef Include As Boolean, ByRef RestrainerElevation As Double) As Integer Implements cBMHingeAssignOverwrite.GetElevationOfRestrainerAtSuperstructure
        ' RestrainerElevation is a Double that passes through ByRef with no conversion.
        Return ObjInner.GetElevationOfRestrainerAtSuperstructure(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerElevation)
    End Function

    Private Function SetElevationOfRestrainerAtSuperstructure(Name As String, SpanName As String, HingeDistance As Double, GirderNumber As Integer, Include As Boolean, RestrainerElevation As Double) As Integer Implements cBMHingeAssignOverwrite.SetElevationOfRestrainerAtSuperstructure
        Return ObjInner.SetElevationOfRestrainerAtSuperstructure(Name, SpanName, HingeDistance, GirderNumber, Include, RestrainerElevation)
    End Function


    ''' <summary>
    ''' objInner is typed as Object. The constructor does nothing with it except pass it, with
    ''' version, to the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        ' The base constructor call must be the first statement, as Visual Basic requires, so
        ' nothing here can run before it.
        MyBase.New(objInner, version)
    End Sub

End Class
