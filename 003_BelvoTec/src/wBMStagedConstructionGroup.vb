''' <summary>
''' Exposes the staged-construction-group interface by handing every call to the inner object kept
''' by the cWrapper base, with all arguments in the same order, and returning that object's integer
''' result unchanged. No member adds checks, conversion or state of its own. Behaviour on an empty
''' name, a missing group, mismatched array lengths or a failure is therefore whatever ObjInner
''' does. Every member is Private and implements an interface member, so it can be called only
''' through a cBMStagedConstructionGroup reference. ByRef counts, names and arrays let values
''' written by the inner call flow back to the caller. The constructor must hand the base its inner
''' object and version, because every member reads ObjInner.
''' </summary>
Friend Class wBMStagedConstructionGroup
    Inherits cWrapper(Of cBMStagedConstructionGroup)
    Implements cBMStagedConstructionGroup

    Private Function Count(Name As String) As Integer Implements cBMStagedConstructionGroup.Count
        ' Name passes through untouched here and in every member below. The integer returned is
        ' ObjInner's own, so its meaning must be read from the inner object, not from this
        ' wrapper.
        Return ObjInner.Count(Name)
    End Function

    ''' <summary>
    ''' NumberGroupNames and the GroupName, GroupType and ProgramGenerated arrays are all ByRef, so
    ''' whatever count and arrays the inner call assigns reach the caller.
    ''' </summary>
    Private Function GetNameList(Name As String, ByRef NumberGroupNames As Integer, ByRef GroupName() As String, ByRef GroupType() As Integer, ByRef ProgramGenerated() As Boolean) As Integer Implements cBMStagedConstructionGroup.GetNameList
        Return ObjInner.GetNameList(Name, NumberGroupNames, GroupName, GroupType, ProgramGenerated)
    End Function

    Private Function Delete(Name As String, GroupName As String) As Integer Implements cBMStagedConstructionGroup.Delete
        Return ObjInner.Delete(Name, GroupName)
    End Function

    Private Function ChangeName(Name As String, GroupName As String, NewGroupName As String) As Integer Implements cBMStagedConstructionGroup.ChangeName
        Return ObjInner.ChangeName(Name, GroupName, NewGroupName)
    End Function

    ''' <summary>
    ''' GroupName is ByRef here, unlike in Delete and ChangeName, so a name the inner call writes
    ''' back replaces the caller's value, while GroupToCopy goes in ByVal.
    ''' </summary>
    Private Function AddCopy(Name As String, ByRef GroupName As String, GroupToCopy As String) As Integer Implements cBMStagedConstructionGroup.AddCopy
        Return ObjInner.AddCopy(Name, GroupName, GroupToCopy)
    End Function

    ''' <summary>
    ''' This getter returns NumberRanges and ProgramGenerated ByRef along with the five range
    ''' arrays. All of them pass straight through, so the inner call decides their sizes.
    ''' </summary>
    Private Function GetAssignsTopSlab(Name As String, GroupName As String, ByRef NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean) As Integer Implements cBMStagedConstructionGroup.GetAssignsTopSlab
        Return ObjInner.GetAssignsTopSlab(Name, GroupName, NumberRanges, Position, StartSpan, StartDistance, EndSpan, EndDistance, ProgramGenerated)
    End Function

    ''' <summary>
    ''' NumberRanges is ByVal in this setter, so only the caller's count goes in. The arrays stay
    ''' ByRef, so the inner object receives the caller's own array variables.
    ''' </summary>
    Private Function SetAssignsTopSlab(Name As String, GroupName As String, NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer Implements cBMStagedConstructionGroup.SetAssignsTopSlab
        Return ObjInner.SetAssignsTopSlab(Name, GroupName, NumberRanges, Position, StartSpan, StartDistance, EndSpan, EndDistance)
    End Function

    ''' <summary>
    ''' AddNewTopSlab has the same argument shape as SetAssignsTopSlab, Position included, and
    ''' forwards it in identical order.
    ''' </summary>
    Private Function AddNewTopSlab(Name As String, GroupName As String, NumberRanges As Integer, ByRef Position() As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer Implements cBMStagedConstructionGroup.AddNewTopSlab
        Return ObjInner.AddNewTopSlab(Name, GroupName, NumberRanges, Position, StartSpan, StartDistance, EndSpan, EndDistance)
    End Function

    ''' <summary>
    ''' Section calls carry no Position array, so the list is one argument shorter than the top-slab
    ''' forms. Keep the order in step with the interface, because equally typed neighbours such as
    ''' StartDistance and EndDistance would still compile if swapped.
    ''' </summary>
    Private Function AddNewSection(Name As String, GroupName As String, NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer Implements cBMStagedConstructionGroup.AddNewSection
        Return ObjInner.AddNewSection(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance)
    End Function

    Private Function GetAssignsSection(Name As String, GroupName As String, ByRef NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean) As Integer Implements cBMStagedConstructionGroup.GetAssignsSection
        Return ObjInner.GetAssignsSection(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance, ProgramGenerated)
    End Function

    Private Function SetAssignsSection(Name As String, GroupName As String, NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double) As Integer Implements cBMStagedConstructionGroup.SetAssignsSection
        Return ObjInner.SetAssignsSection(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance)
    End Function

    ''' <summary>
    ''' The fourteen Boolean flags follow the ranges and go ByVal in the exact order of the
    ''' interface signature. Swapping two of them would still compile but would pass the wrong
    ''' flags.
    ''' </summary>
    Private Function AddNewMixed(Name As String, GroupName As String, NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, TopSlab As Boolean, Girders As Boolean, BottomSlab As Boolean, Diaphragms As Boolean, Hinges As Boolean, AbutmentBearings As Boolean, BentColumns As Boolean, BentCapBeams As Boolean, BentBearings As Boolean, Tendons As Boolean, FoundationFootingAndPileCap As Boolean, FoundationPiles As Boolean, ClosurePour As Boolean, ClosurePourGuide As Boolean) As Integer Implements cBMStagedConstructionGroup.AddNewMixed
        Return ObjInner.AddNewMixed(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance, TopSlab, Girders, BottomSlab, Diaphragms, Hinges, AbutmentBearings, BentColumns, BentCapBeams, BentBearings, Tendons, FoundationFootingAndPileCap, FoundationPiles, ClosurePour, ClosurePourGuide)
    End Function

    ''' <summary>
    ''' Here every flag is ByRef, and ProgramGenerated sits between the ranges and the flags. The
    ''' getter's list is therefore one longer than AddNewMixed's, and each flag sits one position
    ''' later than in the setter.
    ''' </summary>
    Private Function GetAssignsMixed(Name As String, GroupName As String, ByRef NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, ByRef ProgramGenerated As Boolean, ByRef TopSlab As Boolean, ByRef Girders As Boolean, ByRef BottomSlab As Boolean, ByRef Diaphragms As Boolean, ByRef Hinges As Boolean, ByRef AbutmentBearings As Boolean, ByRef BentColumns As Boolean, ByRef BentCapBeams As Boolean, ByRef BentBearings As Boolean, ByRef Tendons As Boolean, ByRef FoundationFootingAndPileCap As Boolean, ByRef FoundationPiles As Boolean, ByRef ClosurePour As Boolean, ByRef ClosurePourGuide As Boolean) As Integer Implements cBMStagedConstructionGroup.GetAssignsMixed
        Return ObjInner.GetAssignsMixed(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance, ProgramGenerated, TopSlab, Girders, BottomSlab, Diaphragms, Hinges, AbutmentBearings, BentColumns, BentCapBeams, BentBearings, Tendons, FoundationFootingAndPileCap, FoundationPiles, ClosurePour, ClosurePourGuide)
    End Function

    ''' <summary>
    ''' This setter mirrors AddNewMixed argument for argument, with no ProgramGenerated.
    ''' </summary>
    Private Function SetAssignsMixed(Name As String, GroupName As String, NumberRanges As Integer, ByRef StartSpan() As String, ByRef StartDistance() As Double, ByRef EndSpan() As String, ByRef EndDistance() As Double, TopSlab As Boolean, Girders As Boolean, BottomSlab As Boolean, Diaphragms As Boolean, Hinges As Boolean, AbutmentBearings As Boolean, BentColumns As Boolean, BentCapBeams As Boolean, BentBearings As Boolean, Tendons As Boolean, FoundationFootingAndPileCap As Boolean, FoundationPiles As Boolean, ClosurePour As Boolean, ClosurePourGuide As Boolean) As Integer Implements cBMStagedConstructionGroup.SetAssignsMixed
        Return ObjInner.SetAssignsMixed(Name, GroupName, NumberRanges, StartSpan, StartDistance, EndSpan, EndDistance, TopSlab, Girders, BottomSlab, Diaphragms, Hinges, AbutmentBearings, BentColumns, BentCapBeams, BentBearings, Tendons, FoundationFootingAndPileCap, FoundationPiles, ClosurePour, ClosurePourGuide)
    End Function

    ''' <summary>
    ''' objInner is typed Object, so this constructor does no type check; it passes objInner and
    ''' version straight to the cWrapper base.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
