' The tests share the registry, the Windows Forms thread state and the racing-site stand-in: run them one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
