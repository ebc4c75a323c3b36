' The tests open Windows Forms windows and message boxes, which share one message loop: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
