' The program keeps its PLC memory and its forms in shared state: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
