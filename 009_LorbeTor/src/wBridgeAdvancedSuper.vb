''' <summary>
''' Forwards superstructure cut, stress-point and span queries, keyed by Name, to ObjInner, and
''' holds seven child wrappers for the section families, such as concrete box, precast and steel
''' composite. The children are created once, in whichever constructor runs, and are kept in private
''' fields; the read-only properties only return them. When built from an inner object, each child
''' wraps the matching inner property. When built from a channel name, each child receives that same
''' name, as in the other bridge wrappers.
''' </summary>
Friend Class wBridgeAdvancedSuper
    Inherits cWrapper(Of LorbeTor.cBridgeAdvancedSuper)
    Implements LorbeTor.cBridgeAdvancedSuper
    ''' <summary>
    ''' The count arrives through the ByRef Count argument; the integer return is the inner call's
    ''' own result, passed back unchanged.
    ''' </summary>
    Function CountSuperCut(ByVal Name As String, ByRef Count As Integer) As Integer Implements LorbeTor.cBridgeAdvancedSuper.CountSuperCut
        CountSuperCut = ObjInner.CountSuperCut(Name, Count)
    End Function
    ''' <summary>
    ''' Takes the same Name and CutIndex as GetSuperCutStressPoint, which adds a PointIndex
    ''' argument.
    ''' </summary>
    Function CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef Count As Integer) As Integer Implements LorbeTor.cBridgeAdvancedSuper.CountSuperCutStressPoint
        CountSuperCutStressPoint = ObjInner.CountSuperCutStressPoint(Name, CutIndex, Count)
    End Function
    Function GetSpanData(ByVal Name As String, ByVal Span As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSpanData
        GetSpanData = ObjInner.GetSpanData(Name, Span, Item, Value)
    End Function
    ''' <summary>
    ''' The four arrays are ByRef, so any arrays the inner call assigns replace the caller's own,
    ''' with Count returned next to them.
    ''' </summary>
    Function GetSpanSupports(ByVal Name As String, ByRef Count As Integer, ByRef Station() As Double, ByRef Skew() As Double, ByRef SupportType() As Integer, ByRef Continuity() As Integer) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSpanSupports
        GetSpanSupports = ObjInner.GetSpanSupports(Name, Count, Station, Skew, SupportType, Continuity)
    End Function
    ''' <summary>
    ''' Takes the same arguments as GetSpanSupports plus SupportLeft and SupportRight; both forms
    ''' are forwarded separately, so callers of the shorter one are unaffected.
    ''' </summary>
    Function GetSpanSupports_1(ByVal Name As String, ByRef Count As Integer, ByRef Station() As Double, ByRef Skew() As Double, ByRef SupportType() As Integer, ByRef Continuity() As Integer, ByRef SupportLeft() As Integer, ByRef SupportRight() As Integer) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSpanSupports_1
        GetSpanSupports_1 = ObjInner.GetSpanSupports_1(Name, Count, Station, Skew, SupportType, Continuity, SupportLeft, SupportRight)
    End Function
    Function GetSuperCutLocation(ByVal Name As String, ByVal CutIndex As Integer, ByRef Location As Integer, ByRef Station As Double, ByRef XRefPt As Double, ByRef YRefPt As Double, ByRef Skew As Double, ByRef Grade As Double, ByRef SuperElev As Double) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSuperCutLocation
        GetSuperCutLocation = ObjInner.GetSuperCutLocation(Name, CutIndex, Location, Station, XRefPt, YRefPt, Skew, Grade, SuperElev)
    End Function
    ''' <summary>
    ''' All 21 outputs, MatPropBase through YPna, are ByRef and positional, so their order here has
    ''' to match the inner method exactly.
    ''' </summary>
    Function GetSuperCutSectionProperties(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef Torsion As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double, ByRef Z22 As Double, ByRef Z33 As Double, ByRef XPna As Double, ByRef YPna As Double) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSuperCutSectionProperties
        GetSuperCutSectionProperties = ObjInner.GetSuperCutSectionProperties(Name, CutIndex, MatPropBase, XCG, YCG, Angle, T3, T2, Area, As2, As3, Torsion, I22, I33, I23, S22Pos, S22Neg, S33Pos, S33Neg, Z22, Z33, XPna, YPna)
    End Function
    ''' <summary>
    ''' The 16 outputs are the full list without Torsion, Z22, Z33, XPna and YPna, so from I22 on
    ''' their positions differ from the full form.
    ''' </summary>
    Function GetSuperCutSectionPropertiesQuick(ByVal Name As String, ByVal CutIndex As Integer, ByRef MatPropBase As String, ByRef XCG As Double, ByRef YCG As Double, ByRef Angle As Double, ByRef T3 As Double, ByRef T2 As Double, ByRef Area As Double, ByRef As2 As Double, ByRef As3 As Double, ByRef I22 As Double, ByRef I33 As Double, ByRef I23 As Double, ByRef S22Pos As Double, ByRef S22Neg As Double, ByRef S33Pos As Double, ByRef S33Neg As Double) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSuperCutSectionPropertiesQuick
        GetSuperCutSectionPropertiesQuick = ObjInner.GetSuperCutSectionPropertiesQuick(Name, CutIndex, MatPropBase, XCG, YCG, Angle, T3, T2, Area, As2, As3, I22, I33, I23, S22Pos, S22Neg, S33Pos, S33Neg)
    End Function
    Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSuperCutStressPoint
        GetSuperCutStressPoint = ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Note)
    End Function
    ''' <summary>
    ''' Item picks which value comes back in Value; the wrapper passes it on without checking its
    ''' range.
    ''' </summary>
    Function GetSuperCutValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSuperCutValues
        GetSuperCutValues = ObjInner.GetSuperCutValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Both indices are outputs filled by the inner call from Name and SegmentName.
    ''' </summary>
    Function GetSpanSegmentSuperCuts(ByVal Name As String, ByVal SegmentName As String, ByRef IndexDownSta As Integer, ByRef IndexUpSta As Integer) As Integer Implements LorbeTor.cBridgeAdvancedSuper.GetSpanSegmentSuperCuts
        GetSpanSegmentSuperCuts = ObjInner.GetSpanSegmentSuperCuts(Name, SegmentName, IndexDownSta, IndexUpSta)
    End Function
    ''' <summary>
    ''' These fields are assigned only in the two constructors and never changed afterwards, so each
    ''' property returns the same instance on every call.
    ''' </summary>
    Private m_BASConcBox As wBASConcBox
    Private m_BASConcBox2 As wBASConcBox2
    Private m_BASPrecastComp As wBASPrecastComp
    Private m_BASConcSlab As wBASConcSlab
    Private m_BASConcSolid As wBASConcSolid
    Private m_BASSteelIComp As wBASSteelIComp
    Private m_BASSteelUComp As wBASSteelUComp
    ''' <summary>
    ''' Returns the cached child; no call reaches ObjInner here.
    ''' </summary>
    ReadOnly Property BASConcBox() As cBASConcBox Implements LorbeTor.cBridgeAdvancedSuper.BASConcBox
        Get
            BASConcBox = m_BASConcBox
        End Get
    End Property
    ''' <summary>
    ''' BASConcBox2 is a separate wrapper type from BASConcBox, with its own field and its own inner
    ''' property.
    ''' </summary>
    ReadOnly Property BASConcBox2() As cBASConcBox2 Implements LorbeTor.cBridgeAdvancedSuper.BASConcBox2
        Get
            BASConcBox2 = m_BASConcBox2
        End Get
    End Property
    ReadOnly Property BASPrecastComp() As cBASPrecastComp Implements LorbeTor.cBridgeAdvancedSuper.BASPrecastComp
        Get
            BASPrecastComp = m_BASPrecastComp
        End Get
    End Property
    ReadOnly Property BASConcSlab() As cBASConcSlab Implements LorbeTor.cBridgeAdvancedSuper.BASConcSlab
        Get
            BASConcSlab = m_BASConcSlab
        End Get
    End Property
    ReadOnly Property BASConcSolid() As cBASConcSolid Implements LorbeTor.cBridgeAdvancedSuper.BASConcSolid
        Get
            BASConcSolid = m_BASConcSolid
        End Get
    End Property
    ReadOnly Property BASSteelIComp() As cBASSteelIComp Implements LorbeTor.cBridgeAdvancedSuper.BASSteelIComp
        Get
            BASSteelIComp = m_BASSteelIComp
        End Get
    End Property
    ReadOnly Property BASSteelUComp() As cBASSteelUComp Implements LorbeTor.cBridgeAdvancedSuper.BASSteelUComp
        Get
            BASSteelUComp = m_BASSteelUComp
        End Get
    End Property
    ''' <summary>
    ''' ObjInner is read only after the base constructor has run, and each child wraps the matching
    ''' inner property.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_BASConcBox = New wBASConcBox(ObjInner.BASConcBox)
        m_BASConcBox2 = New wBASConcBox2(ObjInner.BASConcBox2)
        m_BASPrecastComp = New wBASPrecastComp(ObjInner.BASPrecastComp)
        m_BASSteelIComp = New wBASSteelIComp(ObjInner.BASSteelIComp)
        m_BASSteelUComp = New wBASSteelUComp(ObjInner.BASSteelUComp)
        m_BASConcSlab = New wBASConcSlab(ObjInner.BASConcSlab)
        m_BASConcSolid = New wBASConcSolid(ObjInner.BASConcSolid)
    End Sub
    ''' <summary>
    ''' Nothing is read from ObjInner on this path; each child is given the same channel name
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_BASConcBox = New wBASConcBox(channelName)
        m_BASConcBox2 = New wBASConcBox2(channelName)
        m_BASPrecastComp = New wBASPrecastComp(channelName)
        m_BASSteelIComp = New wBASSteelIComp(channelName)
        m_BASSteelUComp = New wBASSteelUComp(channelName)
        m_BASConcSlab = New wBASConcSlab(channelName)
        m_BASConcSolid = New wBASConcSolid(channelName)
    End Sub
End Class
