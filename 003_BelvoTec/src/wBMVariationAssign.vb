''' <summary>
''' Exposes the variation-assign interface in two ways. Span-level get and set calls go unchanged to
''' the inner object held by the cWrapper base, and sixteen read-only properties each hand back a
''' child wrapper for one child interface. A child wrapper is built on the first read of its
''' property from SafeProp's result for a lambda that selects the matching property of the inner
''' object. It is then kept in a private field, so later reads return that same instance. A property
''' never read never gets a wrapper. Every member is Private and reachable only through a
''' cBMVariationAssign reference.
''' </summary>
Friend Class wBMVariationAssign
    Inherits cWrapper(Of cBMVariationAssign)
    Implements cBMVariationAssign

    ''' <summary>
    ''' These are cache fields, one per child property below. Each is written only by its own getter
    ''' and only while it is still Nothing.
    ''' </summary>
    Private m_ConcreteBoxGirderAASHTOPCIASBI As wBMVariationAssignConcreteBoxGirderAASHTOPCIASBI
    Private m_ConcreteBoxGirderAdvanced As wBMVariationAssignConcreteBoxGirderAdvanced
    Private m_ConcreteBoxGirderClipped As wBMVariationAssignConcreteBoxGirderClipped
    Private m_ConcreteBoxGirderRadius As wBMVariationAssignConcreteBoxGirderRadius
    Private m_ConcreteBoxGirderSloped As wBMVariationAssignConcreteBoxGirderSloped
    Private m_ConcreteBoxGirderSlopedMax As wBMVariationAssignConcreteBoxGirderSlopedMax
    Private m_ConcreteBoxGirderVertical As wBMVariationAssignConcreteBoxGirderVertical
    Private m_ConcreteFlatSlab As wBMVariationAssignConcreteFlatSlab
    Private m_ConcreteSolidGirder As wBMVariationAssignConcreteSolidGirder
    Private m_ConcreteTeeBeam As wBMVariationAssignConcreteTeeBeam
    Private m_PrecastConcreteIGirder As wBMVariationAssignPrecastConcreteIGirder
    Private m_PrecastConcreteSuperTGirder As wBMVariationAssignPrecastConcreteSuperTGirder
    Private m_PrecastConcreteUGirder As wBMVariationAssignPrecastConcreteUGirder
    Private m_SteelIGirder As wBMVariationAssignSteelIGirder
    Private m_SteelUGirder As wBMVariationAssignSteelUGirder
    Private m_User As wBMVariationAssignUser
    ''' <summary>
    ''' This is the first instance of the lazy pattern all sixteen properties share: test the cache,
    ''' build the wrapper on a miss, and return the cache.
    ''' </summary>
    Private ReadOnly Property ConcreteBoxGirderAASHTOPCIASBI As cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI Implements cBMVariationAssign.ConcreteBoxGirderAASHTOPCIASBI
        Get
            ' Is Nothing is the only test, so once a field is assigned its wrapper is never
            ' rebuilt for the life of this object.
            If m_ConcreteBoxGirderAASHTOPCIASBI Is Nothing Then
                ' The lambda names the inner property to read, and SafeProp's result is what the
                ' new wrapper wraps. The wrapper is given OAPIVersionNumberGUI as its version, not
                ' the version passed to this object's constructor.
                m_ConcreteBoxGirderAASHTOPCIASBI = New wBMVariationAssignConcreteBoxGirderAASHTOPCIASBI(SafeProp(Of cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI)(Function(t) t.ConcreteBoxGirderAASHTOPCIASBI), OAPIVersionNumberGUI)
            End If
            ' The wrapper is returned as the interface type, so callers see only that interface's
            ' members, and repeated reads give back the same instance.
            Return m_ConcreteBoxGirderAASHTOPCIASBI
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderAdvanced As cBMVariationAssignConcreteBoxGirderAdvanced Implements cBMVariationAssign.ConcreteBoxGirderAdvanced
        Get
            ' The cache test is the same as above. Keep each field paired with its own property: a
            ' copied block left with the old field name would make two properties share one cache.
            If m_ConcreteBoxGirderAdvanced Is Nothing Then
                m_ConcreteBoxGirderAdvanced = New wBMVariationAssignConcreteBoxGirderAdvanced(SafeProp(Of cBMVariationAssignConcreteBoxGirderAdvanced)(Function(t) t.ConcreteBoxGirderAdvanced), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderAdvanced
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderClipped As cBMVariationAssignConcreteBoxGirderClipped Implements cBMVariationAssign.ConcreteBoxGirderClipped
        Get
            If m_ConcreteBoxGirderClipped Is Nothing Then
                ' Clipped gets its own wrapper class and cache, built from
                ' t.ConcreteBoxGirderClipped.
                m_ConcreteBoxGirderClipped = New wBMVariationAssignConcreteBoxGirderClipped(SafeProp(Of cBMVariationAssignConcreteBoxGirderClipped)(Function(t) t.ConcreteBoxGirderClipped), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderClipped
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderRadius As cBMVariationAssignConcreteBoxGirderRadius Implements cBMVariationAssign.ConcreteBoxGirderRadius
        Get
            If m_ConcreteBoxGirderRadius Is Nothing Then
                ' Each lambda reads a different inner property, so the Radius wrapper wraps only
                ' what that property yields.
                m_ConcreteBoxGirderRadius = New wBMVariationAssignConcreteBoxGirderRadius(SafeProp(Of cBMVariationAssignConcreteBoxGirderRadius)(Function(t) t.ConcreteBoxGirderRadius), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderRadius
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderSloped As cBMVariationAssignConcreteBoxGirderSloped Implements cBMVariationAssign.ConcreteBoxGirderSloped
        Get
            If m_ConcreteBoxGirderSloped Is Nothing Then
                ' Sloped is cached in m_ConcreteBoxGirderSloped, which is separate from the
                ' SlopedMax field.
                m_ConcreteBoxGirderSloped = New wBMVariationAssignConcreteBoxGirderSloped(SafeProp(Of cBMVariationAssignConcreteBoxGirderSloped)(Function(t) t.ConcreteBoxGirderSloped), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderSloped
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderSlopedMax As cBMVariationAssignConcreteBoxGirderSlopedMax Implements cBMVariationAssign.ConcreteBoxGirderSlopedMax
        Get
            If m_ConcreteBoxGirderSlopedMax Is Nothing Then
                ' SlopedMax has its own field and wrapper class distinct from Sloped, so the two
                ' properties never return the same instance.
                m_ConcreteBoxGirderSlopedMax = New wBMVariationAssignConcreteBoxGirderSlopedMax(SafeProp(Of cBMVariationAssignConcreteBoxGirderSlopedMax)(Function(t) t.ConcreteBoxGirderSlopedMax), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderSlopedMax
        End Get
    End Property
    Private ReadOnly Property ConcreteBoxGirderVertical As cBMVariationAssignConcreteBoxGirderVertical Implements cBMVariationAssign.ConcreteBoxGirderVertical
        Get
            If m_ConcreteBoxGirderVertical Is Nothing Then
                ' The Vertical wrapper is built the same way, on first read only.
                m_ConcreteBoxGirderVertical = New wBMVariationAssignConcreteBoxGirderVertical(SafeProp(Of cBMVariationAssignConcreteBoxGirderVertical)(Function(t) t.ConcreteBoxGirderVertical), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteBoxGirderVertical
        End Get
    End Property
    Private ReadOnly Property ConcreteFlatSlab As cBMVariationAssignConcreteFlatSlab Implements cBMVariationAssign.ConcreteFlatSlab
        Get
            If m_ConcreteFlatSlab Is Nothing Then
                ' Flat-slab, solid-girder and tee-beam properties follow the same shape, each from
                ' its own inner property.
                m_ConcreteFlatSlab = New wBMVariationAssignConcreteFlatSlab(SafeProp(Of cBMVariationAssignConcreteFlatSlab)(Function(t) t.ConcreteFlatSlab), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteFlatSlab
        End Get
    End Property
    Private ReadOnly Property ConcreteSolidGirder As cBMVariationAssignConcreteSolidGirder Implements cBMVariationAssign.ConcreteSolidGirder
        Get
            If m_ConcreteSolidGirder Is Nothing Then
                m_ConcreteSolidGirder = New wBMVariationAssignConcreteSolidGirder(SafeProp(Of cBMVariationAssignConcreteSolidGirder)(Function(t) t.ConcreteSolidGirder), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteSolidGirder
        End Get
    End Property
    Private ReadOnly Property ConcreteTeeBeam As cBMVariationAssignConcreteTeeBeam Implements cBMVariationAssign.ConcreteTeeBeam
        Get
            If m_ConcreteTeeBeam Is Nothing Then
                m_ConcreteTeeBeam = New wBMVariationAssignConcreteTeeBeam(SafeProp(Of cBMVariationAssignConcreteTeeBeam)(Function(t) t.ConcreteTeeBeam), OAPIVersionNumberGUI)
            End If
            Return m_ConcreteTeeBeam
        End Get
    End Property
    Private ReadOnly Property PrecastConcreteIGirder As cBMVariationAssignPrecastConcreteIGirder Implements cBMVariationAssign.PrecastConcreteIGirder
        Get
            If m_PrecastConcreteIGirder Is Nothing Then
                ' The precast and steel girder wrappers are built exactly like the concrete ones,
                ' each from the inner property named in its lambda.
                m_PrecastConcreteIGirder = New wBMVariationAssignPrecastConcreteIGirder(SafeProp(Of cBMVariationAssignPrecastConcreteIGirder)(Function(t) t.PrecastConcreteIGirder), OAPIVersionNumberGUI)
            End If
            Return m_PrecastConcreteIGirder
        End Get
    End Property
    Private ReadOnly Property PrecastConcreteSuperTGirder As cBMVariationAssignPrecastConcreteSuperTGirder Implements cBMVariationAssign.PrecastConcreteSuperTGirder
        Get
            If m_PrecastConcreteSuperTGirder Is Nothing Then
                m_PrecastConcreteSuperTGirder = New wBMVariationAssignPrecastConcreteSuperTGirder(SafeProp(Of cBMVariationAssignPrecastConcreteSuperTGirder)(Function(t) t.PrecastConcreteSuperTGirder), OAPIVersionNumberGUI)
            End If
            Return m_PrecastConcreteSuperTGirder
        End Get
    End Property
    Private ReadOnly Property PrecastConcreteUGirder As cBMVariationAssignPrecastConcreteUGirder Implements cBMVariationAssign.PrecastConcreteUGirder
        Get
            If m_PrecastConcreteUGirder Is Nothing Then
                m_PrecastConcreteUGirder = New wBMVariationAssignPrecastConcreteUGirder(SafeProp(Of cBMVariationAssignPrecastConcreteUGirder)(Function(t) t.PrecastConcreteUGirder), OAPIVersionNumberGUI)
            End If
            Return m_PrecastConcreteUGirder
        End Get
    End Property
    Private ReadOnly Property SteelIGirder As cBMVariationAssignSteelIGirder Implements cBMVariationAssign.SteelIGirder
        Get
            If m_SteelIGirder Is Nothing Then
                ' If the Steel I-girder wrapper's construction throws, the field stays Nothing and
                ' the next read tries again.
                m_SteelIGirder = New wBMVariationAssignSteelIGirder(SafeProp(Of cBMVariationAssignSteelIGirder)(Function(t) t.SteelIGirder), OAPIVersionNumberGUI)
            End If
            Return m_SteelIGirder
        End Get
    End Property
    Private ReadOnly Property SteelUGirder As cBMVariationAssignSteelUGirder Implements cBMVariationAssign.SteelUGirder
        Get
            If m_SteelUGirder Is Nothing Then
                m_SteelUGirder = New wBMVariationAssignSteelUGirder(SafeProp(Of cBMVariationAssignSteelUGirder)(Function(t) t.SteelUGirder), OAPIVersionNumberGUI)
            End If
            Return m_SteelUGirder
        End Get
    End Property
    Private ReadOnly Property User As cBMVariationAssignUser Implements cBMVariationAssign.User
        Get
            If m_User Is Nothing Then
                ' User follows the same pattern; its lambda reads t.User from the inner object.
                m_User = New wBMVariationAssignUser(SafeProp(Of cBMVariationAssignUser)(Function(t) t.User), OAPIVersionNumberGUI)
            End If
            Return m_User
        End Get
    End Property

    ''' <summary>
    ''' From here on, methods forward to ObjInner directly with no caching. Name and SpanName lead
    ''' every call and pass through unchanged. In GetDefinitionType, DefinitionType and
    ''' ReferencedSpanName are ByRef outputs.
    ''' </summary>
    Private Function GetDefinitionType(Name As String, SpanName As String, ByRef DefinitionType As Integer, ByRef ReferencedSpanName As String) As Integer Implements cBMVariationAssign.GetDefinitionType
        Return ObjInner.GetDefinitionType(Name, SpanName, DefinitionType, ReferencedSpanName)
    End Function

    Private Function SetDefinitionType(Name As String, SpanName As String, DefinitionType As Integer, ReferencedSpanName As String) As Integer Implements cBMVariationAssign.SetDefinitionType
        ' SetDefinitionType takes the same two values ByVal, so nothing is written back to the
        ' caller.
        Return ObjInner.SetDefinitionType(Name, SpanName, DefinitionType, ReferencedSpanName)
    End Function

    ''' <summary>
    ''' StartPoint is an Integer code whose meaning lies with the inner object; it is read ByRef
    ''' here and written ByVal in the setter.
    ''' </summary>
    Private Function GetDistanceStartPoint(Name As String, SpanName As String, ByRef StartPoint As Integer) As Integer Implements cBMVariationAssign.GetDistanceStartPoint
        Return ObjInner.GetDistanceStartPoint(Name, SpanName, StartPoint)
    End Function

    Private Function SetDistanceStartPoint(Name As String, SpanName As String, StartPoint As Integer) As Integer Implements cBMVariationAssign.SetDistanceStartPoint
        Return ObjInner.SetDistanceStartPoint(Name, SpanName, StartPoint)
    End Function

    ''' <summary>
    ''' Cut-line distances travel as Strings, not Doubles, so this wrapper does no numeric parsing
    ''' or unit conversion.
    ''' </summary>
    Private Function GetConcreteBoxGirderDesignData(Name As String, SpanName As String, ByRef TopSlabCutLineDistance As String, ByRef BottomSlabCutLineDistance As String) As Integer Implements cBMVariationAssign.GetConcreteBoxGirderDesignData
        Return ObjInner.GetConcreteBoxGirderDesignData(Name, SpanName, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    Private Function SetConcreteBoxGirderDesignData(Name As String, SpanName As String, TopSlabCutLineDistance As String, BottomSlabCutLineDistance As String) As Integer Implements cBMVariationAssign.SetConcreteBoxGirderDesignData
        Return ObjInner.SetConcreteBoxGirderDesignData(Name, SpanName, TopSlabCutLineDistance, BottomSlabCutLineDistance)
    End Function

    ''' <summary>
    ''' OffsetX and OffsetY are also Strings and pass unchanged in both directions.
    ''' </summary>
    Private Function GetInsertionPoint(Name As String, SpanName As String, ByRef OffsetX As String, ByRef OffsetY As String) As Integer Implements cBMVariationAssign.GetInsertionPoint
        Return ObjInner.GetInsertionPoint(Name, SpanName, OffsetX, OffsetY)
    End Function

    Private Function SetInsertionPoint(Name As String, SpanName As String, OffsetX As String, OffsetY As String) As Integer Implements cBMVariationAssign.SetInsertionPoint
        Return ObjInner.SetInsertionPoint(Name, SpanName, OffsetX, OffsetY)
    End Function

    ''' <summary>
    ''' The four curb values are Strings and are filled through ByRef by the inner call.
    ''' </summary>
    Private Function GetLiveLoadCurbLocations(Name As String, SpanName As String, ByRef DistToInsideEdgeOfLeftCurb As String, ByRef DistToInsideEdgeOfRightCurb As String, ByRef DistanceToCenterlineOfMedianCurb As String, ByRef WidthOfMedianCurb As String) As Integer Implements cBMVariationAssign.GetLiveLoadCurbLocations
        Return ObjInner.GetLiveLoadCurbLocations(Name, SpanName, DistToInsideEdgeOfLeftCurb, DistToInsideEdgeOfRightCurb, DistanceToCenterlineOfMedianCurb, WidthOfMedianCurb)
    End Function

    ''' <summary>
    ''' Unlike the other setters here, this one takes its four curb values ByRef, so the inner call
    ''' can write strings back into the caller's variables.
    ''' </summary>
    Private Function SetLiveLoadCurbLocations(Name As String, SpanName As String, ByRef DistToInsideEdgeOfLeftCurb As String, ByRef DistToInsideEdgeOfRightCurb As String, ByRef DistanceToCenterlineOfMedianCurb As String, ByRef WidthOfMedianCurb As String) As Integer Implements cBMVariationAssign.SetLiveLoadCurbLocations
        Return ObjInner.SetLiveLoadCurbLocations(Name, SpanName, DistToInsideEdgeOfLeftCurb, DistToInsideEdgeOfRightCurb, DistanceToCenterlineOfMedianCurb, WidthOfMedianCurb)
    End Function

    ''' <summary>
    ''' ClearAllSpanVariations takes only the two names and forwards them, so the inner object
    ''' decides what is cleared.
    ''' </summary>
    Private Function ClearAllSpanVariations(Name As String, SpanName As String) As Integer Implements cBMVariationAssign.ClearAllSpanVariations
        Return ObjInner.ClearAllSpanVariations(Name, SpanName)
    End Function

    ''' <summary>
    ''' The constructor has the same shape as the child wrappers it builds: objInner as Object plus
    ''' a version, both handed to the cWrapper base.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
