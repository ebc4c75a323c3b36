' Declares the COM-visible contract for working with bridge objects by name. Fifteen read-only
' properties hand out sub-interfaces for assignments, loads and staged construction. The methods
' list, create, copy, rename, delete, update and query bridge objects. Results come back through
' ByRef parameters, with an Integer return beside them. A caller gets names from GetNameList or
' from the Name written back by AddNewGeneral or AddCopy, then passes them to the other methods.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
''' <summary>
''' The Guid fixes the interface's COM identity, so changing it turns the interface into a different
''' one for clients already bound to it.
''' </summary>
<Guid("62FFC470-9D41-4099-A678-C2A9D44E1D4D")>
Public Interface cBMBridgeObject

    ' Properties
    
    <DispId(1)> ReadOnly Property VariationAssign() As cBMVariationAssign
    ''' <summary>
    ''' Each property is ReadOnly, so callers can reach these sub-interfaces but cannot replace
    ''' them. DispIds 1 to 15 go to properties and the methods continue from 16, so an existing id
    ''' cannot be moved or reused without breaking late-bound callers.
    ''' </summary>
    <DispId(2)> ReadOnly Property AbutmentAssign() As cBMAbutmentAssign
    <DispId(3)> ReadOnly Property BentAssign() As cBMBentAssign
    <DispId(4)> ReadOnly Property HingeAssign() As cBMHingeAssign
    <DispId(5)> ReadOnly Property DiaphragmAssign() As cBMDiaphragmAssign
    <DispId(6)> ReadOnly Property SpliceAssign() As cBMSpliceAssign
    <DispId(7)> ReadOnly Property SuperelevationAssign() As cBMSuperelevationAssign
    <DispId(8)> ReadOnly Property PrestressTendonAssign() As cBMPrestressTendonAssign
    <DispId(9)> ReadOnly Property LoadAssignPoint() As cBMLoadAssignPoint
    <DispId(10)> ReadOnly Property LoadAssignLine() As cBMLoadAssignLine
    <DispId(11)> ReadOnly Property LoadAssignArea() As cBMLoadAssignArea
    <DispId(12)> ReadOnly Property LoadAssignTemperature() As cBMLoadAssignTemperature
    <DispId(13)> ReadOnly Property LoadAssignWind() As cBMLoadAssignWind
    <DispId(14)> ReadOnly Property LoadAssignSlabWetConcrete() As cBMLoadAssignSlabWetConcrete
    <DispId(15)> ReadOnly Property StagedConstructionGroup() As cBMStagedConstructionGroup


    ' Methods 
    
    <DispId(16)> Function Count() As Integer

    ''' <summary>
    ''' Both parameters are ByRef outputs: the caller passes an Integer and an array, and the call
    ''' fills them with a count and names.
    ''' </summary>
    <DispId(17)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

    ''' <summary>
    ''' Name passes ByVal, so the Integer return is the only thing that comes back from a delete.
    ''' </summary>
    <DispId(18)> Function Delete(ByVal Name As String) As Integer

    ''' <summary>
    ''' Name selects the existing object and Newname is the name it takes. Both pass ByVal, so
    ''' nothing but the Integer comes back.
    ''' </summary>
    <DispId(19)> Function ChangeName(ByVal Name As String, ByVal Newname As String) As Integer

    ''' <summary>
    ''' Name is ByRef here, unlike in Delete or ChangeName, so the call can write a name back; read
    ''' Name after the call instead of assuming the input was kept. The other six strings name the
    ''' layout line, deck section, abutments and bearings the new object refers to.
    ''' </summary>
    <DispId(20)> Function AddNewGeneral( _
        ByRef Name As String, _
        ByVal LayoutLine As String, _
        ByVal DeckSection As String, _
        ByVal StartAbutment As String, _
        ByVal StartBearing As String, _
        ByVal EndAbutment As String, _
        ByVal EndBearing As String) As Integer

    ''' <summary>
    ''' As in AddNewGeneral, Name comes back ByRef, while BridgeObjectToCopy is a ByVal input naming
    ''' the source.
    ''' </summary>
    <DispId(21)> Function AddCopy( _
        ByRef Name As String, _
        ByVal BridgeObjectToCopy As String) As Integer

    ''' <summary>
    ''' Takes only the name and an Action code and leaves out all the model settings that Update
    ''' requires.
    ''' </summary>
    <DispId(22)> Function UpdateWithSameParameters( _
        ByVal Name As String, _
        ByVal Action As Integer) As Integer

    ''' <summary>
    ''' Carries every model-generation setting in one call: a ModelType code, a submesh size, three
    ''' maximum segment lengths and two Boolean flags. Because there are no optional parameters, a
    ''' caller must supply all of them even to change one.
    ''' </summary>
    <DispId(23)> Function Update( _
        ByVal Name As String, _
        ByVal Action As Integer, _
        ByVal ModelType As Integer, _
        ByVal SubmeshSize As Double, _
        ByVal ApplyAreaPropModifier As Boolean, _
        ByVal MaxDeckSegmentLength As Double, _
        ByVal MaxCapSegmentLength As Double, _
        ByVal MaxColumnSegmentLength As Double, _
        ByVal MeshSlabAtCriticalSteelIGirderLocations As Boolean) As Integer

    ''' <summary>
    ''' The Set and Get pair store and read one Boolean per named bridge object. The list calls
    ''' below return a count and a name array and take no bridge name at all.
    ''' </summary>
    <DispId(24)> Function SetLockUpdateLinkedModel(ByVal Name As String, ByVal IsLocked As Boolean) As Integer
    <DispId(25)> Function GetLockUpdateLinkedModel(ByVal Name As String, ByRef IsLocked As Boolean) As Integer
    <DispId(26)> Function GetBridgeObjectsLockedForUpdate(ByRef NumberNames As Integer, ByRef Name() As String) As Integer
    ''' <summary>
    ''' Has the same count-plus-array output shape as GetNameList and
    ''' GetBridgeObjectsLockedForUpdate.
    ''' </summary>
    <DispId(27)> Function GetBridgeObjectsWithPendingChanges(ByRef NumberNames As Integer, ByRef Name() As String) As Integer
    <DispId(28)> Function GetLayoutLine(ByVal Name As String, ByRef LayoutLine As String) As Integer
    <DispId(29)> Function SetLayoutLine(ByVal Name As String, ByVal LayoutLine As String) As Integer
    ''' <summary>
    ''' Returns three arrays but no count, so their length is the only span count available. The two
    ''' setters that follow take StartStation plus either EndStation() or SpanLength(), so one call
    ''' describes a layout by stations or by lengths, never both.
    ''' </summary>
    <DispId(30)> Function GetSpanLayout(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef EndStation() As Double, ByRef SpanLength() As Double) As Integer
    ''' <summary>
    ''' StartStation and the arrays pass ByRef even though this call sets data, which lets the
    ''' callee write to the caller's variables.
    ''' </summary>
    <DispId(31)> Function SetSpanLayoutByStation(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef EndStation() As Double) As Integer
    <DispId(32)> Function SetSpanLayoutByLength(ByVal Name As String, ByRef StartStation As Double, ByRef SpanName() As String, ByRef SpanLength() As Double) As Integer
    ''' <summary>
    ''' The getter returns an extra SectionVaries() array that the setter has no parameter for, so
    ''' that value can only be read.
    ''' </summary>
    <DispId(33)> Function GetDeckSectionAssigns(ByVal Name As String, ByRef SpanName() As String, ByRef DeckSection() As String, ByRef SectionVaries() As Boolean) As Integer
    <DispId(34)> Function SetDeckSectionAssigns(ByVal Name As String, ByRef SpanName() As String, ByRef DeckSection() As String) As Integer
    ''' <summary>
    ''' Unlike GetSpanLayout, this getter returns an explicit NumberDiscretizationPoints with the
    ''' SpanName, Distance and Bearing arrays. The setter takes no count and has only the arrays to
    ''' go on.
    ''' </summary>
    <DispId(35)> Function GetUserDiscretizationPoints(ByVal Name As String, ByRef NumberDiscretizationPoints As Integer, ByRef SpanName() As String, ByRef Distance() As Double, ByRef Bearing() As String) As Integer
    <DispId(36)> Function SetUserDiscretizationPoints(ByVal Name As String, ByRef SpanName() As String, ByRef Distance() As Double, ByRef Bearing() As String) As Integer
    ''' <summary>
    ''' SegmentEdge is an Integer code, and CSys names the coordinate system for the returned X, Y
    ''' and Z arrays. NumberPoints and PointLabels come back with those arrays.
    ''' </summary>
    <DispId(37)> Function GetSegmentSurveyPoints(ByVal Name As String, ByVal SegmentName As String, ByVal SupportName As String, ByVal SegmentEdge As Integer, ByVal CSys As String, ByRef NumberPoints As Integer, ByRef PointLabels() As String, ByRef XCoord() As Double, ByRef YCoord() As Double, ByRef ZCoord() As Double) As Integer
    ''' <summary>
    ''' Takes the same first five inputs as GetSegmentSurveyPoints plus ParentSchedule and OutputID.
    ''' It returns displacements in the same shape: a count, labels and three arrays.
    ''' </summary>
    <DispId(38)> Function GetSurveyPointsDeflections(ByVal Name As String, ByVal SegmentName As String, ByVal SupportName As String, ByVal SegmentEdge As Integer, ByVal CSys As String, ByVal ParentSchedule As String, ByVal OutputID As String, ByRef NumberPoints As Integer, ByRef PointLabels() As String, ByRef XDisp() As Double, ByRef YDisp() As Double, ByRef ZDisp() As Double) As Integer
    ''' <summary>
    ''' Uses the same ParentSchedule and OutputID pair as GetSurveyPointsDeflections and returns a
    ''' count with the segment names.
    ''' </summary>
    <DispId(39)> Function GetActiveSegments(ByVal Name As String, ByVal ParentSchedule As String, ByVal OutputID As String, ByRef NumberSegments As Integer, ByRef Segments() As String) As Integer

End Interface
