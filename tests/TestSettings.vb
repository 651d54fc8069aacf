' The tests share the program's globals (Device(), the adapter stand-in), so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
