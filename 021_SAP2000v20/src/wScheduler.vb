''' <summary>
''' Forwards management of named schedules to an inner object: adding, deleting, renaming, counting
''' and listing schedules, listing a schedule's load cases, and reading or writing its task table
''' and solver parameters. Each member passes its arguments unchanged to ObjInner and returns its
''' integer result, and the class holds no state of its own. The task table travels as a count plus
''' twenty-one arrays, in two forms that differ only in the element type of Age.
''' </summary>
Friend Class wScheduler
    Inherits cWrapper(Of cScheduler)
    Implements cScheduler

    ''' <summary>
    ''' Private implementation, reachable only through a cScheduler reference, like every member
    ''' here.
    ''' </summary>
    Private Function Add(Name As String) As Integer Implements cScheduler.Add
        Return ObjInner.Add(Name)
    End Function

    ''' <summary>
    ''' Deletes by name; the wrapper itself changes no other state.
    ''' </summary>
    Private Function Delete(Name As String) As Integer Implements cScheduler.Delete
        Return ObjInner.Delete(Name)
    End Function

    ''' <summary>
    ''' Unlike cLoadCases.Count, this takes no filter and returns the inner count directly.
    ''' </summary>
    Private Function Count() As Integer Implements cScheduler.Count
        Return ObjInner.Count()
    End Function

    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cScheduler.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function

    ''' <summary>
    ''' Both outputs are ByRef, so the count and name array from the inner call reach the caller's
    ''' variables.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cScheduler.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function

    ''' <summary>
    ''' Lists the load cases of one named schedule; NumberLoadCases and MyLoadCase come back from
    ''' the inner call.
    ''' </summary>
    Private Function GetLoadCaseList(Name As String, ByRef NumberLoadCases As Integer, ByRef MyLoadCase() As String) As Integer Implements cScheduler.GetLoadCaseList
        Return ObjInner.GetLoadCaseList(Name, NumberLoadCases, MyLoadCase)
    End Function

    ''' <summary>
    ''' Age comes back as Integer here, so it cannot carry fractions. GetScheduleData_1 is the same
    ''' call with Age as Double.
    ''' </summary>
    Private Function GetScheduleData(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.GetScheduleData
        Return ObjInner.GetScheduleData(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function

    ''' <summary>
    ''' Double-Age form of GetScheduleData; every other argument matches it position for position.
    ''' </summary>
    Private Function GetScheduleData_1(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.GetScheduleData_1
        Return ObjInner.GetScheduleData_1(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function

    ''' <summary>
    ''' Returns twenty solver and staging settings through ByRef. Flag-like settings such as
    ''' GeoNonLin and TFNoStop are Strings, so their allowed values come from the inner object and
    ''' are not checked here.
    ''' </summary>
    Private Function GetScheduleParameters(Name As String, ByRef Unloading As String, ByRef GeoNonLin As String, ByRef MaxTotal As Integer, ByRef MaxNull As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef ItConvTol As Double, ByRef UseEvStep As String, ByRef EvLumpTol As Double, ByRef LSPerIter As Integer, ByRef LSTol As Double, ByRef LSStepFact As Double, ByRef StageSave As String, ByRef StageMinIns As Integer, ByRef StageMinTD As Integer, ByRef TimeDepMat As String, ByRef TFMaxIter As Integer, ByRef TFTol As Double, ByRef TFAccelFact As Double, ByRef TFNoStop As String) As Integer Implements cScheduler.GetScheduleParameters
        Return ObjInner.GetScheduleParameters(Name, Unloading, GeoNonLin, MaxTotal, MaxNull, MaxIterCS, MaxIterNR, ItConvTol, UseEvStep, EvLumpTol, LSPerIter, LSTol, LSStepFact, StageSave, StageMinIns, StageMinTD, TimeDepMat, TFMaxIter, TFTol, TFAccelFact, TFNoStop)
    End Function

    ''' <summary>
    ''' NumberTasks is passed by value and the twenty-one arrays ByRef. Nothing here compares their
    ''' lengths with NumberTasks or with each other.
    ''' </summary>
    Private Function SetScheduleData(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.SetScheduleData
        Return ObjInner.SetScheduleData(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function

    ''' <summary>
    ''' Double-Age counterpart of SetScheduleData; choose the setter whose Age array type matches
    ''' the array you hold.
    ''' </summary>
    Private Function SetScheduleData_1(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.SetScheduleData_1
        Return ObjInner.SetScheduleData_1(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function

    ''' <summary>
    ''' Takes the twenty settings by value in the same order GetScheduleParameters returns them, so
    ''' values that were read can be written back position for position.
    ''' </summary>
    Private Function SetScheduleParameters(Name As String, Unloading As String, GeoNonLin As String, MaxTotal As Integer, MaxNull As Integer, MaxIterCS As Integer, MaxIterNR As Integer, ItConvTol As Double, UseEvStep As String, EvLumpTol As Double, LSPerIter As Integer, LSTol As Double, LSStepFact As Double, StageSave As String, StageMinIns As Integer, StageMinTD As Integer, TimeDepMat As String, TFMaxIter As Integer, TFTol As Double, TFAccelFact As Double, TFNoStop As String) As Integer Implements cScheduler.SetScheduleParameters
        Return ObjInner.SetScheduleParameters(Name, Unloading, GeoNonLin, MaxTotal, MaxNull, MaxIterCS, MaxIterNR, ItConvTol, UseEvStep, EvLumpTol, LSPerIter, LSTol, LSStepFact, StageSave, StageMinIns, StageMinTD, TimeDepMat, TFMaxIter, TFTol, TFAccelFact, TFNoStop)
    End Function

    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Both constructors only pass their argument to cWrapper, and no per-schedule state is
    ''' created.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
