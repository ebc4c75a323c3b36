''' <summary>
''' Wraps an inner abutment-assignment object behind the cBMAbutmentAssign interface and forwards
''' each call to it unchanged, so the caller sees exactly the inner object's Integer status and
''' outputs. The Overwrite child is wrapped the first time it is asked for and then reused, so
''' repeated access does not build new wrappers. Because every member is Private and bound with
''' Implements, callers can reach them only through a cBMAbutmentAssign reference.
''' </summary>
Friend Class wBMAbutmentAssign
    Inherits cWrapper(Of cBMAbutmentAssign)
    Implements cBMAbutmentAssign

    Public Sub New(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Holds the cached child wrapper and stays Nothing until Overwrite is first read.
    ''' </summary>
    Private m_OverWrite As wBMAbutmentAssignOverwrite
    Private ReadOnly Property Overwrite As cBMAbutmentAssignOverwrite Implements cBMAbutmentAssign.Overwrite
        Get
            ' Creates the wrapper once on first access, and every later read returns that same
            ' instance.
            If m_OverWrite Is Nothing Then
                ' The inner Overwrite value is fetched through SafeProp with a lambda that selects
                ' it. The child is given OAPIVersionNumberGUI, not the version passed to this
                ' object's constructor.
                m_OverWrite = New wBMAbutmentAssignOverwrite(Me.SafeProp(Function(t) t.Overwrite), OAPIVersionNumberGUI)
            End If
            Return m_OverWrite
        End Get
    End Property

    ''' <summary>
    ''' The output arguments are passed on ByRef, so whatever the inner call writes into SupportName
    ''' through DiaphragmOffsetLocation reaches the caller. Name and AbutmentLocation are only
    ''' inputs that select the record.
    ''' </summary>
    Private Function GetSuperstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef SupportName As String, ByRef AbutmentDirection As String, ByRef DiaphragmProperty As String, ByRef InteriorDiaphragm As String, ByRef ClosurePourDiaphragm As String, ByRef DiaphragmOffsetLocation As Integer) As Integer Implements cBMAbutmentAssign.GetSuperstructureAssignment
      Return ObjInner.GetSuperstructureAssignment(Name, AbutmentLocation, SupportName, AbutmentDirection, DiaphragmProperty, InteriorDiaphragm, ClosurePourDiaphragm, DiaphragmOffsetLocation)
    End Function

    ''' <summary>
    ''' The setter takes the same eight values as the getter, but by value. This wrapper does no
    ''' checking of its own, so rejected input shows up only in the returned status.
    ''' </summary>
    Private Function SetSuperstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal SupportName As String, ByVal AbutmentDirection As String, ByVal DiaphragmProperty As String, ByVal InteriorDiaphragm As String, ByVal ClosurePourDiaphragm As String, ByVal DiaphragmOffsetLocation As Integer) As Integer Implements cBMAbutmentAssign.SetSuperstructureAssignment
      Return ObjInner.SetSuperstructureAssignment(Name, AbutmentLocation, SupportName, AbutmentDirection, DiaphragmProperty, InteriorDiaphragm, ClosurePourDiaphragm, DiaphragmOffsetLocation)
    End Function

    ''' <summary>
    ''' SubstructureType, AbutmentOrBentProperty, Elevation and HorizontalOffset are filled by the
    ''' inner call through ByRef.
    ''' </summary>
    Private Function GetSubstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef SubstructureType As Integer, ByRef AbutmentOrBentProperty As String, ByRef Elevation As Double, ByRef HorizontalOffset As Double) As Integer Implements cBMAbutmentAssign.GetSubstructureAssignment
      Return ObjInner.GetSubstructureAssignment(Name, AbutmentLocation, SubstructureType, AbutmentOrBentProperty, Elevation, HorizontalOffset)
    End Function

    Private Function SetSubstructureAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal SubstructureType As Integer, ByVal AbutmentOrBentProperty As String, ByVal Elevation As Double, ByVal HorizontalOffset As Double) As Integer Implements cBMAbutmentAssign.SetSubstructureAssignment
      Return ObjInner.SetSubstructureAssignment(Name, AbutmentLocation, SubstructureType, AbutmentOrBentProperty, Elevation, HorizontalOffset)
    End Function

    ''' <summary>
    ''' This returns all ten bearing values in one call. Use GetBearingAssignmentType below when
    ''' only the type is needed.
    ''' </summary>
    Private Function GetBearingAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef BearingAssignmentType As Integer, ByRef BearingProperty As String, ByRef RestrainerProperty As String, ByRef ElevationAtLayoutLine As Double, ByRef RotationAngle As Double, ByRef NumberOfBearings As Integer, ByRef UniformSpacing As Double, ByRef BearingOffset As Double) As Integer Implements cBMAbutmentAssign.GetBearingAssignment
      Return ObjInner.GetBearingAssignment(Name, AbutmentLocation, BearingAssignmentType, BearingProperty, RestrainerProperty, ElevationAtLayoutLine, RotationAngle, NumberOfBearings, UniformSpacing, BearingOffset)
    End Function

    ''' <summary>
    ''' The argument order matches GetBearingAssignment, so values read by the getter can be passed
    ''' straight back here after editing.
    ''' </summary>
    Private Function SetBearingAssignment(ByVal Name As String, ByVal AbutmentLocation As Integer, ByVal BearingAssignmentType As Integer, ByVal BearingProperty As String, ByVal RestrainerProperty As String, ByVal ElevationAtLayoutLine As Double, ByVal RotationAngle As Double, ByVal NumberOfBearings As Integer, ByVal UniformSpacing As Double, ByVal BearingOffset As Double) As Integer Implements cBMAbutmentAssign.SetBearingAssignment
      Return ObjInner.SetBearingAssignment(Name, AbutmentLocation, BearingAssignmentType, BearingProperty, RestrainerProperty, ElevationAtLayoutLine, RotationAngle, NumberOfBearings, UniformSpacing, BearingOffset)
    End Function

    ''' <summary>
    ''' This forwards only the type lookup and fills BearingAssignmentType through ByRef.
    ''' </summary>
    Private Function GetBearingAssignmentType(ByVal Name As String, ByVal AbutmentLocation As Integer, ByRef BearingAssignmentType As Integer) As Integer Implements cBMAbutmentAssign.GetBearingAssignmentType
      Return ObjInner.GetBearingAssignmentType(Name, AbutmentLocation, BearingAssignmentType)
    End Function

End Class
