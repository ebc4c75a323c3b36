' Wraps the bridge object interface so each call reaches an inner object and its integer status,
' count or flag comes back unchanged. Four child wrappers, for superstructure sections, cross
' diaphragms, bridge groups and tendons, are built lazily on first access and cached in fields.
' Most methods come in Get and Set pairs over the same data, such as layout line, spans, span
' segments, supports, erection, travelers and user points. Results come back to callers through
' ByRef scalars and arrays. Numbered variants such as _1 and _2 extend a signature with extra
' arrays, and the shorter forms are kept alongside them.
Option Strict Off
Option Explicit On

Friend Class wBridge
    Inherits cWrapper(Of cBridge)

    Implements cBridge


#Region "Properties"

    ''' <summary>
    ''' Stays Nothing until SuperSection is first read. After that the same wrapper instance is
    ''' returned on every read.
    ''' </summary>
    Private m_SuperSection As wBridgeSection
    Private ReadOnly Property cBridge_SuperSection() As cBridgeSection Implements cBridge.SuperSection
        Get
            If m_SuperSection Is Nothing Then
                ' SafeProp is given a lambda selecting SuperSection from the inner cBridge. The
                ' child wrapper receives OAPIVersionNumberGUI, not the constructor's version.
                m_SuperSection = New wBridgeSection(SafeProp(Function(t As cBridge) t.SuperSection), OAPIVersionNumberGUI)
            End If

            Return m_SuperSection
        End Get
    End Property

    ''' <summary>
    ''' Uses the same build-once caching as SuperSection, wrapping the inner CrossDiaphragm.
    ''' </summary>
    Private m_CrossDiaphragm As wBridgeCrossDiaphragm
    Private ReadOnly Property cBridge_CrossDiaphragm() As cBridgeCrossDiaphragm Implements cBridge.CrossDiaphragm
        Get
            If m_CrossDiaphragm Is Nothing Then
                m_CrossDiaphragm = New wBridgeCrossDiaphragm(SafeProp(Function(t As cBridge) t.CrossDiaphragm), OAPIVersionNumberGUI)
            End If

            Return m_CrossDiaphragm
        End Get
    End Property

    ''' <summary>
    ''' Cached like the other children, so the inner BridgeGroup property is read only on first
    ''' access.
    ''' </summary>
    Private m_BridgeGroup As wBridgeGroup
    Private ReadOnly Property cBridge_BridgeGroup() As cBridgeGroup Implements cBridge.BridgeGroup
        Get
            If m_BridgeGroup Is Nothing Then
                m_BridgeGroup = New wBridgeGroup(SafeProp(Function(t As cBridge) t.BridgeGroup), OAPIVersionNumberGUI)
            End If

            Return m_BridgeGroup
        End Get
    End Property

    ''' <summary>
    ''' Cached like the other children, wrapping the inner BridgeTendon on first access.
    ''' </summary>
    Private m_BridgeTendon As wBridgeTendon
    Private ReadOnly Property cBridge_BridgeTendon() As cBridgeTendon Implements cBridge.BridgeTendon
        Get
            If m_BridgeTendon Is Nothing Then
                m_BridgeTendon = New wBridgeTendon(SafeProp(Function(t As cBridge) t.BridgeTendon), OAPIVersionNumberGUI)
            End If

            Return m_BridgeTendon
        End Get
    End Property

#End Region

