''' <summary>
''' Exposes the advanced superstructure interface by forwarding each method to the wrapped inner
''' object and handing back its integer status code unchanged. ByRef outputs are passed straight
''' through, so whatever the inner call writes into them reaches the caller. Eight sub-interfaces
''' are reached through read-only properties; each builds its wrapper on first read from the inner
''' object's matching property, fetched via SafeProp, and caches it in a private field for later
''' reads. Every member is Private and implements the interface, so callers reach them only through
''' a cBridgeAdvancedSuper reference. GetContinuitySupportsForGirder is the one method with logic of
''' its own: a CheckVersionMethod gate that can end the call before the inner object is reached.
''' </summary>
Friend Class wBridgeAdvancedSuper
Inherits cWrapper(Of cBridgeAdvancedSuper)
Implements cBridgeAdvancedSuper


    ''' <summary>
    ''' Cache for the BASConcBox wrapper. It is Nothing until the property is first read and is not
    ''' reassigned afterwards, so the inner object's BASConcBox property is fetched once per wrapper
    ''' instance. If the wrapper constructor throws, the field stays Nothing and the next read tries
    ''' again.
    ''' </summary>
    Private m_BASConcBox As wBASConcBox

    ''' <summary>
    ''' Every read after the first returns the same wBASConcBox instance, so any state held in that
    ''' wrapper persists between reads.
    ''' </summary>
    Private ReadOnly Property BASConcBox() As cBASConcBox Implements cBridgeAdvancedSuper.BASConcBox
        Get

            ' The lambda names which property of the inner object to read, and SafeProp performs
            ' that read. The result is wrapped with OAPIVersionNumberGUI as its version, not the
            ' version passed to this class's constructor.
            If m_BASConcBox Is Nothing Then m_BASConcBox = New wBASConcBox(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASConcBox), OAPIVersionNumberGUI)
            Return m_BASConcBox
        End Get
    End Property

    ''' <summary>
    ''' The remaining seven property and field pairs follow the BASConcBox pattern. Each field is
    ''' typed as the concrete wrapper class while its property returns the interface, so the two
    ''' types must be changed together.
    ''' </summary>
    Private m_BASConcBox2 As wBASConcBox2

    Private ReadOnly Property BASConcBox2() As cBASConcBox2 Implements cBridgeAdvancedSuper.BASConcBox2
        Get

            If m_BASConcBox2 Is Nothing Then m_BASConcBox2 = New wBASConcBox2(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASConcBox2), OAPIVersionNumberGUI)
            Return m_BASConcBox2
        End Get
    End Property

    Private m_BASPrecastComp As wBASPrecastComp

    Private ReadOnly Property BASPrecastComp() As cBASPrecastComp Implements cBridgeAdvancedSuper.BASPrecastComp
        Get

            If m_BASPrecastComp Is Nothing Then m_BASPrecastComp = New wBASPrecastComp(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASPrecastComp), OAPIVersionNumberGUI)
            Return m_BASPrecastComp
        End Get
    End Property

    Private m_BASConcSlab As wBASConcSlab

    Private ReadOnly Property BASConcSlab() As cBASConcSlab Implements cBridgeAdvancedSuper.BASConcSlab
        Get

            If m_BASConcSlab Is Nothing Then m_BASConcSlab = New wBASConcSlab(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASConcSlab), OAPIVersionNumberGUI)
            Return m_BASConcSlab
        End Get
    End Property

    Private m_BASConcSolid As wBASConcSolid

    Private ReadOnly Property BASConcSolid() As cBASConcSolid Implements cBridgeAdvancedSuper.BASConcSolid
        Get

            If m_BASConcSolid Is Nothing Then m_BASConcSolid = New wBASConcSolid(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASConcSolid), OAPIVersionNumberGUI)
            Return m_BASConcSolid
        End Get
    End Property

    Private m_BASConcTBeam As wBASConcTBeam

    Private ReadOnly Property BASConcTBeam() As cBASConcTBeam Implements cBridgeAdvancedSuper.BASConcTBeam
        Get

            If m_BASConcTBeam Is Nothing Then m_BASConcTBeam = New wBASConcTBeam(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASConcTBeam), OAPIVersionNumberGUI)
            Return m_BASConcTBeam
        End Get
    End Property

    Private m_BASSteelIComp As wBASSteelIComp

    Private ReadOnly Property BASSteelIComp() As cBASSteelIComp Implements cBridgeAdvancedSuper.BASSteelIComp
        Get

            If m_BASSteelIComp Is Nothing Then m_BASSteelIComp = New wBASSteelIComp(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASSteelIComp), OAPIVersionNumberGUI)
            Return m_BASSteelIComp
        End Get
    End Property

    Private m_BASSteelUComp As wBASSteelUComp

    Private ReadOnly Property BASSteelUComp() As cBASSteelUComp Implements cBridgeAdvancedSuper.BASSteelUComp
        Get

            If m_BASSteelUComp Is Nothing Then m_BASSteelUComp = New wBASSteelUComp(SafeProp(Function(t As cBridgeAdvancedSuper) t.BASSteelUComp), OAPIVersionNumberGUI)
            Return m_BASSteelUComp
        End Get
    End Property

    ''' <summary>
    ''' Name and the ByRef Count go to the inner object, and its status code comes back unchecked.
    ''' Testing that code is left to the caller.
    ''' </summary>
    Private Function CountSuperCut(ByVal Name As String, ByRef Count As Integer) As Integer Implements cBridgeAdvancedSuper.CountSuperCut
        Return ObjInner.CountSuperCut(Name, Count)
    End Function

    ''' <summary>
    ''' CutIndex is forwarded with no range check here; any limit on it is enforced by the inner
    ''' object alone.
    ''' </summary>
    Private Function CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef Count As Integer) As Integer Implements cBridgeAdvancedSuper.CountSuperCutStressPoint
        Return ObjInner.CountSuperCutStressPoint(Name, CutIndex, Count)
    End Function

    ''' <summary>
    ''' Item selects which span value is written into Value. The wrapper passes it on untouched, so
    ''' its meaning is whatever the inner object defines.
    ''' </summary>
    Private Function GetSpanData(ByVal Name As String, ByVal Span As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBridgeAdvancedSuper.GetSpanData
        Return ObjInner.GetSpanData(Name, Span, Item, Value)
    End Function

    ''' <summary>
    ''' Count and the four arrays are ByRef, so the inner call may size or replace the arrays, and
    ''' the caller sees the arrays it leaves behind.
    ''' </summary>
    Private Function GetSpanSupports(ByVal Name As String, ByRef Count As Integer, ByRef Station As Double(), ByRef Skew As Double(), ByRef SupportType As Integer(), ByRef Continuity As Integer()) As Integer Implements cBridgeAdvancedSuper.GetSpanSupports
        Return ObjInner.GetSpanSupports(Name, Count, Station, Skew, SupportType, Continuity)
    End Function

    ''' <summary>
    ''' Takes the same outputs as GetSpanSupports plus SupportLeft and SupportRight, in the same
    ''' positions. Arguments are matched to the inner method by position only, so this order must
    ''' stay identical to it.
    ''' </summary>
    Private Function GetSpanSupports_1(ByVal Name As String, ByRef Count As Integer, ByRef Station As Double(), ByRef Skew As Double(), ByRef SupportType As Integer(), ByRef Continuity As Integer(), ByRef SupportLeft As Integer(), ByRef SupportRight As Integer()) As Integer Implements cBridgeAdvancedSuper.GetSpanSupports_1
        Return ObjInner.GetSpanSupports_1(Name, Count, Station, Skew, SupportType, Continuity, SupportLeft, SupportRight)
    End Function

    ''' <summary>
    ''' Returns one cut's position through seven ByRef outputs. Location is an Integer and the rest
    ''' are Double, matching the inner signature.
    ''' </summary>
    Private Function GetSuperCutLocation(ByVal Name As String, ByVal CutIndex As Integer, ByRef Location As Integer, ByRef Station As Double, ByRef XRefPt As Double, ByRef YRefPt As Double, ByRef Skew As Double, ByRef Grade As Double, ByRef SuperElev As Double) As Integer Implements cBridgeAdvancedSuper.GetSuperCutLocation
        Return ObjInner.GetSuperCutLocation(Name, CutIndex, Location, Station, XRefPt, YRefPt, Skew, Grade, SuperElev)
    End Function

    ''' <summary>
    ''' Twenty-one ByRef outputs are forwarded by position. Swapping two adjacent Double arguments
    ''' would still compile but return the wrong properties, so keep this argument list in step with
    ''' the parameter list.
    ''' </summary>
    Private Function GetSuperCutSectionProperties(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef XPna As Double, ByRef YPna As Double) As Integer Implements cBridgeAdvancedSuper.GetSuperCutSectionProperties
        Return ObjInner.GetSuperCutSectionProperties(Name, CutIndex, MatPropBase, XCG, YCG, Angle, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22Pos, S22Neg, S33Pos, S33Neg, Z22, Z33, XPna, YPna)
    End Function

    ''' <summary>
    ''' Fills a subset of GetSuperCutSectionProperties' outputs. Torsion, Z22, Z33, XPna and YPna
    ''' are absent, leaving sixteen outputs.
    ''' </summary>
    Private Function GetSuperCutSectionPropertiesQuick(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double) As Integer Implements cBridgeAdvancedSuper.GetSuperCutSectionPropertiesQuick
        Return ObjInner.GetSuperCutSectionPropertiesQuick(Name, CutIndex, MatPropBase, XCG, YCG, Angle, T3, T2, Area, As2, As3, I22, I33, I23, S22Pos, S22Neg, S33Pos, S33Neg)
    End Function

    ''' <summary>
    ''' Neither PointIndex nor CutIndex is bounded here. MatProp and Note come back as strings
    ''' alongside the X and Y coordinates.
    ''' </summary>
    Private Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer Implements cBridgeAdvancedSuper.GetSuperCutStressPoint
        Return ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Note)
    End Function

    ''' <summary>
    ''' Works like GetSpanData but is keyed by cut instead of span: Item chooses the value and Value
    ''' receives it.
    ''' </summary>
    Private Function GetSuperCutValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBridgeAdvancedSuper.GetSuperCutValues
        Return ObjInner.GetSuperCutValues(Name, CutIndex, Item, Value)
    End Function

    ''' <summary>
    ''' The segment is named by string, not by index. The two cut indices for it come back through
    ''' ByRef integers.
    ''' </summary>
    Private Function GetSpanSegmentSuperCuts(ByVal Name As String, ByVal SegmentName As String, ByRef IndexDownSta As Integer, ByRef IndexUpSta As Integer) As Integer Implements cBridgeAdvancedSuper.GetSpanSegmentSuperCuts
        Return ObjInner.GetSpanSegmentSuperCuts(Name, SegmentName, IndexDownSta, IndexUpSta)
    End Function

    ''' <summary>
    ''' Span, GirderIndex and PlateType select the plates. NumberSegments and seven arrays come back
    ''' ByRef, and ExtraDataForUGirder is forwarded like the rest whatever PlateType is.
    ''' </summary>
    Private Function GetGirderPlateSegments(ByVal Name As String, ByVal Span As Integer, ByVal GirderIndex As Integer, ByVal PlateType As Integer, ByRef NumberSegments As Integer, ByRef StartWidth As Double(), ByRef StartThick As Double(), ByRef EndWidth As Double(), ByRef EndThick As Double(), ByRef Length As Double(), ByRef PlateMaterial As String(), ByRef ExtraDataForUGirder As Double()) As Integer Implements cBridgeAdvancedSuper.GetGirderPlateSegments
        Return ObjInner.GetGirderPlateSegments(Name, Span, GirderIndex, PlateType, NumberSegments, StartWidth, StartThick, EndWidth, EndThick, Length, PlateMaterial, ExtraDataForUGirder)
    End Function

    ''' <summary>
    ''' The getters of the stiffener tables return arrays their setters do not accept: here
    ''' PanelLength and BridgePanelNumber. A full read result therefore cannot be written back as
    ''' is.
    ''' </summary>
    Private Function GetStiffDefMethodTbl(ByVal Name As String, ByRef NumberItems As Integer, ByRef BridgeGirderIndex As Integer(), ByRef PanelIndex As Integer(), ByRef Method As String(), ByRef NumberSets As Integer(), ByRef PanelLength As Double(), ByRef BridgePanelNumber As Integer()) As Integer Implements cBridgeAdvancedSuper.GetStiffDefMethodTbl
        Return ObjInner.GetStiffDefMethodTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, Method, NumberSets, PanelLength, BridgePanelNumber)
    End Function

    ''' <summary>
    ''' The arrays are ByVal, so the inner call cannot replace the caller's array variables.
    ''' NumberItems travels separately, and the wrapper does not compare it with the array lengths.
    ''' </summary>
    Private Function SetStiffDefMethodTbl(ByVal Name As String, ByVal NumberItems As Integer, ByVal BridgeGirderIndex As Integer(), ByVal PanelIndex As Integer(), ByVal Method As String(), ByVal NumberSets As Integer()) As Integer Implements cBridgeAdvancedSuper.SetStiffDefMethodTbl
        Return ObjInner.SetStiffDefMethodTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, Method, NumberSets)
    End Function

    ''' <summary>
    ''' Returns PanelLength on top of the values SetStiffUniformTbl accepts.
    ''' </summary>
    Private Function GetStiffUniformTbl(ByVal Name As String, ByRef NumberItems As Integer, ByRef BridgeGirderIndex As Integer(), ByRef PanelIndex As Integer(), ByRef NumberStiffeners As Integer(), ByRef PanelLength As Double()) As Integer Implements cBridgeAdvancedSuper.GetStiffUniformTbl
        Return ObjInner.GetStiffUniformTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, NumberStiffeners, PanelLength)
    End Function

    Private Function SetStiffUniformTbl(ByVal Name As String, ByVal NumberItems As Integer, ByVal BridgeGirderIndex As Integer(), ByVal PanelIndex As Integer(), ByVal NumberStiffeners As Integer()) As Integer Implements cBridgeAdvancedSuper.SetStiffUniformTbl
        Return ObjInner.SetStiffUniformTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, NumberStiffeners)
    End Function

    ''' <summary>
    ''' StiffenerIndex, Spacing and NumberSpaces describe each row. PanelLength is output only and
    ''' has no counterpart in SetStiffCustomTbl.
    ''' </summary>
    Private Function GetStiffCustomTbl(ByVal Name As String, ByRef NumberItems As Integer, ByRef BridgeGirderIndex As Integer(), ByRef PanelIndex As Integer(), ByRef StiffenerIndex As Integer(), ByRef Spacing As Double(), ByRef NumberSpaces As Integer(), ByRef PanelLength As Double()) As Integer Implements cBridgeAdvancedSuper.GetStiffCustomTbl
        Return ObjInner.GetStiffCustomTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, StiffenerIndex, Spacing, NumberSpaces, PanelLength)
    End Function

    Private Function SetStiffCustomTbl(ByVal Name As String, ByVal NumberItems As Integer, ByVal BridgeGirderIndex As Integer(), ByVal PanelIndex As Integer(), ByVal StiffenerIndex As Integer(), ByVal Spacing As Double(), ByVal NumberSpaces As Integer()) As Integer Implements cBridgeAdvancedSuper.SetStiffCustomTbl
        Return ObjInner.SetStiffCustomTbl(Name, NumberItems, BridgeGirderIndex, PanelIndex, StiffenerIndex, Spacing, NumberSpaces)
    End Function

    ''' <summary>
    ''' This getter and SetLongStiffDefinition take the same eleven arrays in the same order and
    ''' types. A result read here can therefore be passed straight to the setter.
    ''' </summary>
    Private Function GetLongStiffDefinition(ByVal Name As String, ByRef NumberItems As Integer, ByRef BridgeGirderIndex As Integer(), ByRef StiffIndex As Integer(), ByRef StartLocation As Double(), ByRef EndLocation As Double(), ByRef VertLocation As Double(), ByRef FrameSection As String(), ByRef AxisUp As Integer(), ByRef AxisToWeb As Integer(), ByRef WebSide As Integer(), ByRef CardinalPoint As String(), ByRef VertOffset As Double()) As Integer Implements cBridgeAdvancedSuper.GetLongStiffDefinition
        Return ObjInner.GetLongStiffDefinition(Name, NumberItems, BridgeGirderIndex, StiffIndex, StartLocation, EndLocation, VertLocation, FrameSection, AxisUp, AxisToWeb, WebSide, CardinalPoint, VertOffset)
    End Function

    Private Function SetLongStiffDefinition(ByVal Name As String, ByVal NumberItems As Integer, ByVal BridgeGirderIndex As Integer(), ByVal StiffIndex As Integer(), ByVal StartLocation As Double(), ByVal EndLocation As Double(), ByVal VertLocation As Double(), ByVal FrameSection As String(), ByVal AxisUp As Integer(), ByVal AxisToWeb As Integer(), ByVal WebSide As Integer(), ByVal CardinalPoint As String(), ByVal VertOffset As Double()) As Integer Implements cBridgeAdvancedSuper.SetLongStiffDefinition
        Return ObjInner.SetLongStiffDefinition(Name, NumberItems, BridgeGirderIndex, StiffIndex, StartLocation, EndLocation, VertLocation, FrameSection, AxisUp, AxisToWeb, WebSide, CardinalPoint, VertOffset)
    End Function

    ''' <summary>
    ''' The only method in this class that may return without calling the inner object.
    ''' </summary>
    Private Function GetContinuitySupportsForGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef IndexContSupportLeft As Integer, ByRef IndexContSupportRight As Integer) As Integer Implements cBridgeAdvancedSuper.GetContinuitySupportsForGirder
        ' If CheckVersionMethod returns True for these constant arguments, the method ends with
        ' -99. The ByRef outputs then keep whatever values the caller passed in.
        If CheckVersionMethod(2.009, 0.0, 2.009, 0.0, 0.0) Then
            Return -99
        End If
        ' Reached only when the check returns False; the call is then forwarded like every other
        ' method here.
        Return ObjInner.GetContinuitySupportsForGirder(Name, CutIndex, GirderIndex, IndexContSupportLeft, IndexContSupportRight)
    End Function

    ''' <summary>
    ''' Passes both arguments to cWrapper unchanged. No child wrapper is built here; each one is
    ''' created lazily on its first property read.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
