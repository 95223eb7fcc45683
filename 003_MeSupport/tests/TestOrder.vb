' The dialogs, the registry and Me_Utilities' shared timer are process-wide: run the tests one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
