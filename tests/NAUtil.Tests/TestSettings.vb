' The DXF writer and the CSV reader share the VB file numbers of one assembly (FinalizeWrite closes
' them all) and the DXF writer's fixed temporary file names, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
