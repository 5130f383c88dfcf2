' The library keeps one connection, one signed-in user and shared caches: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
