''' <summary>
''' Exposes a bridge-object interface by passing each call to an inner object and returning its
''' Integer status unchanged. Fifteen sub-objects, such as abutment, bent, load and
''' staged-construction assignments, are each wrapped lazily on first read and cached in their own
''' field. Arrays and counts are passed ByRef so the inner call can fill them for the caller. Five
''' members covering discretization points, survey points and active segments first call
''' CheckVersionMethod and return -99 without reaching the inner object when it reports True. Every
''' member is Private and bound with Implements, so it is reachable only through a cBMBridgeObject
''' reference.
''' </summary>
Friend Class wBMBridgeObject
    Inherits cWrapper(Of cBMBridgeObject)
    Implements cBMBridgeObject

    ''' <summary>
    ''' Both arguments go to the base class unchanged. Nothing is wrapped here, because the child
    ''' wrappers are built only when their properties are first read.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' This field and each m_ field below it cache one child wrapper and stay Nothing until the
    ''' matching property is first read.
    ''' </summary>
    Private m_VariationAssign As wBMVariationAssign
    Private ReadOnly Property VariationAssign As cBMVariationAssign Implements cBMBridgeObject.VariationAssign
        Get
            ' On first access this builds the child from SafeProp applied to the inner
            ' VariationAssign, and later reads return the cached instance. Each of the other
            ' fourteen properties follows the same steps for its own member.
            If m_VariationAssign Is Nothing Then
                ' Each child is given OAPIVersionNumberGUI rather than the version this object
                ' received in its constructor.
                m_VariationAssign = New wBMVariationAssign(Me.SafeProp(Function(t) t.VariationAssign), OAPIVersionNumberGUI)
            End If
            Return m_VariationAssign
        End Get
    End Property

    Private m_AbutmentAssign As wBMAbutmentAssign
    Private ReadOnly Property AbutmentAssign As cBMAbutmentAssign Implements cBMBridgeObject.AbutmentAssign
        Get
            If m_AbutmentAssign Is Nothing Then
                ' This is the same wrapper class the abutment file defines, so its Overwrite child
                ' is in turn cached inside this cached instance.
                m_AbutmentAssign = New wBMAbutmentAssign(Me.SafeProp(Function(t) t.AbutmentAssign), OAPIVersionNumberGUI)
            End If
            Return m_AbutmentAssign
        End Get
    End Property

    Private m_BentAssign As wBMBentAssign
    Private ReadOnly Property BentAssign As cBMBentAssign Implements cBMBridgeObject.BentAssign
        Get
            If m_BentAssign Is Nothing Then
                m_BentAssign = New wBMBentAssign(Me.SafeProp(Function(t) t.BentAssign), OAPIVersionNumberGUI)
            End If
            Return m_BentAssign
        End Get
    End Property

    Private m_HingeAssign As wBMHingeAssign
    Private ReadOnly Property HingeAssign As cBMHingeAssign Implements cBMBridgeObject.HingeAssign
        Get
            If m_HingeAssign Is Nothing Then
                m_HingeAssign = New wBMHingeAssign(Me.SafeProp(Function(t) t.HingeAssign), OAPIVersionNumberGUI)
            End If
            Return m_HingeAssign
        End Get
    End Property

    Private m_DiaphragmAssign As wBMDiaphragmAssign
    Private ReadOnly Property DiaphragmAssign As cBMDiaphragmAssign Implements cBMBridgeObject.DiaphragmAssign
        Get
            If m_DiaphragmAssign Is Nothing Then
                m_DiaphragmAssign = New wBMDiaphragmAssign(Me.SafeProp(Function(t) t.DiaphragmAssign), OAPIVersionNumberGUI)
            End If
            Return m_DiaphragmAssign
        End Get
    End Property

    Private m_SpliceAssign As wBMSpliceAssign
    Private ReadOnly Property SpliceAssign As cBMSpliceAssign Implements cBMBridgeObject.SpliceAssign
        Get
            If m_SpliceAssign Is Nothing Then
                m_SpliceAssign = New wBMSpliceAssign(Me.SafeProp(Function(t) t.SpliceAssign), OAPIVersionNumberGUI)
            End If
            Return m_SpliceAssign
        End Get
    End Property

    Private m_SuperelevationAssign As wBMSuperelevationAssign
    Private ReadOnly Property SuperelevationAssign As cBMSuperelevationAssign Implements cBMBridgeObject.SuperelevationAssign
        Get
            If m_SuperelevationAssign Is Nothing Then
                m_SuperelevationAssign = New wBMSuperelevationAssign(Me.SafeProp(Function(t) t.SuperelevationAssign), OAPIVersionNumberGUI)
            End If
            Return m_SuperelevationAssign
        End Get
    End Property

    Private m_PrestressTendonAssign As wBMPrestressTendonAssign
    Private ReadOnly Property PrestressTendonAssign As cBMPrestressTendonAssign Implements cBMBridgeObject.PrestressTendonAssign
        Get
            If m_PrestressTendonAssign Is Nothing Then
                m_PrestressTendonAssign = New wBMPrestressTendonAssign(Me.SafeProp(Function(t) t.PrestressTendonAssign), OAPIVersionNumberGUI)
            End If
            Return m_PrestressTendonAssign
        End Get
    End Property

    Private m_LoadAssignPoint As wBMLoadAssignPoint
    Private ReadOnly Property LoadAssignPoint As cBMLoadAssignPoint Implements cBMBridgeObject.LoadAssignPoint
        Get
            If m_LoadAssignPoint Is Nothing Then
                ' The point, line and area load wrappers each cache separately, so reading one
                ' does not create the others.
                m_LoadAssignPoint = New wBMLoadAssignPoint(Me.SafeProp(Function(t) t.LoadAssignPoint), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignPoint
        End Get
    End Property

    Private m_LoadAssignLine As wBMLoadAssignLine
    Private ReadOnly Property LoadAssignLine As cBMLoadAssignLine Implements cBMBridgeObject.LoadAssignLine
        Get
            If m_LoadAssignLine Is Nothing Then
                m_LoadAssignLine = New wBMLoadAssignLine(Me.SafeProp(Function(t) t.LoadAssignLine), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignLine
        End Get
    End Property

    Private m_LoadAssignArea As wBMLoadAssignArea
    Private ReadOnly Property LoadAssignArea As cBMLoadAssignArea Implements cBMBridgeObject.LoadAssignArea
        Get
            If m_LoadAssignArea Is Nothing Then
                m_LoadAssignArea = New wBMLoadAssignArea(Me.SafeProp(Function(t) t.LoadAssignArea), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignArea
        End Get
    End Property

    Private m_LoadAssignTemperature As wBMLoadAssignTemperature
    Private ReadOnly Property LoadAssignTemperature As cBMLoadAssignTemperature Implements cBMBridgeObject.LoadAssignTemperature
        Get
            If m_LoadAssignTemperature Is Nothing Then
                m_LoadAssignTemperature = New wBMLoadAssignTemperature(Me.SafeProp(Function(t) t.LoadAssignTemperature), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignTemperature
        End Get
    End Property

    Private m_LoadAssignWind As wBMLoadAssignWind
    Private ReadOnly Property LoadAssignWind As cBMLoadAssignWind Implements cBMBridgeObject.LoadAssignWind
        Get
            If m_LoadAssignWind Is Nothing Then
                m_LoadAssignWind = New wBMLoadAssignWind(Me.SafeProp(Function(t) t.LoadAssignWind), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignWind
        End Get
    End Property

    Private m_LoadAssignSlabWetConcrete As wBMLoadAssignSlabWetConcrete
    Private ReadOnly Property LoadAssignSlabWetConcrete As cBMLoadAssignSlabWetConcrete Implements cBMBridgeObject.LoadAssignSlabWetConcrete
        Get
            If m_LoadAssignSlabWetConcrete Is Nothing Then
                m_LoadAssignSlabWetConcrete = New wBMLoadAssignSlabWetConcrete(Me.SafeProp(Function(t) t.LoadAssignSlabWetConcrete), OAPIVersionNumberGUI)
            End If
            Return m_LoadAssignSlabWetConcrete
        End Get
    End Property

    Private m_StagedConstructionGroup As wBMStagedConstructionGroup
    Private ReadOnly Property StagedConstructionGroup As cBMStagedConstructionGroup Implements cBMBridgeObject.StagedConstructionGroup
        Get
            If m_StagedConstructionGroup Is Nothing Then
                ' This is the last of the lazily built children, and it follows the same
                ' check-then-create steps as those above.
                m_StagedConstructionGroup = New wBMStagedConstructionGroup(Me.SafeProp(Function(t) t.StagedConstructionGroup), OAPIVersionNumberGUI)
            End If
            Return m_StagedConstructionGroup
        End Get
    End Property

    ''' <summary>
    ''' This returns the inner object's count directly, with no status code and no version check.
    ''' </summary>
    Private Function Count() As Integer Implements cBMBridgeObject.Count
      Return ObjInner.Count()
    End Function

    ''' <summary>
    ''' Both NumberNames and MyName are outputs filled by the inner call, so the caller's array is
    ''' replaced or resized there, not here.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMBridgeObject.GetNameList
      Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    Private Function Delete(ByVal Name As String) As Integer Implements cBMBridgeObject.Delete
      Return ObjInner.Delete(Name)
    End Function

    Private Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMBridgeObject.ChangeName
      Return ObjInner.ChangeName(Name, Newname)
    End Function

    ''' <summary>
    ''' Name is ByRef, so the inner call can hand back a name that differs from the one requested.
    ''' </summary>
    Private Function AddNewGeneral(ByRef Name As String, ByVal LayoutLine As String, ByVal DeckSection As String, ByVal StartAbutment As String, ByVal StartBearing As String, ByVal EndAbutment As String, ByVal EndBearing As String) As Integer Implements cBMBridgeObject.AddNewGeneral
      Return ObjInner.AddNewGeneral(Name, LayoutLine, DeckSection, StartAbutment, StartBearing, EndAbutment, EndBearing)
    End Function

    ''' <summary>
    ''' Name is ByRef here for the same reason as in AddNewGeneral. BridgeObjectToCopy names the
    ''' existing object to copy.
    ''' </summary>
    Private Function AddCopy(ByRef Name As String, ByVal BridgeObjectToCopy As String) As Integer Implements cBMBridgeObject.AddCopy
      Return ObjInner.AddCopy(Name, BridgeObjectToCopy)
    End Function

    Private Function UpdateWithSameParameters(ByVal Name As String, ByVal Action As Integer) As Integer Implements cBMBridgeObject.UpdateWithSameParameters
      Return ObjInner.UpdateWithSameParameters(Name, Action)
    End Function

    ''' <summary>
    ''' All nine settings go to the inner Update in the same order. UpdateWithSameParameters above
    ''' takes only Name and Action.
    ''' </summary>
    Private Function Update(ByVal Name As String, ByVal Action As Integer, ByVal ModelType As Integer, ByVal SubmeshSize As Double, ByVal ApplyAreaPropModifier As Boolean, ByVal MaxDeckSegmentLength As Double, ByVal MaxCapSegmentLength As Double, ByVal MaxColumnSegmentLength As Double, ByVal MeshSlabAtCriticalSteelIGirderLocations As Boolean) As Integer Implements cBMBridgeObject.Update
      Return ObjInner.Update(Name, Action, ModelType, SubmeshSize, ApplyAreaPropModifier, MaxDeckSegmentLength, MaxCapSegmentLength, MaxColumnSegmentLength, MeshSlabAtCriticalSteelIGirderLocations)
    End Function

    Private Function SetLockUpdateLinkedModel(ByVal Name As String, ByVal IsLocked As Boolean) As Integer Implements cBMBridgeObject.SetLockUpdateLinkedModel
      Return ObjInner.SetLockUpdateLinkedModel(Name, IsLocked)
    End Function

    Private Function GetLockUpdateLinkedModel(ByVal Name As String, ByRef IsLocked As Boolean) As Integer Implements cBMBridgeObject.GetLockUpdateLinkedModel
      Return ObjInner.GetLockUpdateLinkedModel(Name, IsLocked)
    End Function

    ''' <summary>
    ''' NumberNames and Name come back together. The locked state they list is the one set per
    ''' object through SetLockUpdateLinkedModel.
    ''' </summary>
    Private Function GetBridgeObjectsLockedForUpdate(ByRef NumberNames As Integer, ByRef Name() As String) As Integer Implements cBMBridgeObject.GetBridgeObjectsLockedForUpdate
      Return ObjInner.GetBridgeObjectsLockedForUpdate(NumberNames, Name)
    End Function

    Private Function GetBridgeObjectsWithPendingChanges(ByRef NumberNames As Integer, ByRef Name() As String) As Integer Implements cBMBridgeObject.GetBridgeObjectsWithPendingChanges
      Return ObjInner.GetBridgeObjectsWithPendingChanges(NumberNames, Name)
    End Function

    Private Function GetLayoutLine(ByVal Name As String, ByRef LayoutLine As String) As Integer Implements cBMBridgeObject.GetLayoutLine
      Return ObjInner.GetLayoutLine(Name, LayoutLine)
    End Function

    Private Function SetLayoutLine(ByVal Name As String, ByVal LayoutLine As String) As Integer Implements cBMBridgeObject.SetLayoutLine
      Return ObjInner.SetLayoutLine(Name, LayoutLine)
    End Function

    ''' <summary>
    ''' StartStation and the three arrays are all outputs. SpanName, EndStation and SpanLength are
    ''' filled by the inner call.
    ''' </summary>
    Private Function GetSpanLayout(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef EndStation() As Double, ByRef SpanLength() As Double) As Integer Implements cBMBridgeObject.GetSpanLayout
      Return ObjInner.GetSpanLayout(Name, StartStation, SpanName, EndStation, SpanLength)
    End Function

    ''' <summary>
    ''' These arrays are declared ByRef even though they carry input, so the inner call is able to
    ''' write back into the caller's arrays.
    ''' </summary>
    Private Function SetSpanLayoutByStation(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef EndStation() As Double) As Integer Implements cBMBridgeObject.SetSpanLayoutByStation
      Return ObjInner.SetSpanLayoutByStation(Name, StartStation, SpanName, EndStation)
    End Function

    ''' <summary>
    ''' This takes span lengths instead of the end stations used by SetSpanLayoutByStation. The
    ''' other arguments are the same.
    ''' </summary>
    Private Function SetSpanLayoutByLength(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef SpanLength() As Double) As Integer Implements cBMBridgeObject.SetSpanLayoutByLength
      Return ObjInner.SetSpanLayoutByLength(Name, StartStation, SpanName, SpanLength)
    End Function

    Private Function GetDeckSectionAssigns(ByVal Name As String, ByRef SpanName() As String, ByRef DeckSection() As String, ByRef SectionVaries() As Boolean) As Integer Implements cBMBridgeObject.GetDeckSectionAssigns
      Return ObjInner.GetDeckSectionAssigns(Name, SpanName, DeckSection, SectionVaries)
    End Function

    ''' <summary>
    ''' SpanName and DeckSection go in as parallel arrays. SectionVaries is only returned by
    ''' GetDeckSectionAssigns and is not set here.
    ''' </summary>
    Private Function SetDeckSectionAssigns(ByVal Name As String, ByRef SpanName() As String, ByRef DeckSection() As String) As Integer Implements cBMBridgeObject.SetDeckSectionAssigns
      Return ObjInner.SetDeckSectionAssigns(Name, SpanName, DeckSection)
    End Function

    Private Function GetUserDiscretizationPoints(ByVal Name As String, ByRef NumberDiscretizationPoints As Integer, ByRef SpanName() As String, ByRef Distance() As Double, ByRef Bearing() As String) As Integer Implements cBMBridgeObject.GetUserDiscretizationPoints
      ' When CheckVersionMethod returns True, -99 is returned at once and the inner object is
      ' never called, so the ByRef outputs keep whatever the caller passed in.
      If CheckVersionMethod(2.006, 0#, 2.006, 0#, 0#) Then Return -99
      Return ObjInner.GetUserDiscretizationPoints(Name, NumberDiscretizationPoints, SpanName, Distance, Bearing)
    End Function

    Private Function SetUserDiscretizationPoints(ByVal Name As String, ByRef SpanName() As String, ByRef Distance() As Double, ByRef Bearing() As String) As Integer Implements cBMBridgeObject.SetUserDiscretizationPoints
      ' This uses the same CheckVersionMethod arguments as the getter, so the two are either both
      ' available or both return -99.
      If CheckVersionMethod(2.006, 0#, 2.006, 0#, 0#) Then Return -99
      Return ObjInner.SetUserDiscretizationPoints(Name, SpanName, Distance, Bearing)
    End Function

    Private Function GetSegmentSurveyPoints(ByVal Name As String, ByVal SegmentName As String, ByVal SupportName As String, ByVal SegmentEdge As Integer, ByVal CSys As String, ByRef NumberPoints As Integer, ByRef PointLabels() As String, ByRef XCoord() As Double, ByRef YCoord() As Double, ByRef ZCoord() As Double) As Integer Implements cBMBridgeObject.GetSegmentSurveyPoints
      ' This check uses the 2.007 argument set, which it shares with the two methods below it,
      ' instead of the 2.006 set used above.
      If CheckVersionMethod(2.007, 0#, 2.007, 0#, 0#) Then Return -99
      Return ObjInner.GetSegmentSurveyPoints(Name, SegmentName, SupportName, SegmentEdge, CSys, NumberPoints, PointLabels, XCoord, YCoord, ZCoord)
    End Function

    Private Function GetSurveyPointsDeflections(ByVal Name As String, ByVal SegmentName As String, ByVal SupportName As String, ByVal SegmentEdge As Integer, ByVal CSys As String, ByVal ParentSchedule As String, ByVal OutputID As String, ByRef NumberPoints As Integer, ByRef PointLabels() As String, ByRef XDisp() As Double, ByRef YDisp() As Double, ByRef ZDisp() As Double) As Integer Implements cBMBridgeObject.GetSurveyPointsDeflections
      ' This gives the same point lookup as GetSegmentSurveyPoints, plus ParentSchedule and
      ' OutputID. It returns displacements in place of coordinates.
      If CheckVersionMethod(2.007, 0#, 2.007, 0#, 0#) Then Return -99
      Return ObjInner.GetSurveyPointsDeflections(Name, SegmentName, SupportName, SegmentEdge, CSys, ParentSchedule, OutputID, NumberPoints, PointLabels, XDisp, YDisp, ZDisp)
    End Function

  Private Function GetActiveSegments(ByVal Name As String, ByVal ParentSchedule As String, ByVal OutputID As String, ByRef NumberSegments As Integer, ByRef Segments() As String) As Integer Implements cBMBridgeObject.GetActiveSegments
      ' When the check passes, NumberSegments and Segments are filled by the inner call. Otherwise
      ' -99 comes back and both stay as the caller passed them.
      If CheckVersionMethod(2.007, 0#, 2.007, 0#, 0#) Then Return -99
      Return ObjInner.GetActiveSegments(Name, ParentSchedule, OutputID, NumberSegments, Segments)
    End Function

End Class
