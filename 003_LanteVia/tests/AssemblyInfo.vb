' The tests share the program's module (its globals and DScomun): they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
