' The test classes share the user's settings files and the server's ports: they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
