' Forms are made on one thread, one test at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
