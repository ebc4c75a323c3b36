''' <summary>
''' Presents the cScheduler interface over an inner object. Every member forwards its arguments in
''' order to the same-named member of ObjInner and returns that member's Integer result unchanged.
''' ByRef parameters carry the inner outputs back to the caller. Each call is keyed by the Name it
''' receives. Unlike the load-case wrapper, this class builds no sub-object wrappers and keeps no
''' cached state beyond its cWrapper base.
''' </summary>
Friend Class wScheduler
    Inherits cWrapper(Of cScheduler)
    Implements cScheduler

    ''' <summary>
    ''' Hands objInner and version to the cWrapper base, which supplies ObjInner to every forwarding
    ''' method.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
    ''' <summary>
    ''' No duplicate or empty-name check is made here; whatever the inner Add returns for such a
    ''' Name is passed back as is.
    ''' </summary>
    Private Function cScheduler_Add(Name As String) As Integer Implements cScheduler.Add
        Return ObjInner.Add(Name)
    End Function
    Private Function cScheduler_Delete(Name As String) As Integer Implements cScheduler.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' Takes no filter and returns the inner count directly.
    ''' </summary>
    Private Function cScheduler_Count() As Integer Implements cScheduler.Count
        Return ObjInner.Count()
    End Function
    Private Function cScheduler_ChangeName(Name As String, NewName As String) As Integer Implements cScheduler.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    ''' <summary>
    ''' NumberNames and MyName are ByRef, so the inner call's count and array are what the caller
    ''' receives.
    ''' </summary>
    Private Function cScheduler_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cScheduler.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName)
    End Function
    ''' <summary>
    ''' Lists the load cases tied to the schedule Name; NumberLoadCases and MyLoadCase come back
    ''' from the inner call through ByRef.
    ''' </summary>
    Private Function cScheduler_GetLoadCaseList(Name As String, ByRef NumberLoadCases As Integer, ByRef MyLoadCase() As String) As Integer Implements cScheduler.GetLoadCaseList
        Return ObjInner.GetLoadCaseList(Name, NumberLoadCases, MyLoadCase)
    End Function
    ''' <summary>
    ''' NumberTasks and all 21 arrays are ByRef and passed through in the declared order, so the
    ''' caller receives whatever the inner GetScheduleData fills in. The order must match the inner
    ''' member exactly, because the arrays are matched by position, not by name.
    ''' </summary>
    Private Function cScheduler_GetScheduleData(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.GetScheduleData
        Return ObjInner.GetScheduleData(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function
    ''' <summary>
    ''' Identical to GetScheduleData except that Age is a Double array rather than an Integer array.
    ''' It calls the inner GetScheduleData_1.
    ''' </summary>
    Private Function cScheduler_GetScheduleData_1(Name As String, ByRef NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.GetScheduleData_1
        Return ObjInner.GetScheduleData_1(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function
    ''' <summary>
    ''' Twenty settings come back through ByRef parameters. Several option values are typed String
    ''' rather than Boolean and are passed on without conversion.
    ''' </summary>
    Private Function cScheduler_GetScheduleParameters(Name As String, ByRef Unloading As String, ByRef GeoNonLin As String, ByRef MaxTotal As Integer, ByRef MaxNull As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef ItConvTol As Double, ByRef UseEvStep As String, ByRef EvLumpTol As Double, ByRef LSPerIter As Integer, ByRef LSTol As Double, ByRef LSStepFact As Double, ByRef StageSave As String, ByRef StageMinIns As Integer, ByRef StageMinTD As Integer, ByRef TimeDepMat As String, ByRef TFMaxIter As Integer, ByRef TFTol As Double, ByRef TFAccelFact As Double, ByRef TFNoStop As String) As Integer Implements cScheduler.GetScheduleParameters
        Return ObjInner.GetScheduleParameters(Name, Unloading, GeoNonLin, MaxTotal, MaxNull, MaxIterCS, MaxIterNR, ItConvTol, UseEvStep, EvLumpTol, LSPerIter, LSTol, LSStepFact, StageSave, StageMinIns, StageMinTD, TimeDepMat, TFMaxIter, TFTol, TFAccelFact, TFNoStop)
    End Function
    ''' <summary>
    ''' NumberTasks is taken by value while the arrays are taken ByRef, and each array is passed on
    ''' in the same position as in GetScheduleData. Data read with that method can therefore be
    ''' written back with the same variables.
    ''' </summary>
    Private Function cScheduler_SetScheduleData(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.SetScheduleData
        Return ObjInner.SetScheduleData(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function
    ''' <summary>
    ''' The Double-typed Age counterpart of SetScheduleData, matching GetScheduleData_1, so it
    ''' forwards to the inner SetScheduleData_1.
    ''' </summary>
    Private Function cScheduler_SetScheduleData_1(Name As String, NumberTasks As Integer, ByRef Expanded() As Boolean, ByRef IndentLevel() As Integer, ByRef TaskName() As String, ByRef Duration() As String, ByRef CompletionDate() As Integer, ByRef Dependencies() As String, ByRef Operation() As String, ByRef IncludeSW() As Boolean, ByRef ObjectType() As String, ByRef ObjectName() As String, ByRef Details() As String, ByRef Age() As Double, ByRef LoadType() As String, ByRef LoadName() As String, ByRef LoadSF() As Double, ByRef Solve() As Boolean, ByRef SaveStiffness() As Boolean, ByRef OutputID() As String, ByRef ItemType() As String, ByRef ItemName() As String, ByRef Notes() As String) As Integer Implements cScheduler.SetScheduleData_1
        Return ObjInner.SetScheduleData_1(Name, NumberTasks, Expanded, IndentLevel, TaskName, Duration, CompletionDate, Dependencies, Operation, IncludeSW, ObjectType, ObjectName, Details, Age, LoadType, LoadName, LoadSF, Solve, SaveStiffness, OutputID, ItemType, ItemName, Notes)
    End Function
    ''' <summary>
    ''' All 20 settings are by-value inputs in the same order as GetScheduleParameters. A set read
    ''' with that method can be passed back here unchanged after editing individual values.
    ''' </summary>
    Private Function cScheduler_SetScheduleParameters(Name As String, Unloading As String, GeoNonLin As String, MaxTotal As Integer, MaxNull As Integer, MaxIterCS As Integer, MaxIterNR As Integer, ItConvTol As Double, UseEvStep As String, EvLumpTol As Double, LSPerIter As Integer, LSTol As Double, LSStepFact As Double, StageSave As String, StageMinIns As Integer, StageMinTD As Integer, TimeDepMat As String, TFMaxIter As Integer, TFTol As Double, TFAccelFact As Double, TFNoStop As String) As Integer Implements cScheduler.SetScheduleParameters
        Return ObjInner.SetScheduleParameters(Name, Unloading, GeoNonLin, MaxTotal, MaxNull, MaxIterCS, MaxIterNR, ItConvTol, UseEvStep, EvLumpTol, LSPerIter, LSTol, LSStepFact, StageSave, StageMinIns, StageMinTD, TimeDepMat, TFMaxIter, TFTol, TFAccelFact, TFNoStop)
    End Function
End Class
