' Makes a set of wrapper classes that each expose one interface over an inner object, forwarding
' every call unchanged. Each class inherits cWrapper(Of T), which gets the untyped inner object
' and a version number through the constructor. Calls reach ObjInner and return its Integer result
' as is. wDesignResults is the one class that keeps state: it builds a child wrapper on first
' access and caches it. wFile.GetFilePath is the one method that runs a version test before it
' calls through. With Option Strict Off, implicit narrowing conversions and late-bound member
' calls compile in this file.
Option Strict Off
Option Explicit On

#Region "USE WrapperClass template"

#End Region
#Region "USE wEditArea"

''' <summary>
''' Exposes cEditArea by forwarding each member to ObjInner. The members are Private, so callers can
''' reach them only through a cEditArea reference.
''' </summary>
Friend Class wEditArea
    Inherits cWrapper(Of cEditArea)
    Implements cEditArea

    ''' <summary>
    ''' Name, the count and the point-name array go to the inner call in the same order. Point is
    ''' passed on by reference, so the caller sees any change the inner call makes to it.
    ''' </summary>
    Private Function ChangeConnectivity(Name As String, NumberPoints As Integer, ByRef Point As String()) As Integer Implements cEditArea.ChangeConnectivity
        Return ObjInner.ChangeConnectivity(Name, NumberPoints, Point)
    End Function

    ''' <summary>
    ''' The mesh type, the counts N1/N2, the sizes, the rotation and all the Boolean options are
    ''' forwarded in the order they are declared. The caller's values go through, or the defaults
    ''' shown here when the caller omits them. NumberAreas and AreaName are passed by reference so
    ''' the inner call can fill in the resulting count and names.
    ''' </summary>
    Private Function Divide(Name As String, MeshType As Integer, ByRef NumberAreas As Integer, ByRef AreaName As String(), Optional N1 As Integer = 2, Optional N2 As Integer = 2, Optional MaxSize1 As Double = 0.0, Optional MaxSize2 As Double = 0.0, Optional PointOnEdgeFromGrid As Boolean = False, Optional PointOnEdgeFromLine As Boolean = False, Optional PointOnEdgeFromPoint As Boolean = False, Optional ExtendCookieCutLines As Boolean = False, Optional Rotation As Double = 0.0, Optional MaxSizeGeneral As Double = 0.0, Optional LocalAxesOnEdge As Boolean = False, Optional LocalAxesOnFace As Boolean = False, Optional RestraintsOnEdge As Boolean = False, Optional RestraintsOnFace As Boolean = False) As Integer Implements cEditArea.Divide
        Return ObjInner.Divide(Name, MeshType, NumberAreas, AreaName, N1, N2, MaxSize1, MaxSize2, PointOnEdgeFromGrid, PointOnEdgeFromLine, PointOnEdgeFromPoint, ExtendCookieCutLines, Rotation, MaxSizeGeneral, LocalAxesOnEdge, LocalAxesOnFace, RestraintsOnEdge, RestraintsOnFace)
    End Function

    ''' <summary>
    ''' Takes no object name. Which objects change is left to the inner call; this method only
    ''' passes on the offset type and distance.
    ''' </summary>
    Private Function ExpandShrink(OffsetType As Integer, Offset As Double) As Integer Implements cEditArea.ExpandShrink
        Return ObjInner.ExpandShrink(OffsetType, Offset)
    End Function

    ''' <summary>
    ''' Both arguments are ByRef and are handed straight on, so the count and name array the caller
    ''' gets back are whatever the inner call leaves in them.
    ''' </summary>
    Private Function Merge(ByRef NumberAreas As Integer, ByRef AreaName As String()) As Integer Implements cEditArea.Merge
        Return ObjInner.Merge(NumberAreas, AreaName)
    End Function

    ''' <summary>
    ''' Takes no arguments, like PointRemove below. The inner object alone decides what is affected,
    ''' and its return code comes back unchanged.
    ''' </summary>
    Private Function PointAdd() As Integer Implements cEditArea.PointAdd
        Return ObjInner.PointAdd()
    End Function

    Private Function PointRemove() As Integer Implements cEditArea.PointRemove
        Return ObjInner.PointRemove()
    End Function

    ''' <summary>
    ''' The inner object arrives as Object, and it goes to the base class together with the version.
    ''' This class adds no state of its own.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
#Region "USE wEditFrame"

''' <summary>
''' Exposes cEditFrame by forwarding each member to ObjInner. Each method returns the inner call's
''' Integer result without checking it.
''' </summary>
Friend Class wEditFrame
    Inherits cWrapper(Of cEditFrame)
    Implements cEditFrame

    ''' <summary>
    ''' The frame name and the two point names pass through as plain strings. This wrapper does not
    ''' check that they exist.
    ''' </summary>
    Private Function ChangeConnectivity(Name As String, Point1 As String, Point2 As String) As Integer Implements cEditFrame.ChangeConnectivity
        Return ObjInner.ChangeConnectivity(Name, Point1, Point2)
    End Function

    ''' <summary>
    ''' Dist and the IEnd flag go on by value. NewName is ByRef so that the names the inner call
    ''' produces reach the caller.
    ''' </summary>
    Private Function DivideAtDistance(Name As String, Dist As Double, IEnd As Boolean, ByRef NewName As String()) As Integer Implements cEditFrame.DivideAtDistance
        Return ObjInner.DivideAtDistance(Name, Dist, IEnd, NewName)
    End Function

    ''' <summary>
    ''' Num and NewName are both ByRef, so the inner call supplies the caller with a count and a
    ''' name array.
    ''' </summary>
    Private Function DivideAtIntersections(Name As String, ByRef Num As Integer, ByRef NewName As String()) As Integer Implements cEditFrame.DivideAtIntersections
        Return ObjInner.DivideAtIntersections(Name, Num, NewName)
    End Function

    ''' <summary>
    ''' Num and Ratio are inputs here. Only NewName travels back to the caller by reference.
    ''' </summary>
    Private Function DivideByRatio(Name As String, Num As Integer, Ratio As Double, ByRef NewName As String()) As Integer Implements cEditFrame.DivideByRatio
        Return ObjInner.DivideByRatio(Name, Num, Ratio, NewName)
    End Function

    ''' <summary>
    ''' When the caller omits Item2, it goes to the inner call as the empty string. Trim below
    ''' handles Item2 the same way.
    ''' </summary>
    Private Function Extend(Name As String, IEnd As Boolean, JEnd As Boolean, Item1 As String, Optional Item2 As String = "") As Integer Implements cEditFrame.Extend
        Return ObjInner.Extend(Name, IEnd, JEnd, Item1, Item2)
    End Function

    ''' <summary>
    ''' Forwards the two names to the inner call in the order given.
    ''' </summary>
    Private Function Join(Name As String, Item2 As String) As Integer Implements cEditFrame.Join
        Return ObjInner.Join(Name, Item2)
    End Function

    Private Function Trim(Name As String, IEnd As Boolean, JEnd As Boolean, Item1 As String, Optional Item2 As String = "") As Integer Implements cEditFrame.Trim
        Return ObjInner.Trim(Name, IEnd, JEnd, Item1, Item2)
    End Function

    ''' <summary>
    ''' Hands the untyped inner object and the version on to cWrapper. No other setup happens.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
#Region "USE wDesignResults"

#Region "DesignResults (Design.cDesignResults)"
''' <summary>
''' Exposes cDesignResults. Its single property hands out a child wrapper that it creates once and
''' then reuses.
''' </summary>
Friend Class wDesignResults
    Inherits cWrapper(Of cDesignResults)
    Implements cDesignResults

    ''' <summary>
    ''' Stays Nothing until DesignForces is first read. After that it holds the one wDesignForces
    ''' instance this object returns.
    ''' </summary>
    Private m_DesignForces As wDesignForces

    Private ReadOnly Property DesignForces As cDesignForces Implements cDesignResults.DesignForces
        Get
            ' The test makes the build happen only on the first read. Every later read returns the
            ' same instance without asking the inner object again.
            If m_DesignForces Is Nothing Then
                ' SafeProp gets the lambda that selects DesignForces from the inner
                ' cDesignResults, and its result is wrapped. The version given to the new wrapper
                ' is OAPIVersionNumberGUI, not a value this class stored.
                m_DesignForces = New wDesignForces(SafeProp(Function(t As cDesignResults) t.DesignForces), OAPIVersionNumberGUI)
            End If
            Return m_DesignForces
        End Get
    End Property


    ''' <summary>
    ''' Forwards both constructor arguments to the base class. The cache field starts empty.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#End Region
#Region "USE wEditSolid"

''' <summary>
''' Exposes cEditSolid by forwarding its one method to ObjInner.
''' </summary>
Friend Class wEditSolid
    Inherits cWrapper(Of cEditSolid)
    Implements cEditSolid

    ''' <summary>
    ''' N1, N2 and N3 go in by value. NumberSolids and SolidName are ByRef, so the inner call can
    ''' return the resulting count and names through them.
    ''' </summary>
    Private Function Divide(Name As String, N1 As Integer, N2 As Integer, N3 As Integer, ByRef NumberSolids As Integer, ByRef SolidName As String()) As Integer Implements cEditSolid.Divide
        Return ObjInner.Divide(Name, N1, N2, N3, NumberSolids, SolidName)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
