' Library keeps its handler in module globals, so tests that make a Library must not run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