#Region "Interface Functions and Subs"

    ''' <summary>
    ''' Type is an eBridgeObjectType value forwarded unchanged. LayoutLine names the line the new
    ''' object follows.
    ''' </summary>
    Private Function cBridge_Add(Name As String, Type As eBridgeObjectType, LayoutLine As String) As Integer Implements cBridge.Add
        Return ObjInner.Add(Name, Type, LayoutLine)
    End Function

    ''' <summary>
    ''' Returns the inner count directly rather than a status code.
    ''' </summary>
    Private Function cBridge_Count() As Integer Implements cBridge.Count
        Return ObjInner.Count
    End Function

    ''' <summary>
    ''' When Type is omitted, it defaults to eBridgeObjectUserPointType.General, the same default
    ''' used by GetUserPoints and SetUserPoint.
    ''' </summary>
    Private Function cBridge_DeleteUserPoints(Name As String, SpanName As String, Optional Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.DeleteUserPoints
        Return ObjInner.DeleteUserPoints(Name, SpanName, Type)
    End Function

    Private Function cBridge_GetBridgeLayoutLine(Name As String, ByRef LayoutLine As String) As Integer Implements cBridge.GetBridgeLayoutLine
        Return ObjInner.GetBridgeLayoutLine(Name, LayoutLine)
    End Function

    Private Function cBridge_GetBridgeSpanSections(Name As String, ByRef NumberSpans As Integer, ByRef SectionName() As String) As Integer Implements cBridge.GetBridgeSpanSections
        Return ObjInner.GetBridgeSpanSections(Name, NumberSpans, SectionName)
    End Function

    ''' <summary>
    ''' All six outputs, including the LinkedModelExists flag and the four size limits, come back
    ''' ByRef. They match the inputs of SetBridgeUpdateData apart from its Action argument.
    ''' </summary>
    Private Function cBridge_GetBridgeUpdateData(Name As String, ByRef LinkedModelExists As Boolean, ByRef ModelType As Integer, ByRef MaxDeckSegLength As Double, ByRef MaxCapSegLength As Double, ByRef MaxColSegLength As Double, ByRef SubMeshSize As Double) As Integer Implements cBridge.GetBridgeUpdateData
        Return ObjInner.GetBridgeUpdateData(Name, LinkedModelExists, ModelType, MaxDeckSegLength, MaxCapSegLength, MaxColSegLength, SubMeshSize)
    End Function

    ''' <summary>
    ''' Returns the Boolean flag itself, not an integer status.
    ''' </summary>
    Private Function cBridge_GetBridgeUpdateForAnalysisFlag() As Boolean Implements cBridge.GetBridgeUpdateForAnalysisFlag
        Return ObjInner.GetBridgeUpdateForAnalysisFlag
    End Function

    ''' <summary>
    ''' NumberNames sizes the BridgeName array returned ByRef.
    ''' </summary>
    Private Function cBridge_GetNameList(ByRef NumberNames As Integer, ByRef BridgeName() As String) As Integer Implements cBridge.GetNameList
        Return ObjInner.GetNameList(NumberNames, BridgeName)
    End Function

    ''' <summary>
    ''' NumberSupports sizes SupportNames. SetSegmentErection takes the same fields as inputs.
    ''' </summary>
    Private Function cBridge_GetSegmentErection(Name As String, ByRef SegmentName As String, ByRef ErectionType As Integer, ByRef NumberSupports As Integer, ByRef SupportNames() As String) As Integer Implements cBridge.GetSegmentErection
        Return ObjInner.GetSegmentErection(Name, SegmentName, ErectionType, NumberSupports, SupportNames)
    End Function

    ''' <summary>
    ''' NumberSegments is itself an array, unlike the scalar counts elsewhere. SegmentName and
    ''' Length come back alongside it.
    ''' </summary>
    Private Function cBridge_GetSpanSegments(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer Implements cBridge.GetSpanSegments
        Return ObjInner.GetSpanSegments(BridgeObj, NumberSegments, SegmentName, Length)
    End Function

    ''' <summary>
    ''' Adds a Method array of eBridgeSegmentConstructionMethod values to the base segment query.
    ''' </summary>
    Private Function cBridge_GetSpanSegments_1(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, ByRef Method() As eBridgeSegmentConstructionMethod) As Integer Implements cBridge.GetSpanSegments_1
        Return ObjInner.GetSpanSegments_1(BridgeObj, NumberSegments, SegmentName, Length, Method)
    End Function

    ''' <summary>
    ''' Adds a SegmentType array on top of the _1 outputs.
    ''' </summary>
    Private Function cBridge_GetSpanSegments_2(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, ByRef Method() As eBridgeSegmentConstructionMethod, ByRef SegmentType() As eBridgeSegmentType) As Integer Implements cBridge.GetSpanSegments_2
        Return ObjInner.GetSpanSegments_2(BridgeObj, NumberSegments, SegmentName, Length, Method, SegmentType)
    End Function

    Private Function cBridge_GetSpanSupports(BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer Implements cBridge.GetSpanSupports
        Return ObjInner.GetSpanSupports(BridgeObj, SupportType, SupportName)
    End Function

    ''' <summary>
    ''' StartStation and the span names and lengths come back ByRef. The segmental form below
    ''' returns names without lengths.
    ''' </summary>
    Private Function cBridge_GetSpansGeneral(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer Implements cBridge.GetSpansGeneral
        Return ObjInner.GetSpansGeneral(Name, StartStation, NumberSpans, SpanName, Length)
    End Function

    Private Function cBridge_GetSpansSegmental(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String) As Integer Implements cBridge.GetSpansSegmental
        Return ObjInner.GetSpansSegmental(Name, StartStation, NumberSpans, SpanName)
    End Function

    Private Function cBridge_GetStructuralModelOption(Name As String, ByRef ModelOption As Integer) As Integer Implements cBridge.GetStructuralModelOption
        Return ObjInner.GetStructuralModelOption(Name, ModelOption)
    End Function

    Private Function cBridge_GetTravelers(Name As String, ByRef NumberTravelers As Integer, ByRef TravelerNames() As String) As Integer Implements cBridge.GetTravelers
        Return ObjInner.GetTravelers(Name, NumberTravelers, TravelerNames)
    End Function

    ''' <summary>
    ''' Type is both Optional and ByRef, defaulting to General. Count sizes the Distance and Bearing
    ''' arrays.
    ''' </summary>
    Private Function cBridge_GetUserPoints(Name As String, SpanName As String, ByRef Count As Integer, ByRef Distance() As Double, ByRef Bearing() As String, Optional ByRef Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.GetUserPoints
        Return ObjInner.GetUserPoints(Name, SpanName, Count, Distance, Bearing, Type)
    End Function

    Private Function cBridge_SetBridgeLayoutLine(Name As String, LayoutLine As String) As Integer Implements cBridge.SetBridgeLayoutLine
        Return ObjInner.SetBridgeLayoutLine(Name, LayoutLine)
    End Function

    Private Function cBridge_SetBridgeSpanSection(Name As String, Span As Integer, SectionName As String) As Integer Implements cBridge.SetBridgeSpanSection
        Return ObjInner.SetBridgeSpanSection(Name, Span, SectionName)
    End Function

    ''' <summary>
    ''' Action is an input with no counterpart in GetBridgeUpdateData. The other values mirror that
    ''' getter's outputs.
    ''' </summary>
    Private Function cBridge_SetBridgeUpdateData(Name As String, Action As Integer, ModelType As Integer, MaxDeckSegLength As Double, MaxCapSegLength As Double, MaxColSegLength As Double, SubMeshSize As Double) As Integer Implements cBridge.SetBridgeUpdateData
        Return ObjInner.SetBridgeUpdateData(Name, Action, ModelType, MaxDeckSegLength, MaxCapSegLength, MaxColSegLength, SubMeshSize)
    End Function

    ''' <summary>
    ''' Value is ByRef, so any change the inner call makes to it reaches the caller.
    ''' </summary>
    Private Function cBridge_SetBridgeUpdateForAnalysisFlag(ByRef Value As Boolean) As Integer Implements cBridge.SetBridgeUpdateForAnalysisFlag
        Return ObjInner.SetBridgeUpdateForAnalysisFlag(Value)
    End Function

    Private Function cBridge_SetSegmentErection(Name As String, SegmentName As String, ErectionType As Integer, NumberSupports As Integer, SupportNames() As String) As Integer Implements cBridge.SetSegmentErection
        Return ObjInner.SetSegmentErection(Name, SegmentName, ErectionType, NumberSupports, SupportNames)
    End Function

    ''' <summary>
    ''' All three arrays are ByRef here even though this is a setter, so the inner call can change
    ''' or replace them for the caller.
    ''' </summary>
    Private Function cBridge_SetSpanSegments(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer Implements cBridge.SetSpanSegments
        Return ObjInner.SetSpanSegments(BridgeObj, NumberSegments, SegmentName, Length)
    End Function

    ''' <summary>
    ''' Method is passed ByVal, unlike the other arrays. The inner call cannot hand back a different
    ''' array for it.
    ''' </summary>
    Private Function cBridge_SetSpanSegments_1(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, Method() As eBridgeSegmentConstructionMethod) As Integer Implements cBridge.SetSpanSegments_1
        Return ObjInner.SetSpanSegments_1(BridgeObj, NumberSegments, SegmentName, Length, Method)
    End Function

    ''' <summary>
    ''' Method and SegmentType are both ByVal, while the count, name and length arrays stay ByRef as
    ''' in the base form.
    ''' </summary>
    Private Function cBridge_SetSpanSegments_2(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, Method() As eBridgeSegmentConstructionMethod, SegmentType() As eBridgeSegmentType) As Integer Implements cBridge.SetSpanSegments_2
        Return ObjInner.SetSpanSegments_2(BridgeObj, NumberSegments, SegmentName, Length, Method, SegmentType)
    End Function

    Private Function cBridge_SetSpanSupports(BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer Implements cBridge.SetSpanSupports
        Return ObjInner.SetSpanSupports(BridgeObj, SupportType, SupportName)
    End Function

    ''' <summary>
    ''' StartStation and NumberSpans are inputs. SpanName and Length are still ByRef arrays.
    ''' </summary>
    Private Function cBridge_SetSpansGeneral(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer Implements cBridge.SetSpansGeneral
        Return ObjInner.SetSpansGeneral(Name, StartStation, NumberSpans, SpanName, Length)
    End Function

    Private Function cBridge_SetSpansSegmental(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName() As String) As Integer Implements cBridge.SetSpansSegmental
        Return ObjInner.SetSpansSegmental(Name, StartStation, NumberSpans, SpanName)
    End Function

    Private Function cBridge_SetStructuralModelOption(Name As String, ModelOption As Integer) As Integer Implements cBridge.SetStructuralModelOption
        Return ObjInner.SetStructuralModelOption(Name, ModelOption)
    End Function

    Private Function cBridge_SetTravelers(Name As String, NumberTravelers As Integer, TravelerNames() As String) As Integer Implements cBridge.SetTravelers
        Return ObjInner.SetTravelers(Name, NumberTravelers, TravelerNames)
    End Function

    ''' <summary>
    ''' Sets one user point per call by distance and bearing. Type defaults to General when omitted.
    ''' </summary>
    Private Function cBridge_SetUserPoint(Name As String, SpanName As String, Distance As Double, Bearing As String, Optional Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.SetUserPoint
        Return ObjInner.SetUserPoint(Name, SpanName, Distance, Bearing, Type)
    End Function

#End Region

    ''' <summary>
    ''' Only passes the inner object and version to cWrapper. The four child fields stay Nothing
    ''' until first read.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
