' The tests share the program's module state (basRecetator's connection, factory and dataset).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
