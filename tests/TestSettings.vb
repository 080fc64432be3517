' The forms under test share the program's Shared state and one display: run the tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