#Region "USE wFile"

''' <summary>
''' Exposes cFile by forwarding each member to ObjInner. GetFilePath is the only member that checks
''' a version before the call.
''' </summary>
Friend Class wFile
    Inherits cWrapper(Of cFile)
    Implements cFile

    Private Function NewBlank() As Integer Implements cFile.NewBlank
        Return ObjInner.NewBlank()
    End Function

    ''' <summary>
    ''' FileName passes through unchanged. This wrapper does not check the path.
    ''' </summary>
    Private Function OpenFile(FileName As String) As Integer Implements cFile.OpenFile
        Return ObjInner.OpenFile(FileName)
    End Function

    ''' <summary>
    ''' When the caller omits FileName, the inner Save gets the empty string. The wrapper does not
    ''' supply a name of its own.
    ''' </summary>
    Private Function Save(Optional FileName As String = "") As Integer Implements cFile.Save
        Return ObjInner.Save(FileName)
    End Function

    Private Function GetFilePath(ByRef FilePath As String) As Integer Implements cFile.GetFilePath
        ' CheckVersionMethod is called with these five arguments. The inner GetFilePath runs only
        ' when it returns False, and then FilePath gets whatever the inner call writes.
        If Not CheckVersionMethod(1.006, 1.006, 1.006, 1.006, 0.0) Then
            Return ObjInner.GetFilePath(FilePath)
        End If
        ' This line is reached only when the version check returns True. The inner call is then
        ' skipped, FilePath keeps the caller's value, and the result is -99.
        Return -99
    End Function

    ''' <summary>
    ''' The Beam, Column and Brace defaults are the string "Default". Whatever the caller passes, or
    ''' that default, is forwarded as is.
    ''' </summary>
    Private Function New2DFrame(TempType As e2DFrameType, NumberStorys As Integer, StoryHeight As Double, NumberBays As Integer, BayWidth As Double, Optional Restraint As Boolean = True, Optional Beam As String = "Default", Optional Column As String = "Default", Optional Brace As String = "Default") As Integer Implements cFile.New2DFrame
        Return ObjInner.New2DFrame(TempType, NumberStorys, StoryHeight, NumberBays, BayWidth, Restraint, Beam, Column, Brace)
    End Function

    ''' <summary>
    ''' The optional arguments go on in declared order. If the caller omits both division counts,
    ''' the inner call gets 4 for each.
    ''' </summary>
    Private Function New3DFrame(TempType As e3DFrameType, NumberStorys As Integer, StoryHeight As Double, NumberBaysX As Integer, BayWidthX As Double, NumberBaysY As Integer, BayWidthY As Double, Optional Restraint As Boolean = True, Optional Beam As String = "Default", Optional Column As String = "Default", Optional Area As String = "Default", Optional NumberXDivisions As Integer = 4, Optional NumberYDivisions As Integer = 4) As Integer Implements cFile.New3DFrame
        Return ObjInner.New3DFrame(TempType, NumberStorys, StoryHeight, NumberBaysX, BayWidthX, NumberBaysY, BayWidthY, Restraint, Beam, Column, Area, NumberXDivisions, NumberYDivisions)
    End Function

    Private Function NewBeam(NumberSpans As Integer, SpanLength As Double, Optional Restraint As Boolean = True, Optional Beam As String = "Default") As Integer Implements cFile.NewBeam
        Return ObjInner.NewBeam(NumberSpans, SpanLength, Restraint, Beam)
    End Function

    ''' <summary>
    ''' With every optional argument left out, the inner call gets Restraint True, Solid "Default"
    ''' and division counts 5, 8 and 10.
    ''' </summary>
    Private Function NewSolidBlock(XWidth As Double, YWidth As Double, Height As Double, Optional Restraint As Boolean = True, Optional Solid As String = "Default", Optional NumberXDivisions As Integer = 5, Optional NumberYDivisions As Integer = 8, Optional NumberZDivisions As Integer = 10) As Integer Implements cFile.NewSolidBlock
        Return ObjInner.NewSolidBlock(XWidth, YWidth, Height, Restraint, Solid, NumberXDivisions, NumberYDivisions, NumberZDivisions)
    End Function

    Private Function NewWall(NumberXDivisions As Integer, DivisionWidthX As Double, NumberZDivisions As Integer, DivisionWidthZ As Double, Optional Restraint As Boolean = True, Optional Area As String = "Default") As Integer Implements cFile.NewWall
        Return ObjInner.NewWall(NumberXDivisions, DivisionWidthX, NumberZDivisions, DivisionWidthZ, Restraint, Area)
    End Function

    ''' <summary>
    ''' Passes the inner object and the version to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
#Region "USE wEditPoint"

''' <summary>
''' Exposes cEditPoint by forwarding each member to ObjInner.
''' </summary>
Friend Class wEditPoint
    Inherits cWrapper(Of cEditPoint)
    Implements cEditPoint

    ''' <summary>
    ''' MyType and Ordinate go in by value. NumberPoints and PointName come back by reference from
    ''' the inner call.
    ''' </summary>
    Private Function Align(MyType As Integer, Ordinate As Double, ByRef NumberPoints As Integer, ByRef PointName As String()) As Integer Implements cEditPoint.Align
        Return ObjInner.Align(MyType, Ordinate, NumberPoints, PointName)
    End Function

    Private Function ChangeCoordinates(Name As String, X As Double, Y As Double, Z As Double) As Integer Implements cEditPoint.ChangeCoordinates
        Return ObjInner.ChangeCoordinates(Name, X, Y, Z)
    End Function

    ''' <summary>
    ''' Forwards the same arguments as ChangeCoordinates plus NoRefresh. NoRefresh is False when
    ''' omitted.
    ''' </summary>
    Private Function ChangeCoordinates_1(Name As String, X As Double, Y As Double, Z As Double, Optional NoRefresh As Boolean = False) As Integer Implements cEditPoint.ChangeCoordinates_1
        Return ObjInner.ChangeCoordinates_1(Name, X, Y, Z, NoRefresh)
    End Function

    ''' <summary>
    ''' Connect and Disconnect both pass their count and name array by reference, so the caller
    ''' reads the inner call's values afterwards.
    ''' </summary>
    Private Function Connect(ByRef NumberPoints As Integer, ByRef PointName As String()) As Integer Implements cEditPoint.Connect
        Return ObjInner.Connect(NumberPoints, PointName)
    End Function

    Private Function Disconnect(ByRef NumberPoints As Integer, ByRef PointName As String()) As Integer Implements cEditPoint.Disconnect
        Return ObjInner.Disconnect(NumberPoints, PointName)
    End Function

    ''' <summary>
    ''' MergeTol is forwarded as given. The wrapper does not check its sign or range.
    ''' </summary>
    Private Function Merge(MergeTol As Double, ByRef NumberPoints As Integer, ByRef PointName As String()) As Integer Implements cEditPoint.Merge
        Return ObjInner.Merge(MergeTol, NumberPoints, PointName)
    End Function

    ''' <summary>
    ''' Hands the arguments to the base constructor.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
#Region "USE wDStSP16_13330_2011"

#Region "DStSP16_13330_2011 (SteelDesign.cDStSP16_13330_2011)"
''' <summary>
''' Exposes cDStSP16_13330_2011 by forwarding its get and set members for overwrites and preferences
''' to ObjInner.
''' </summary>
Friend Class wDStSP16_13330_2011
    Inherits cWrapper(Of cDStSP16_13330_2011)
    Implements cDStSP16_13330_2011

    ''' <summary>
    ''' Value and ProgDet are ByRef, so both hold the inner call's output when it returns.
    ''' </summary>
    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStSP16_13330_2011.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDStSP16_13330_2011.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' When the caller omits ItemType, eItemType.Objects is forwarded. Name, Item and Value pass
    ''' through unchanged.
    ''' </summary>
    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDStSP16_13330_2011.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    ''' <summary>
    ''' Item and Value go in by value. The Integer result is the only thing returned.
    ''' </summary>
    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDStSP16_13330_2011.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function


    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#End Region
#Region "USE wDStSP16_13330_2017"

#Region "DStSP16_13330_2017 (SteelDesign.cDStSP16_13330_2017)"
''' <summary>
''' Forwards the same four members as the 2011 wrapper above, but against the cDStSP16_13330_2017
''' interface.
''' </summary>
Friend Class wDStSP16_13330_2017
    Inherits cWrapper(Of cDStSP16_13330_2017)
    Implements cDStSP16_13330_2017

    ''' <summary>
    ''' Value and ProgDet are filled by reference from the inner call.
    ''' </summary>
    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStSP16_13330_2017.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDStSP16_13330_2017.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' ItemType defaults to eItemType.Objects when the caller leaves it out.
    ''' </summary>
    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDStSP16_13330_2017.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDStSP16_13330_2017.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function


    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region

#End Region
#Region "USE wEditGeneral"

''' <summary>
''' Exposes cEditGeneral by forwarding each move, extrude and replicate call to ObjInner.
''' </summary>
Friend Class wEditGeneral
    Inherits cWrapper(Of cEditGeneral)
    Implements cEditGeneral

    ''' <summary>
    ''' Takes only the three offsets. The inner object decides which items move.
    ''' </summary>
    Private Function Move(DX As Double, DY As Double, DZ As Double) As Integer Implements cEditGeneral.Move
        Return ObjInner.Move(DX, DY, DZ)
    End Function

    ''' <summary>
    ''' NumberAreas is passed by value, so any change the inner call makes to it does not reach the
    ''' caller. AreaName is ByRef and can carry results back. Remove is False when omitted.
    ''' </summary>
    Private Function ExtrudeFrameToAreaLinear(Name As String, PropName As String, DX As Double, DY As Double, DZ As Double, NumberAreas As Integer, ByRef AreaName As String(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ExtrudeFrameToAreaLinear
        Return ObjInner.ExtrudeFrameToAreaLinear(Name, PropName, DX, DY, DZ, NumberAreas, AreaName, Remove)
    End Function

    ''' <summary>
    ''' The axis, the centre coordinates, the angle increment, the rise and the count go on in
    ''' declared order, followed by AreaName by reference and Remove.
    ''' </summary>
    Private Function ExtrudeFrameToAreaRadial(Name As String, PropName As String, RotateAxis As Integer, X As Double, Y As Double, Z As Double, IncrementAng As Double, TotalRise As Double, NumberAreas As Integer, ByRef AreaName As String(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ExtrudeFrameToAreaRadial
        Return ObjInner.ExtrudeFrameToAreaRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, TotalRise, NumberAreas, AreaName, Remove)
    End Function

    ''' <summary>
    ''' NumberFrames is by value here, while FrameName is ByRef. ExtrudePointToFrameRadial below
    ''' treats them the same way.
    ''' </summary>
    Private Function ExtrudePointToFrameLinear(Name As String, PropName As String, DX As Double, DY As Double, DZ As Double, NumberFrames As Integer, ByRef FrameName As String()) As Integer Implements cEditGeneral.ExtrudePointToFrameLinear
        Return ObjInner.ExtrudePointToFrameLinear(Name, PropName, DX, DY, DZ, NumberFrames, FrameName)
    End Function

    Private Function ExtrudePointToFrameRadial(Name As String, PropName As String, RotateAxis As Integer, X As Double, Y As Double, Z As Double, IncrementAng As Double, TotalRise As Double, NumberFrames As Integer, ByRef FrameName As String()) As Integer Implements cEditGeneral.ExtrudePointToFrameRadial
        Return ObjInner.ExtrudePointToFrameRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, TotalRise, NumberFrames, FrameName)
    End Function

    ''' <summary>
    ''' The NPlus3/TPlus3 and NMinus3/TMinus3 pairs are forwarded in that order. NumberSolids and
    ''' SolidName come back by reference.
    ''' </summary>
    Private Function ExtrudeAreaToSolidLinearNormal(Name As String, PropName As String, NPlus3 As Integer, TPlus3 As Double, NMinus3 As Integer, TMinus3 As Double, ByRef NumberSolids As Integer, ByRef SolidName As String(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ExtrudeAreaToSolidLinearNormal
        Return ObjInner.ExtrudeAreaToSolidLinearNormal(Name, PropName, NPlus3, TPlus3, NMinus3, TMinus3, NumberSolids, SolidName, Remove)
    End Function

    ''' <summary>
    ''' Number is an input count passed by value. NumberSolids is a separate ByRef output.
    ''' </summary>
    Private Function ExtrudeAreaToSolidLinearUser(Name As String, PropName As String, DX As Double, DY As Double, DZ As Double, Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName As String(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ExtrudeAreaToSolidLinearUser
        Return ObjInner.ExtrudeAreaToSolidLinearUser(Name, PropName, DX, DY, DZ, Number, NumberSolids, SolidName, Remove)
    End Function

    Private Function ExtrudeAreaToSolidRadial(Name As String, PropName As String, RotateAxis As Integer, X As Double, Y As Double, Z As Double, IncrementAng As Double, TotalRise As Double, Number As Integer, ByRef NumberSolids As Integer, ByRef SolidName As String(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ExtrudeAreaToSolidRadial
        Return ObjInner.ExtrudeAreaToSolidRadial(Name, PropName, RotateAxis, X, Y, Z, IncrementAng, TotalRise, Number, NumberSolids, SolidName, Remove)
    End Function

    ''' <summary>
    ''' Three values come back by reference: the object count, the object names and the object type
    ''' codes.
    ''' </summary>
    Private Function ReplicateLinear(DX As Double, DY As Double, DZ As Double, Number As Integer, ByRef NumberObjects As Integer, ByRef ObjectName As String(), ByRef ObjectType As Integer(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ReplicateLinear
        Return ObjInner.ReplicateLinear(DX, DY, DZ, Number, NumberObjects, ObjectName, ObjectType, Remove)
    End Function

    ''' <summary>
    ''' Plane and the three coordinate triples are forwarded in the order X1, Y1, Z1 through X3, Y3,
    ''' Z3, followed by the three ByRef outputs.
    ''' </summary>
    Private Function ReplicateMirror(Plane As Integer, X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double, X3 As Double, Y3 As Double, Z3 As Double, ByRef NumberObjects As Integer, ByRef ObjectName As String(), ByRef ObjectType As Integer(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ReplicateMirror
        Return ObjInner.ReplicateMirror(Plane, X1, Y1, Z1, X2, Y2, Z2, X3, Y3, Z3, NumberObjects, ObjectName, ObjectType, Remove)
    End Function

    ''' <summary>
    ''' Two coordinate triples, Number and Ang go in by value. The outputs match the other two
    ''' replicate methods.
    ''' </summary>
    Private Function ReplicateRadial(RotateAxis As Integer, X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double, Number As Integer, Ang As Double, ByRef NumberObjects As Integer, ByRef ObjectName As String(), ByRef ObjectType As Integer(), Optional Remove As Boolean = False) As Integer Implements cEditGeneral.ReplicateRadial
        Return ObjInner.ReplicateRadial(RotateAxis, X1, Y1, Z1, X2, Y2, Z2, Number, Ang, NumberObjects, ObjectName, ObjectType, Remove)
    End Function

    ''' <summary>
    ''' Gives the inner object and the version to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

#End Region
